' Prices products, gathers allergy classes and computes drug interactions for a prescription,
' reading the db_med database through SQL.SqlSelect and SQL.SelEnrNum. Loops walk each DAO
' recordset from 0 to RecordCount - 1 with MoveNext and close it afterwards; the recordset from
' rRechercheClasseAllergieDeSubstance is closed by the caller that walks it. The interaction
' calculators store a count and a text block in a medicament's Interaction_Renamed and
' LibelleInteraction arrays, each kind at its own slot index. Option Compare Text makes string =
' and <> in this file case-insensitive, including the substance class match.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    ''' <summary>
    ''' Picks, among all rows for the product code, the one giving the lowest total price for the
    ''' requested unit count. Prices are reset to 0 first, but NbBoiteCalcule keeps the caller's
    ''' value when no row is chosen.
    ''' </summary>
    Public Sub CalculPrixProduit(ByRef CodeProduit As String, ByRef NbUcd As Single, ByRef prix As Single, ByRef PrixRmbt As Single, ByRef NbBoiteCalcule As Integer) Implements Vidal_interface.CalculPrixProduit

        Dim rs As DAO.Recordset
        Dim i As Short
        Dim nb As Integer

        prix = 0
        PrixRmbt = 0

        ' Single quotes in the code are doubled so the value stays inside the SQL string literal.
        rs = SQL.SqlSelect(db_med, "t00", "t00.f0 = '" & Replace(CodeProduit, "'", "''") & "'", _
                            "", "t00.num,t00.fprixucd,t00.fprix,t00.fprixrmbt,t00.fnbucd")

        For i = 0 To rs.RecordCount - 1
            If rs.Fields("fnbUcd").Value > 0 Then
                ' Rounds the box count up. With NbUcd 30 and 28 units per box, 30/28 + 0.999999 =
                ' 2.07, giving 2 boxes. With NbUcd 28 it gives 1.999999, so 1 box.
                nb = Int(NbUcd / rs.Fields("fnbUcd").Value + 0.999999)
            Else
                ' A row with no unit count per box gives 0 boxes, so its total price is 0.
                nb = 0
            End If
            ' And binds tighter than Or, so a row is taken while prix is still 0, or when its
            ' price is positive and its total is lower. Example: a first row of 5 x 2 = 10 is kept
            ' over a later row of 4 x 3 = 12.
            If prix = 0 Or rs.Fields("fPrix").Value > 0 And prix > rs.Fields("fPrix").Value * nb Then
                prix = rs.Fields("fPrix").Value * nb
                PrixRmbt = rs.Fields("fPrixRmbt").Value * nb
                NbBoiteCalcule = nb
            End If


            rs.MoveNext()
        Next i

        rs.Close()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Adds every class found for the substance through AjouteClasseAllergie, with the same label
    ''' and level for each. Returns True only when at least one class row exists.
    ''' </summary>
    Public Function AjouteClasseAllergieDeSubstance(ByVal CodeSubstance As String, ByVal libelle As String, ByVal NiveauClasse As Short, ByRef NbClasseAllergie As Integer, ByRef ClasseAllergie() As bascommun.TypeClasse) As Boolean Implements Vidal_interface.AjouteClasseAllergieDeSubstance

        Dim rs As DAO.Recordset
        Dim i As Short
        Dim r As Boolean = False
        rs = rRechercheClasseAllergieDeSubstance(CodeSubstance)
        For i = 0 To rs.RecordCount - 1
            ' f0 is the t56 class key selected by rRechercheClasseAllergieDeSubstance.
            AjouteClasseAllergie(rs.Fields("f0").Value, libelle, NiveauClasse, NbClasseAllergie, ClasseAllergie)
            r = True
            rs.MoveNext()
        Next i

        rs.Close()
        rs = Nothing
        Return r
    End Function

    ''' <summary>
    ''' Appends matching t50 entries to the combo without clearing it first, so earlier items stay.
    ''' Only rows with f6 = 1 are listed.
    ''' </summary>
    Public Sub RechercheInteractionAlimentaire(ByRef comboInteraction As ComboBox, ByVal s As String) Implements Vidal_interface.RechercheInteractionAlimentaire
        Dim Index As Integer
        Dim Pos As Short = 0
        Dim rs As DAO.Recordset
        rs = SQL.SqlSelect(db_med, "t50", "f1 LIKE '" & SQL.SqlCtrlLike(s, False) & "' AND f6 = 1 ", _
                            "f1", "f0,f1")
        For i As Short = 0 To rs.RecordCount - 1
            Dim Libelle As String = "Interaction alimentaire : "
            ' The prefix test ignores case, and only a match at position 1 counts as a prefix.
            Pos = InStr(rs.Fields("f1").Value, Libelle, CompareMethod.Text)
            If Pos = 1 Then
                ' Mid$ is 1-based and starts at Len(Libelle), which is the prefix's last
                ' character.
                Index = comboInteraction.Items.Add(Mid$(rs.Fields("f1").Value, Len(Libelle)))
            Else
                Index = comboInteraction.Items.Add(rs.Fields("f1").Value)
            End If


            ' Each combo item keeps its t50 key f0, so a selection can be traced back to its row.
            SetItemData(comboInteraction, Index, rs.Fields("f0").Value)

            rs.MoveNext()
        Next i


        rs.Close()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Finds the t56 classes of a substance by going from t27 through the t58 link table. The
    ''' parentheses nest the two inner joins in the form Jet SQL needs. The caller must close the
    ''' recordset it gets back.
    ''' </summary>
    Private Function rRechercheClasseAllergieDeSubstance(ByRef CodeSubstance As String) As DAO.Recordset
        Dim Critere As String

        Dim lstChamp As String = "t56.f0,t56.f1"
        Dim JoinSQL As String = "( ( t27 "
        JoinSQL = JoinSQL & " Inner Join t58 On t27.f0 = t58.f1 ) "
        JoinSQL = JoinSQL & " Inner Join t56 On t58.f0 =t56.f0 ) "
        Critere = "t27.f0 = '" & Replace(CodeSubstance, "'", "''") & "'"
        Return SQL.SqlSelect(db_med, JoinSQL, Critere, "", lstChamp)

    End Function
    ''' <summary>
    ''' Adds up, over all products of the medicament, the t52 rows whose f2 is 1992. It returns that
    ''' count and builds the text both in libelle and in the medicament's slot
    ''' IdInteractionPhysicoChimique. A row found for two products is counted twice.
    ''' </summary>
    Public Function CalculInteractionPhysicoChimique(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short _
    Implements Vidal_interface.CalculInteractionPhysicoChimique


        Dim rs As DAO.Recordset
        Dim s As Short
        Dim j As Short
        Dim JoinSQL As String
        Dim Critere As String
        Dim ChampList As String = ""

        CalculInteractionPhysicoChimique = 0
        libelle = ""


        ' In development mode, a medicament without a global speciality code stops here.
        If FlgDev And Medicament.CodeSpecialiteGlobal = "" Then
            StopDev("")
        End If


        For s = 0 To Medicament.NbProduit - 1

            ' The inner join keeps only t52 rows that have a t50 label. The left join keeps t52
            ' rows even when they have no t45 match.
            JoinSQL = " ( ( t52 "
            JoinSQL = JoinSQL & " inner join t50 on t52.f0 = t50.f0 )"
            JoinSQL = JoinSQL & " left join t45 on t52.f6 = t45.f0 )"

            Critere = "t52.f1= '" & Replace(Medicament.produit(s).CodeProduit, "'", "''") & "' AND t52.f2 = 1992"
            rs = SQL.SqlSelect(db_med, JoinSQL, Critere, ChampList, "")
            For j = 0 To rs.RecordCount - 1
                CalculInteractionPhysicoChimique = CalculInteractionPhysicoChimique + 1
                libelle = libelle & "Interaction Physio-Chimique : " & Medicament.LibelleTraitement & " <=> " + rs.Fields("t50.f1").Value + "   ( Date Maj: " + RemplaceNull(rs.Fields("fc").Value, "") + " )" + vbCrLf

                ' The optional compressed text fields f3 and f5 are each decompressed, formatted
                ' and indented by three spaces. Empty or null values are skipped.
                If RemplaceNull(rs.Fields("t52.f3").Value, "") <> "" Then
                    libelle = libelle & "   " & MiseEnFormeChaine(DeCompresseChaine(rs.Fields("t52.f3").Value), 3) & vbCrLf
                End If
                If RemplaceNull(rs.Fields("t52.f5").Value, "") <> "" Then
                    libelle = libelle & "   " & MiseEnFormeChaine(DeCompresseChaine(rs.Fields("t52.f5").Value), 3) & vbCrLf
                End If
                libelle = libelle & vbCrLf
                rs.MoveNext()
            Next j
            rs.Close()
            rs = Nothing
        Next s

        ' The abstracts reference is added once, after all products, and only when at least one
        ' interaction was written.
        If libelle <> "" Then
            libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - " & CStr(IdInteractionPhysicoChimique) & ")" & vbCrLf & vbCrLf
        End If
        Medicament.Interaction_Renamed(IdInteractionPhysicoChimique) = CalculInteractionPhysicoChimique
        Medicament.LibelleInteraction(IdInteractionPhysicoChimique) = libelle
    End Function
    ''' <summary>
    ''' Compares each active substance class of iMedicament with those of later medicaments only.
    ''' Calling it for each index in turn therefore covers every pair once. A match adds one to the
    ''' IdRedondanceSubstance counter of both medicaments, but the text goes only on iMedicament.
    ''' Counters and text are only added to here, never reset.
    ''' </summary>
    Public Function CalculInteractionSubstances(ByRef Ordonnance As BBasFrmOrdonnance.TypeOrdonnance, ByRef iMedicament As Short, ByRef FlgComparaisonSuivantSeulement As Boolean) As Short _
    Implements Vidal_interface.CalculInteractionSubstances
        Dim i As Short
        Dim iClasseI As Short
        Dim iClasseJ As Short
        Dim CodeClasseI As String
        Dim Libelle As String

        Dim flg As Boolean
        CalculInteractionSubstances = 0
        ' With a single medicament, or when iMedicament is not flagged for interactions, the
        ' result stays 0.
        If Ordonnance.NbMedicament > 1 And Ordonnance.Medicament(iMedicament).FlgInteraction Then

            For iClasseI = 0 To Ordonnance.Medicament(iMedicament).NbSubstanceActive - 1
                CodeClasseI = Ordonnance.Medicament(iMedicament).SubstanceActive(iClasseI).CodeClasse
                ' A substance without a class code stops in development mode and is skipped.
                If CodeClasseI.Length = 0 Then
                    StopDev("")
                Else

                    For i = iMedicament + 1 To Ordonnance.NbMedicament - 1
                        ' elements a priori interaction avec iMedicament
                        flg = True
                        If Not (Ordonnance.Medicament(i).FlgAlerte Or Ordonnance.FlgToutesLesAlertes) Then flg = False
                        If Not Ordonnance.Medicament(i).FlgInteraction Then flg = False
                        ' These two tests drop medicaments whose dates do not overlap. Example:
                        ' iMedicament from day 1 to 10 and another from day 10 to 20 overlap on
                        ' day 10, so they are compared. One starting on day 11 is not.
                        If Ordonnance.Medicament(i).Posologie.DateFin < Ordonnance.Medicament(iMedicament).Posologie.DateDebut Then flg = False
                        If Ordonnance.Medicament(i).Posologie.DateDebut > Ordonnance.Medicament(iMedicament).Posologie.DateFin Then flg = False

                        If flg Then
                            For iClasseJ = 0 To Ordonnance.Medicament(i).NbSubstanceActive - 1
                                ' element avec interaction

                                flg = Ordonnance.Medicament(i).SubstanceActive(iClasseJ).CodeClasse = CodeClasseI
                                If flg Then

                                    CalculInteractionSubstances = CalculInteractionSubstances + 1
                                    Ordonnance.Medicament(iMedicament).Interaction_Renamed(IdRedondanceSubstance) = Ordonnance.Medicament(iMedicament).Interaction_Renamed(IdRedondanceSubstance) + 1
                                    Ordonnance.Medicament(i).Interaction_Renamed(IdRedondanceSubstance) = Ordonnance.Medicament(i).Interaction_Renamed(IdRedondanceSubstance) + 1
                                    Libelle = Ordonnance.Medicament(iMedicament).LibelleTraitement
                                    Libelle = Libelle & " <==> "
                                    Libelle = Libelle & Ordonnance.Medicament(i).LibelleTraitement
                                    Libelle = Libelle & "   ( Substance Active : " & Ordonnance.Medicament(iMedicament).SubstanceActive(iClasseI).LibelleClasse & " )"
                                    Libelle = Libelle & "   ( Date Maj: " & (Ordonnance.Medicament(i).DateMaj) & " )"
                                    Ordonnance.Medicament(iMedicament).LibelleInteraction(IdRedondanceSubstance) = Ordonnance.Medicament(iMedicament).LibelleInteraction(IdRedondanceSubstance) & Libelle & vbCrLf
                                End If

                            Next iClasseJ
                        End If

                    Next i
                End If

            Next iClasseI
        End If

    End Function
    ''' <summary>
    ''' Works like CalculInteractionPhysicoChimique, but selects t52 rows whose f2 is 1991. It
    ''' writes its count and text to slot IdInteractionAlimentaire under an alimentary heading.
    ''' </summary>
    Public Function CalculInteractionAlimentaire(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short _
    Implements Vidal_interface.CalculInteractionAlimentaire

        Dim rs As DAO.Recordset = Nothing
        Dim s As Short
        Dim j As Short
        Dim JoinSQL As String
        Dim Critere As String
        Dim ChampList As String = ""



        CalculInteractionAlimentaire = 0
        libelle = ""


        If FlgDev And Medicament.CodeSpecialiteGlobal = "" Then
            StopDev("")
        End If


        For s = 0 To Medicament.NbProduit - 1

            JoinSQL = " ( ( t52 "
            JoinSQL = JoinSQL & " inner join t50 on t52.f0 = t50.f0 )"
            JoinSQL = JoinSQL & " left join t45 on t52.f6 = t45.f0 )"

            Critere = "t52.f1= '" & Replace(Medicament.produit(s).CodeProduit, "'", "''") & "' AND t52.f2 = 1991"
            rs = SQL.SqlSelect(db_med, JoinSQL, Critere, ChampList, "")
            With tbPatient
                For j = 0 To rs.RecordCount - 1
                    CalculInteractionAlimentaire = CalculInteractionAlimentaire + 1
                    libelle = libelle & "Interaction Alimentaire : " & Medicament.LibelleTraitement & " <=> " + rs.Fields("t50.f1").Value + "   ( Date Maj: " + RemplaceNull(rs.Fields("fc").Value, "") + " )" + vbCrLf

                    If RemplaceNull(rs.Fields("t52.f3").Value, "") <> "" Then
                        libelle = libelle & "   " & MiseEnFormeChaine(DeCompresseChaine(rs.Fields("t52.f3").Value), 3) & vbCrLf
                    End If
                    If RemplaceNull(rs.Fields("t52.f5").Value, "") <> "" Then
                        libelle = libelle & "   " & MiseEnFormeChaine(DeCompresseChaine(rs.Fields("t52.f5").Value), 3) & vbCrLf
                    End If
                    libelle = libelle & vbCrLf
                    rs.MoveNext()
                Next j
            End With
            rs.Close()
            rs = Nothing
        Next s

        If libelle <> "" Then
            libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - " & CStr(IdInteractionAlimentaire) & ")" & vbCrLf & vbCrLf
        End If
        Medicament.Interaction_Renamed(IdInteractionAlimentaire) = CalculInteractionAlimentaire
        Medicament.LibelleInteraction(IdInteractionAlimentaire) = libelle
    End Function

    ''' <summary>
    ''' Reads record n of table cor. When nummedv8 is positive and the caller asks for it, the whole
    ''' medicament passed ByRef is replaced by the structure from TransfertMedicamentBaseMemoire.
    ''' Otherwise only the flag and the name are set. The only return path gives True.
    ''' </summary>
    Public Function getBaseInfosMed(ByRef medicament As BBasFrmOrdonnance.TypeMedicament, ByVal n As Integer, ByVal FlgPassageMedEnVersion8 As Boolean) As Boolean Implements Vidal_interface.getBaseInfosMed
        Dim rs As DAO.Recordset = SQL.SelEnrNum(db_med, "cor", n)

        ' An empty result stops in development mode; the field reads below still expect a current
        ' record.
        If rs.RecordCount = 0 Then StopDev("")
        medicament.NumMed = rs.Fields("nummedv8").Value
        If medicament.NumMed > 0 And FlgPassageMedEnVersion8 Then
            medicament.FlgMedEnVersion8 = True
            medicament = TransfertMedicamentBaseMemoire(medicament.NumMed, patient, 0)

        Else
            medicament.FlgMedEnVersion8 = False
            medicament.LibelleMed = rs.Fields("nom").Value

        End If

        rs.Close()
        rs = Nothing
        Return True
    End Function

End Class
