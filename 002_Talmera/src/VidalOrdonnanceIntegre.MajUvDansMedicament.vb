Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices

Partial Friend Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    '---------------------------------------------------------------------------------------
    ' Procedure : MajUvDansMedicament
    ' DateTime  : 07/07/2006
    ' Purpose   : Renseigne les informations de la Specialite à partir de leur code
    '
    ' En entrée et en sortie :
    '       Medicament (type médicament)
    '
    'Lecture Données: Medicament: NumMed / TypeBase
    '---------------------------------------------------------------------------------------
    ' ce sub exite en ordo integre
    Public Function MajUvDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean Implements Vidal_interface.MajUvDansMedicament

        'UPGRADE_WARNING: Array Medicament.k ne se remet pas à l'état 0 si elle est de longueur variable. Cliquez ici pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3C1E4426-0B80-443E-B943-0627CD55D48B"'
        Dim MedCie As DAO.Recordset, Med As DAO.Recordset, Table As DAO.Recordset
        Dim DateOrdonnance() As Date
        Dim i As Integer, j As Short, k As Short
        Dim FlgMajMed As Boolean, FlgLppr As Boolean
        Dim Critere As String, Join As String, Champs As String
        Dim ChaineLibExtraite As String

        Dim LibInfosLppr As String

        MajUvDansMedicament = False 'Valeur retournée par défaut
        ' When FlgDev is set, no handler is installed and errors stop where they occur.
        If Not FlgDev Then
            On Error GoTo Erreur
        End If

        ' The drug database is opened on first use and then kept open.
        If IsNothing_Renamed(db_med) Then
            BaseUtil.OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
        End If

        ' These fields are reset on every call. Fields not listed here keep their previous values
        ' when a lookup below finds no row.
        Medicament.NumUv = 0
        Medicament.CodeSpecialiteGlobal = ""
        ' The last digit of NumMed selects the source table and NumMed \ 10 is the key used for
        ' the t4e, cor and type 4 lookups. For example, 1234562 gives TypeBase 2 (table t0H) and
        ' key 123456.
        Medicament.TypeBase = CShort(Medicament.NumMed Mod 10)
        Medicament.Nbk = 0
        ' The k table is resized to 21 by 21 (indices 0 to 20) and zeroed for each medicine, so
        ' nothing carries over from the previous call.
        ReDim Medicament.k(20, 20)
        Array.Clear(Medicament.k, 0, Medicament.k.Length)
        Medicament.NbUniteQuantite = 0
        Medicament.UniteQuantite = Nothing

        ' Only types 0, 1, 2, 3 and 5 read a medicine record. Type 4 only builds its code from
        ' NumMed, and any other digit reaches StopDev.
        If Medicament.TypeBase = 0 Or Medicament.TypeBase = 1 Or Medicament.TypeBase = 2 Or Medicament.TypeBase = 3 Or Medicament.TypeBase = 5 Then

            Medicament.NumUv = Medicament.NumMed
            SqlInit()
            FlgMajMed = False

            Select Case Medicament.TypeBase
                Case 0, 5
                    Med = SelEnrNum(db_med, "t00", Medicament.NumMed)
                Case 1
                    Med = SelEnrNum(db_med, "t0G", Medicament.NumMed)
                Case 2
                    Med = SelEnrNum(db_med, "t0H", Medicament.NumMed)
                Case 3
                    Med = SelEnrNum(db_med, "t0I", Medicament.NumMed)
                Case Else
                    StopDev("")
                    Exit Function
            End Select

            ' When there is no record, a type 5 line is a template whose text comes from t4e. Any
            ' other type falls back to the cor table.
            If Med.RecordCount = 0 Then

                If Medicament.TypeBase = 5 Then
                    'Cas des lignes de templates, libellé texte stocké dans lagenda 'Lib pres'
                    'ce n'est pas un propre médicament issue d'une base médicamenteuse
                    Medicament.CodeSpecialiteGlobal = "000000"
                    Med.Close()
                    Med = Nothing
                    Med = SelEnrF0(db_med, "t4e", Medicament.NumMed \ 10)
                    Medicament.LibelleUv = CStr(Med.Fields("f1").Value)
                    Medicament.LibellePublicUv = Medicament.LibelleUv
                    Medicament.LibelleMed = Medicament.LibelleUv
                    Medicament.LibellePublicMed = Medicament.LibellePublicUv
                    Med.Close()
                    Med = Nothing
                    MajUvDansMedicament = True
                    Exit Function
                End If

                'Recherche dans la table 254 (médicaments associés)
                Med.Close()
                Med = Nothing
                Med = SelEnrNum(db_med, "cor", CInt(Medicament.NumMed \ 10))
                ' A missing cor row only triggers StopDev; the fields keep their previous values.
                If Med.RecordCount = 0 Then StopDev("")
                If Med.RecordCount = 1 Then
                    ' When NumMed is 0, LibelleMed keeps its previous value.
                    If Medicament.NumMed <> 0 Then '10/03/2016
                        Medicament.LibelleMed = CStr(Med.Fields("nom").Value)
                    End If
                    Medicament.FlgMedEnVersion8 = False
                    Medicament.FlgValide = True
                End If
                ' This exit leaves the return value False even when cor supplied a name.
                Med.Close()
                Exit Function
            End If

            'Récupération du code Regroupement et du CIP
            Medicament.CodeUniteVente = CStr(Med.Fields("f1").Value)
            Medicament.CIP = CStr(RemplaceNull(Med.Fields("f2").Value, 0))
            Medicament.LibelleReduitUv = CStr(Med.Fields("f3").Value)

            ' pour avoir le nom du labo
            Medicament.NumGamme = CInt(RemplaceNull(Med.Fields("fa").Value, 0))   'Valeur du numéro de gamme du laboratoire


            ' affectation du champ fb qui est le signe extérieur de reconnaissance permettant de différentier
            '     les différentes présentations d'un même produit. par exemple : Humalog stylo ou cartouche
            Medicament.CodeVignette = CStr(RemplaceNull(Med.Fields("fb").Value, 0))

            'récupération du cip à 13 chiffres

            Medicament.CIPACL13 = CStr(RemplaceNull(Med.Fields("fd").Value, 0))



            ' modif du 10/08/2010 : remplacement de f1 par fg pour le libellé du médicament
            Medicament.LibelleUv = CStr(Med.Fields("fg").Value)

            Medicament.LibelleReduitUv = CStr(Med.Fields("f3").Value)
            'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Med.Fields(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            On Error Resume Next
            Medicament.LibellePublicUv = Medicament.LibelleUv
            If Med.Fields.Count > 15 Then ' la propriété fs est absente de la requete concernant les dci
                ' For TypeBase 0 with NumMed between 1000000 and 1999999, the public label comes
                ' from fMedBis, and a null there gives "".
                If Medicament.TypeBase = 0 And Medicament.NumMed >= 1000000 And Medicament.NumMed < 2000000 Then 'dm en medset  31/03/2014 - f2MedBis dans la RNU ou la sevrage
                    Medicament.LibellePublicUv = CStr(RemplaceNull(Med.Fields("fMedBis").Value, ""))
                Else
                    Medicament.LibellePublicUv = CStr(Med.Fields("fs").Value)
                End If

            End If
            ' This also switches off the Erreur handler for the rest of the function, so any later
            ' error goes back to the caller instead of StopDev.
            On Error GoTo 0

            ' For types 1 to 3, Med is closed and reopened on the t00 row of the regroupement
            ' code. Every later Med.Fields read (f0, f3, f8, fprix, fk, fj, num and others)
            ' therefore comes from t00, not from the UV table. The UV labels must be copied before
            ' this point.
            If Medicament.TypeBase = 1 Or Medicament.TypeBase = 2 Or Medicament.TypeBase = 3 Then
                Medicament.CodeRegroupement = CStr(Med.Fields("f0").Value)
                Medicament.DateMaj = CStr(RemplaceNull(Med.Fields("fC").Value, ""))
                Medicament.LibelleSpecialite = Medicament.LibelleUv
                Medicament.LibelleReduitSpecialite = Medicament.LibelleReduitUv
                Medicament.LibellePublicSpecialite = Medicament.LibellePublicUv
                Med.Close()
                ' Doubling apostrophes keeps the code valid inside the quoted SQL literal. The
                ' same applies to every criterion built below.
                Med = SqlSelect(db_med, "t00", "f1 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'", "", "", "", "", 0, False)
            Else
                ' For types 0 and 5 the UV code itself is the regroupement code.
                Medicament.CodeRegroupement = Medicament.CodeUniteVente
            End If

            Medicament.LibelleMed = Medicament.LibelleUv
            Medicament.LibellePublicMed = Medicament.LibellePublicUv
            ' For types 1 to 3 this reads f0 of the t00 row, not of the UV row.
            Medicament.CodeSpecialiteGlobal = CStr(Med.Fields("f0").Value)

            Medicament.NbUnitePrise = CInt(RemplaceNull(Med.Fields("f8").Value, 0))
            'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Med.Fields(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Medicament.UnitePrise = LectureUniteParNum(RemplaceNull(Med.Fields("f7").Value, 0))

            'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Med.Fields(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Medicament.CodeAmm = CStr(RemplaceNull(Med.Fields("fi").Value, ""))
            'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Med.Fields(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Medicament.CodeFormeStructure = CStr(RemplaceNull(Med.Fields("fj").Value, ""))
            'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet SqlSelect(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Table. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Table = SqlSelect(db_med, "t25", "t25.f2 = '" & Replace(Medicament.CodeFormeStructure, "'", "''") & "'", "", "", "", "", 0, False)
            ' Without a matching form row, LibelleFormeStructure keeps its previous value.
            If Table.RecordCount > 0 Then
                Medicament.LibelleFormeStructure = CStr(Table.Fields("f1").Value)
            End If
            Table.Close()


            ' libelle de la classe s a m p de la forme structure

            Medicament.CodeSempUv = CStr(Med.Fields("fClassesemp").Value)

            Medicament.prix = CSng(Med.Fields("fprix").Value)
            Medicament.PrixRmbt = CSng(Med.Fields("fPrixRmbt").Value)
            Medicament.PrixUcdUv = CSng(Med.Fields("fPrixUcd").Value)
            Medicament.NbUcdParUv = CInt(Med.Fields("fNbUcd").Value)

            ' The prices are recomputed when bit 2 of IdType is set (IdType 2 or 3, for example)
            ' or when the stored price is negative. All price fields are zeroed first, so any
            ' value not re-read below stays 0.
            If ((IdType And 2) <> 0) Or Medicament.prix < 0 Then ' Cas des spécialités génériques ====> prix négatif

                Medicament.CodeSempUv = CStr(Med.Fields("fk").Value)

                ' le 18/12/06
                ' mise en place du tag flg maj car la spécialité peut avoir changé de regimme 6 ou 7/..../..... ==> 5 A++++
                ' y compris les prix de l'UV
                ' y compris les UCD
                If Med.Fields("fClassesemp").Value <> Med.Fields("fk").Value Then
                    SqlAjout("fclassesemp", Medicament.CodeSempUv, False)
                    FlgMajMed = True
                End If
                ' libelle de la classe s a m p
                Medicament.LibelleClasseSempUv = CStr(SelChampAvecF0(db_med, "t14", "f1", Medicament.CodeSempUv, True, False))
                Medicament.prix = 0
                Medicament.PrixRmbt = 0
                Medicament.PrixUcdUv = 0
                Medicament.NbUcdParUv = 0
                Medicament.PrixBase = 0
                'par defaut
                Medicament.LibellePrixLppr = ""
                Champs = ""
                Join = "( t01 "
                Join = Join & " left join t1d on (t01.f7 = t1d.f0)) "
                Critere = "t01.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'"
                Table = SqlSelect(db_med, Join, Critere, "", Champs, "", "", 0, False)
                ' Several rows are reported through StopDev, but the first row is still used.
                If Table.RecordCount <> 1 Then StopDev("")
                If Table.RecordCount > 0 Then
                    Medicament.prix = CSng(RemplaceNull(Table.Fields("t01.f3").Value, 0))
                    ' A null regime is stored as -1 and shown as "Prix Non Renseigné" below.
                    Medicament.RegimePrix = CInt(RemplaceNull(Table.Fields("f6").Value, -1))
                    Medicament.LibelleModeRmbt = CStr(RemplaceNull(Table.Fields("t1d.f1").Value, "Mode de Remboursement Non Renseigné"))
                    Medicament.ModeCalcul = CShort(RemplaceNull(Table.Fields("t1d.f2").Value, -1))
                    ' The rates are stored as fractions and converted to percents, so 0.65 becomes
                    ' 65. Pourcentage is the same value as TauxA, truncated to an integer.
                    Medicament.TauxA = CSng(RemplaceNull(Table.Fields("t1d.f3").Value, 0) * 100)
                    Medicament.TauxB = CSng(RemplaceNull(Table.Fields("t1d.f4").Value, 0) * 100)
                    Medicament.Pourcentage = CInt(RemplaceNull(Table.Fields("t1d.f3").Value, 0) * 100)
                End If
                Table.Close()

                Medicament.LibellePrixLppr = getLibellePrixLPP(Medicament.CodeRegroupement, Medicament.prix, Medicament.PrixBase)
                If Medicament.RegimePrix = -1 Then
                    Medicament.LibelleRegimePrix = "Prix Non Renseigné"
                Else
                    If Medicament.RegimePrix = 0 Then
                        'UPGRADE_WARNING: Couldn't resolve default property of object Medicament.LibelleRegimePrix. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        Medicament.LibelleRegimePrix = "Prix Estimé"
                    Else
                        If Medicament.RegimePrix = 1 Then
                            'UPGRADE_WARNING: Couldn't resolve default property of object Medicament.LibelleRegimePrix. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            Medicament.LibelleRegimePrix = "Prix Conseillé"
                        Else
                            If Medicament.RegimePrix = 3 Then
                                'UPGRADE_WARNING: Couldn't resolve default property of object Medicament.LibelleRegimePrix. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                Medicament.LibelleRegimePrix = "Prix Fixe"
                            Else
                                'UPGRADE_WARNING: Couldn't resolve default property of object Medicament.LibelleRegimePrix. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                Medicament.LibelleRegimePrix = " RegimePrix: " & CStr(Medicament.RegimePrix)
                            End If

                        End If
                    End If
                End If


                ' The mode comes from t1d.f2 and is -1 when null. Modes 1, 2, 4 and 5 use
                ' PrixBase, which was reset to 0 above and keeps whatever value it holds after
                ' getLibellePrixLPP.
                Select Case Medicament.ModeCalcul
                    Case -1
                        Medicament.PrixRmbt = 0
                        Medicament.LibelleModeCalcul = "Mode de Calcul Non Renseigné"
                    Case 0
                        Medicament.PrixRmbt = 0
                        Medicament.LibelleModeCalcul = "Non Remboursé"
                    Case 1
                        Medicament.PrixRmbt = ArrondiPrix(Medicament.PrixBase)
                        'UPGRADE_WARNING: Format a été mis à niveau vers Microsoft.VisualBasic.Compatibility.VB6.Format. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="43AA74FC"'
                        Medicament.LibelleModeCalcul = "Remboursement Forfaitaire = " & VB6.Format(Medicament.PrixRmbt, "0.00") & " €"
                    Case 2
                        ' For example, PrixBase 10 with Pourcentage 65 gives 6.50.
                        Medicament.PrixRmbt = ArrondiPrix(CSng(Medicament.PrixBase * Medicament.Pourcentage / 100))
                        'UPGRADE_WARNING: Format a été mis à niveau vers Microsoft.VisualBasic.Compatibility.VB6.Format. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="43AA74FC"'
                        Medicament.LibelleModeCalcul = "Remboursement de " & VB6.Format(Medicament.Pourcentage + "00") & " % sur un forfait de " & CStr(Medicament.PrixBase) & " € = " & VB6.Format(Medicament.PrixRmbt, "0.00") & " €"
                    Case 3
                        ' For example, prix 20 with Pourcentage 65 gives 13.00.
                        Medicament.PrixRmbt = ArrondiPrix(CSng(Medicament.prix * Medicament.Pourcentage / 100))
                        'UPGRADE_WARNING: Format a été mis à niveau vers Microsoft.VisualBasic.Compatibility.VB6.Format. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="43AA74FC"'
                        Medicament.LibelleModeCalcul = "Remboursement de " & VB6.Format(Medicament.Pourcentage + "00") & " % sur le Prix Public  = " & VB6.Format(Medicament.PrixRmbt, "0.00") & " €"
                    Case 4
                        Medicament.PrixRmbt = ArrondiPrix(CSng((Medicament.prix * Medicament.Pourcentage / 100) + Medicament.PrixBase))
                        'UPGRADE_WARNING: Format a été mis à niveau vers Microsoft.VisualBasic.Compatibility.VB6.Format. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="43AA74FC"'
                        Medicament.LibelleModeCalcul = "Remboursement Forfaitaire de " & VB6.Format(Medicament.PrixBase, "0.00") & " € + " & VB6.Format(Medicament.Pourcentage + "00") & " % sur le Prix Public = " & VB6.Format(Medicament.PrixRmbt, "0.00") & " €"
                    ' This is a tiered rate: TauxA applies up to PrixBase and TauxB applies to the
                    ' part above it. For example, with PrixBase 10, prix 15, TauxA 65 and TauxB
                    ' 35, the result is (650 + 175) / 100 = 8.25.
                    Case 5
                        If Medicament.prix <= Medicament.PrixBase Then
                            Medicament.PrixRmbt = ArrondiPrix(CSng(Medicament.prix * Medicament.TauxA / 100))
                        Else
                            Medicament.PrixRmbt = ArrondiPrix(CSng(((Medicament.PrixBase * Medicament.TauxA) + ((Medicament.prix - Medicament.PrixBase) * Medicament.TauxB)) / 100))
                        End If
                        'UPGRADE_WARNING: Format a été mis à niveau vers Microsoft.VisualBasic.Compatibility.VB6.Format. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="43AA74FC"'
                        Medicament.LibelleModeCalcul = "Remboursement de " & VB6.Format(Medicament.TauxA + "00") & " % jusqu' à  + " & VB6.Format(Medicament.PrixBase, "0.00") & " € au-delà " & VB6.Format(Medicament.TauxB + "00") & " % =" & VB6.Format(Medicament.PrixRmbt, "0.00") & " €"
                    Case Else
                        StopDev("")
                End Select

                ' Exactly one UCD row is expected. With no row NbUcdParUv becomes 0, and with
                ' several rows only StopDev runs and the values stay at 0.
                Table = SqlSelect(db_med, " ( t0k inner join t0j on (t0k.f1 = t0j.f0)) left join t0l on (t0j.f0 = t0l.f0)", "T0k.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'", "", "", "", "", 0, False)
                If Table.RecordCount = 0 Then
                    Medicament.NbUcdParUv = 0
                Else
                    If Table.RecordCount = 1 Then
                        Medicament.NbUcdParUv = CInt(RemplaceNull(Table.Fields("t0k.f2").Value, 0))
                        Medicament.ucd = LectureUcd(CStr(RemplaceNull(Table.Fields("t0k.f1").Value, "")))
                        Medicament.PrixUcdUv = Medicament.ucd.PrixUcd

                        ' If the UCD has no price, the UV price is split over the number of UCDs,
                        ' so prix 12 with 4 UCDs gives 3. The check on NbUcdParUv avoids dividing
                        ' by zero.
                        If Medicament.PrixUcdUv = 0 Then
                            If Medicament.NbUcdParUv > 0 Then   ' le 170111
                                Medicament.PrixUcdUv = Medicament.prix / Medicament.NbUcdParUv
                            End If
                        End If

                    Else
                        StopDev("")
                    End If
                End If
                Table.Close()
                ' This is the last fallback: price per unit of intake, or the whole UV price when
                ' that count is 0.
                If Medicament.PrixUcdUv = 0 Then
                    If Medicament.NbUnitePrise > 0 Then   ' le 170111
                        Medicament.PrixUcdUv = Medicament.prix / Medicament.NbUnitePrise
                    Else
                        Medicament.PrixUcdUv = Medicament.prix   ' le 170111
                    End If
                End If

                ' The four price columns are queued together as soon as any one of them differs
                ' from the stored value.
                If Med.Fields("fPrixUcd").Value <> Medicament.PrixUcdUv Or Med.Fields("fPrix").Value <> Medicament.prix Or Med.Fields("fPrixRmbt").Value <> Medicament.PrixRmbt Or Med.Fields("fNbUcd").Value <> Medicament.NbUcdParUv Then
                    SqlAjout("fPrixUcd", Medicament.PrixUcdUv, False)
                    SqlAjout("fPrix", Medicament.prix, False)
                    SqlAjout("fPrixRmbt", Medicament.PrixRmbt, False)
                    SqlAjout("fNbUcd", Medicament.NbUcdParUv, False)
                    FlgMajMed = True
                End If

                ' The lab, dispensing place and availability all come from the t02 row of the
                ' regroupement code.
                Table = SelEnrF0(db_med, "t02", Medicament.CodeRegroupement)
                If Table.RecordCount > 0 Then
                    Medicament.LibelleLabo = CStr(SelChampAvecF0(db_med, "t17", "f2", RemplaceNull(Table.Fields("f1").Value, 0), True, False))
                    Medicament.LieuDispensation = CStr(SelChampAvecF0(db_med, "t1A", "f1", Table.Fields("f2").Value, True, False))
                    ' The item counts as withdrawn when t02.f3 is non-zero or when the reduced
                    ' label of Med contains both "[" and "]".
                    Medicament.FlgRetire = CBool(Table.Fields("f3").Value <> 0 Or (InStr(CStr(Med.Fields("f3").Value), "[") > 0 And InStr(CStr(Med.Fields("F3").Value), "]") > 0))
                    Medicament.LibelleDisponiblite = CStr(SelChampAvecF0(db_med, "t34", "f1", Table.Fields("f3").Value, False, False))
                    ' The stored hospital flag is the boolean "t02.f2 = 2". It is rewritten only
                    ' when it differs.
                    If Med.Fields("fhopital").Value <> (Table.Fields("f2").Value = 2) Then
                        SqlAjout("fhopital", Table.Fields("f2").Value = 2, False)
                        FlgMajMed = True
                    End If
                    If Med.Fields("fRetire").Value <> Medicament.FlgRetire Then
                        SqlAjout("fretire", Medicament.FlgRetire, False)
                        FlgMajMed = True
                    End If
                End If
                Table.Close()
            End If


            ' This runs only while the LPP label is still Nothing. The pricing branch sets it to
            ' "" before anything else.
            If Medicament.LibellePrixLppr Is Nothing Then
                Medicament.CodeSempUv = CStr(Med.Fields("fk").Value)
                FlgLppr = False
                If Medicament.CodeSempUv IsNot Nothing Then
                    If Medicament.CodeSempUv.Length > 0 Then
                        Medicament.LibelleClasseSempUv = CStr(SelChampAvecF0(db_med, "t14", "f1", Medicament.CodeSempUv, True, False))
                        ' A SEMP class code starting with "5" marks the item as an LPP product.
                        If Left(Medicament.CodeSempUv, 1) = "5" Then FlgLppr = True
                    End If
                End If
                If FlgLppr Then

                    ' modif du 21062010
                    ' modif pour retrouver le code du chapitre puis le libelle de lpp
                    Medicament.CodeRef13 = videsinull(Med.Fields("f4")) ' le 031112   "" si vide
                    LibInfosLppr = getInfosLPP(Medicament.CodeRegroupement, Medicament.prix, Medicament.PrixBase, ChaineLibExtraite)
                    ' This test uses IdTypeMed, not the IdType parameter.
                    If IdTypeMed = IdTypeMedLPP Then
                        Medicament.LibelleMed = LibInfosLppr ' 22/10/2012
                        Medicament.LibellePublicMed = LibInfosLppr ' 22/10/2012
                    End If

                    Medicament.LibellePrixLppr = LibInfosLppr

                End If
            End If


            'UPGRADE_WARNING: L'objet Medicament.LibellePrescriptionRestreinte ne peut possiblement pas être collecté lui-même. Une collection est uniquement forcée pour les objets déclarés dans des types valeurs. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
            Medicament.LibellePrescriptionRestreinte = CalculLibellePrescriptionRestreinte(Medicament.CodeRegroupement)
            ' The restriction flag is set exactly when the restriction label is non-empty.
            Medicament.FlgPrescriptionRestreinte = Medicament.LibellePrescriptionRestreinte <> ""

            Medicament.FlgStupefiant = False
            'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Table. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Table = SqlSelect(db_med, "t63", "t63.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'", "", "", "", "", 0, False)
            ' The item is flagged as a narcotic if any t63 row has ff set or an f1 of 2 or 3. A
            ' null f1 counts as 0.
            For i = 0 To Table.RecordCount - 1
                If Table.Fields("ff").Value Or (RemplaceNull(Table.Fields("f1").Value, 0) = 2) Or (RemplaceNull(Table.Fields("f1").Value, 0) = 3) Then
                    Medicament.FlgStupefiant = True
                End If
                Table.MoveNext()
            Next i
            Table.Close()

            If ((IdType And 2) <> 0) Then ' Cas des spécialités génériques ====> on controle


                Medicament.LibelleContenu = CalculLibelleContenu(Medicament.CodeRegroupement)
                Table = SelEnrF0(db_med, "t2c", Medicament.NumGamme)
                If Table.RecordCount > 0 Then
                    Medicament.LibelleGamme = CStr(Table.Fields("f1").Value)
                    'UPGRADE_WARNING: Couldn't resolve default property of object Med.Fields(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If Table.Fields("f2").Value = "O" Then
                        Medicament.LibelleGammeDci = CStr(RemplaceNull(Table.Fields("f3").Value, ""))
                    End If

                End If
                Table.Close()
                'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Table. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Table = SqlSelect(db_med, "t25", "WHERE f2 = '" & Replace(Med.Fields("fj").Value & "", "'", "''") & "'", "", "", "", "", 0, False)
                If Table.RecordCount <> 1 Then StopDev("")
                If Table.RecordCount > 0 Then
                    Medicament.LibelleFormeUv = CStr(Table.Fields("f1").Value)
                End If
                Table.Close()

                ' le 04/11/2012
                'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Med.Fields(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Medicament.LibelleAgrement = CStr(DeCompresseChaine(SelChampAvecF0(db_med, "t1c", "f1", RemplaceNull(Med.Fields("fl").Value, 0), True, False)))

                ' le 04/11/2012
                ' ajout des événements ( sans date de publication dans le calendrier )
                ' on fait un select spécifique
                'UPGRADE_WARNING: Couldn't resolve default property of object Medicament.LibelleEvenement. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Medicament.LibelleEvenement = ""
                Join = " FROM  ( t4c"
                Join = Join & " inner JOIN t1C ON ( t4c.f1 = t1c.f0 ) )"
                'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet SqlSelect(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ' le 26072018
                Table = SqlSelect(db_med, Join, "t4c.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'", "t4c.f3", "", "", "", 0, False)

                If Table.RecordCount > 0 Then
                    ' Events are output newest first by repeated selection. Each pass finds the
                    ' latest remaining date, overwrites that slot with 1/1/1800 so it is not
                    ' picked again, and then reaches the matching row with MoveFirst plus Move(k).
                    ' This relies on the recordset keeping the same row order as the read loop.
                    ' For dates Mar, Jan, May the output is May, Mar, Jan. On equal dates the
                    ' strict < keeps the lower index first.
                    ReDim DateOrdonnance(0 To Table.RecordCount - 1)
                    For i = 0 To Table.RecordCount - 1
                        DateOrdonnance(i) = CDate(Table.Fields("f2").Value)
                        'UPGRADE_WARNING: Move a été mis à niveau vers Move. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="97B9C2EC-F9E6-474A-AF14-A54A53B64FF4"'
                        Table.MoveNext()
                    Next i
                    For i = 0 To UBound(DateOrdonnance)
                        k = 0
                        For j = 0 To UBound(DateOrdonnance)
                            If DateOrdonnance(k) < DateOrdonnance(j) Then k = j
                        Next j
                        DateOrdonnance(k) = CDate("1/1/1800")
                        'UPGRADE_WARNING: Move a été mis à niveau vers Move. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="97B9C2EC-F9E6-474A-AF14-A54A53B64FF4"'
                        Table.MoveFirst()
                        'UPGRADE_WARNING: Move a été mis à niveau vers Move. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="97B9C2EC-F9E6-474A-AF14-A54A53B64FF4"'
                        'UPGRADE_WARNING: Le paramètre optionnel 'Start' de l'interface Move a changé en tant que nouvelle valeur retournée par défaut par la valeur passée 'Missing'. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                        Table.Move(k)
                        'UPGRADE_WARNING: Couldn't resolve default property of object Medicament.LibelleEvenement. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If Medicament.LibelleEvenement <> "" Then Medicament.LibelleEvenement = Medicament.LibelleEvenement & vbCrLf
                        'UPGRADE_WARNING: Couldn't resolve default property of object Medicament.LibelleEvenement. Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        Medicament.LibelleEvenement = Medicament.LibelleEvenement & ("- " + Table.Fields("f2").Value + " - " + DeCompresseChaine(Table.Fields("t1c.f1").Value) + " - " + RemplaceNull(Table.Fields("f3").Value, ""))
                    Next i
                End If
                Table.Close()


                ' This read overwrites the ucd and NbUcdParUv values computed in the pricing
                ' branch.
                Table = SelEnrF0(db_med, "t0K", Medicament.CodeRegroupement)
                If Table.RecordCount > 0 Then
                    Medicament.ucd = LectureUcd(CStr(Table.Fields("f1").Value)) ' le 02052019
                    Medicament.NbUcdParUv = CInt(RemplaceNull(Table.Fields("f2").Value, 0))
                End If
                Table.Close()

                ' 22/01/2012
                '********************************************   champs generiques

                ' ajout du libellé de générique et du commentaire de participation générique le 02012014
                Join = " FROM ( ( t4D"
                Join = Join & " inner JOIN t4b ON ( t4D.f1 = t4b.f0 ) )"
                Join = Join & " left JOIN t1c ON ( t4D.f3 = t1c.f0 ) )"

                Table = SqlSelect(db_med, Join, "t4d.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'", "", "t4b.fs , t4d.* , t1c.f1 ", "", "", 0, False)

                ' At most one generic group is expected per code. Only the first row is used.
                If Table.RecordCount > 1 Then StopDev("")
                If Table.RecordCount > 0 Then
                    Medicament.CodeGroupeGenerique = CStr(Table.Fields("t4d.f1").Value)
                    Medicament.LibelleGroupeGenerique = CStr(Table.Fields("fs").Value)
                    Medicament.NumRelationGenerique = CInt(Table.Fields("f2").Value)
                    Medicament.LibelleRelationGenerique = ""
                    ' Relation codes other than 1, 6 and 7 leave the label empty.
                    Select Case Medicament.NumRelationGenerique
                        Case 1
                            Medicament.LibelleRelationGenerique = "Princeps"
                        Case 6
                            Medicament.LibelleRelationGenerique = "Générique"
                        Case 7
                            Medicament.LibelleRelationGenerique = "Substituable"
                    End Select

                    ' le 18042013
                    Medicament.CommentaireEquivalenceGenerique = DeCompresseChaine(Table.Fields("t1c.f1").Value)

                    'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Med.Fields(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    Medicament.CommentaireParticipationGenerique = ConvSgmlTxt(DeCompresseChaine(Table.Fields("f5").Value), 0, 0)

                    'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Med.Fields(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    Medicament.DateMajGenerique = CStr(RemplaceNull(Table.Fields("fc").Value, ""))

                    'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet SqlSelect(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'le 26072018
                    MedCie = SqlSelect(db_med, "( ( t4d inner join t00 on t4d.f0 = t00.f1) inner join t4b on t4b.f0=t00.f0) ", "( t4d.f1 = '" & Replace(Medicament.CodeGroupeGenerique, "'", "''") & "' ) AND ( t4d.f2 = 1 ) AND (t00.fretire = false)", "", "t4b.f0 , t4b.fs , t4d.* ", "", "", 0, False)

                    ' The referent is the first non-withdrawn member of the same generic group
                    ' with relation 1. When there is none, both referent fields are cleared.
                    If MedCie.RecordCount > 0 Then
                        Medicament.CodeSpecialiteGlobalReferent = CStr(MedCie.Fields("t4b.f0").Value)
                        Medicament.LibelleMedReferent = CStr(MedCie.Fields("fs").Value)
                    Else
                        Medicament.CodeSpecialiteGlobalReferent = ""
                        Medicament.LibelleMedReferent = ""
                    End If
                    MedCie.Close()
                End If
                Table.Close()
            End If ' fin de controle generique

            If FlgMajMed Then
                'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Med.Fields(). Cliquez pour plus d'informations : ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                SqlUpdate(db_med, "t00", "num = " & CStr(Med.Fields("num").Value), 0, False)
            End If

            Med.Close()
        Else
            If Medicament.TypeBase = 4 Then
                ' The key is left-padded to six digits, so NumMed 1234 (type 4) gives "000123".
                Medicament.CodeSpecialiteGlobal = Right("000000" & CStr(Medicament.NumMed \ 10), 6)
            Else
                StopDev("")
            End If
        End If

        ' True is returned only from here and from the type 5 template exit. The other early exits
        ' and the Erreur handler return False.
        MajUvDansMedicament = True
        Exit Function

' Errors caught here return False after StopDev.
Erreur:
        StopDev("")
        If Not Med Is Nothing Then Med.Close()
        Exit Function

    End Function

End Class
