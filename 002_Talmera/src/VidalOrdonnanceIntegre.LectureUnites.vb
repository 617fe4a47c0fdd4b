' Builds dosage units from the drug database and fills list boxes with medicines found by
' substance or by therapeutic intention. The symbol and label lookups only locate a t24 row and
' pass its f0 number to LectureUniteParNum, which builds the unit, its reference unit and a
' capacity label. Numbers from 30000 up are read from PosoUnite instead. The two list methods
' clear the list box, pick a recordset helper by medicine type, prefix NC/HOS markers and skip
' foreign medicines. When sorting by price they add priced rows first, then rewind and add
' unpriced ones. Option Compare Text makes every string comparison and InStr here
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class VidalOrdonnanceIntegre
	Implements Vidal_interface

	''' <summary>
	''' Matches the exact symbol in t24.f4. When no row is found, the unit returned is the one
	''' razUnite reset.
	''' </summary>
	Function LectureUniteParSymbole(ByRef LibelleSymbole As String) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParSymbole
        Dim Unite As BBasFrmOrdonnance.TypeUnite
        Dim rs As Recordset
        Dim Libelle As String

        '================================================================================
        ' SYMBOLE       libelle
        '================================================================================

        Unite = BBasFrmOrdonnance.razUnite()
        Libelle = LibelleSymbole
        ' Because of Option Compare Text, "ui anti-xa" is also mapped to the plain "UI" symbol.
        If Libelle = "UI anti-Xa" Then Libelle = "UI"

        'Il faut retirer le caractère ' de la chaine
        Libelle = baschaine.RemplaceChaine(Libelle, "'", " ")

        'Table t24, champ de type libellé
        rs = SQL.SqlSelect(bascommun.db_med, "t24", "f4 = '" & Libelle & "'", "", "", "", "", 0, False)
        ' More than one matching symbol only calls StopDev. The first row is still used below.
        If rs.RecordCount > 1 Then BasSysteme.StopDev("")

        If rs.RecordCount > 0 Then
            Unite = LectureUniteParNum(rs.Fields("f0").Value)
        End If
        rs.Close()
        rs = Nothing

        LectureUniteParSymbole = Unite
    End Function

    ''' <summary>
    ''' Tries t24 columns in a fixed order: f1 (singular), f5 (plural), f6, f7, then f4 (symbol). It
    ''' finally falls back to prefix matches. The first query returning rows wins.
    ''' </summary>
    Function LectureUniteParLibelle(ByRef LibelleUnite As String) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParLibelle
        Dim Unite As BBasFrmOrdonnance.TypeUnite
        Dim rs As Recordset
        Dim Libelle As String

        '================================================================================
        ' LibelleUnite peut être un SYMBOLE libelle ou pluriel
        '================================================================================

        Unite = BBasFrmOrdonnance.razUnite()

        'Il faut retirer le caractère ' de la chaine
        Libelle = baschaine.RemplaceChaine(LibelleUnite, "'", " ")

        'Libellé singulier
        rs = SQL.SqlSelect(bascommun.db_med, "t24", "f1 = '" & Libelle & "'", "", "", "", "", 0, False)

        ' Each fallback closes the previous empty recordset before replacing it, so only one
        ' recordset is open at a time.
        If rs.RecordCount = 0 Then
            'libellé pluriel
            rs.Close()
            rs = Nothing
            rs = SQL.SqlSelect(bascommun.db_med, "t24", "f5 = '" & Libelle & "'", "", "", "", "", 0, False)
        End If

        If rs.RecordCount = 0 Then
            'Autre singulier
            rs.Close()
            rs = Nothing
            rs = SQL.SqlSelect(bascommun.db_med, "t24", "f6 = '" & Libelle & "'", "", "", "", "", 0, False)
        End If

        If rs.RecordCount = 0 Then
            'Autre pluriel
            rs.Close()
            rs = Nothing
            rs = SQL.SqlSelect(bascommun.db_med, "t24", "f7 = '" & Libelle & "'", "", "", "", "", 0, False)
        End If

        'Des fois c'est que c'est un SYmbole
        If rs.RecordCount = 0 Then
            'Autre symbole
            rs.Close()
            rs = Nothing
            rs = SQL.SqlSelect(bascommun.db_med, "t24", "f4 = '" & Libelle & "'", "", "", "", "", 0, False)
        End If

        ' InStr = 1 means the label starts with the word. For example, "seringue préremplie" finds
        ' nothing above, then resolves to the row whose f1 is 'seringue'. When neither prefix
        ' matches, rs stays the empty f4 result and the unit stays reset.
        If rs.RecordCount = 0 Then
            If InStr(Libelle, "seringue") = 1 Then
                rs.Close()
                rs = Nothing
                rs = SQL.SqlSelect(bascommun.db_med, "t24", "f1 = 'seringue'", "", "", "", "", 0, False)
            End If
            If InStr(Libelle, "comprimé") = 1 Then
                rs.Close()
                rs = Nothing
                rs = SQL.SqlSelect(bascommun.db_med, "t24", "f1 = 'comprimé'", "", "", "", "", 0, False)
            End If
        End If

        ' Only f0 of the found row is used. All unit details come from LectureUniteParNum.
        If rs.RecordCount > 0 Then
            Unite = LectureUniteParNum(rs.Fields("f0").Value)
        End If
        rs.Close()
        rs = Nothing

        LectureUniteParLibelle = Unite
    End Function

    ''' <summary>
    ''' Takes an Object so a DBNull read straight from a field can be passed. Null is treated as 0.
    ''' </summary>
    Function LectureUniteParNum(ByVal NumUnite As Object) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParNum
        Dim Unite As BBasFrmOrdonnance.TypeUnite
        Dim rs As Recordset
        Dim rs2 As Recordset
        Dim sContenance As String

        Unite = BBasFrmOrdonnance.razUnite()

        If IsDBNull(NumUnite) = True Then
            NumUnite = 0
        End If
        Unite.NumUnite = NumUnite
        ' Zero yields a fully reset unit. Numbers below 30000 are t24 rows, and larger ones are
        ' custom units in PosoUnite.
        If Unite.NumUnite = 0 Then
            Unite = BBasFrmOrdonnance.razUnite()
        Else
            ' Pour l'instant on teste tous les cas sans les réaffecter dans les variables_dev qui sont
            ' apparement des variables_dev globales qui permettent le remplissage de la table t24
            ' On utilise par ailleurs le in lieu et place du='
            If Unite.NumUnite < 30000 Then
                'UNITES DE CONVERSION
                rs = SQL.SqlSelect(bascommun.db_med, "t24", "WHERE f0 = " & CStr(Unite.NumUnite), "", "", "", "", 0, False)
                ' A count other than one only calls StopDev. A found row is still used, and
                ' FlgValide is set only here.
                If rs.RecordCount <> 1 Then BasSysteme.StopDev("")
                If rs.RecordCount > 0 Then
                    Unite.FlgValide = True
                    ' The unit's own labels come from f6/f7, while the reference unit's labels
                    ' come from f1/f5. A null plural falls back to the singular.
                    Unite.libelle = rs.Fields("f6").Value
                    Unite.libellePluriel = BasSysteme.RemplaceNull(rs.Fields("f7").Value, Unite.libelle)
                    Unite.Symbole = BasSysteme.RemplaceNull(rs.Fields("f4").Value, "")
                    ' Above 10000, f2 holds the factor itself. Otherwise it holds a power of ten,
                    ' e.g. f2 = -3 gives 10 ^ -3 = 0.001.
                    If Unite.NumUnite > 10000 Then
                        Unite.OrdreGrandeur = rs.Fields("f2").Value
                    Else
                        Unite.OrdreGrandeur = 10 ^ rs.Fields("f2").Value
                    End If
                    ' The reference unit is one more t24 row, read once and not followed further.
                    Unite.NumUniteReference = rs.Fields("f3").Value

                    'Recherche libelle unité référence -> on limite à deux jointures
                    rs2 = SQL.SqlSelect(bascommun.db_med, "t24", "WHERE f0 = " & CStr(Unite.NumUniteReference), "", "", "", "", 0, False)
                    ' f8 = "F" (any case) marks the unit as feminine. Any other or null value
                    ' gives False.
                    If rs2.RecordCount <> 1 Then BasSysteme.StopDev("")
                    If rs2.RecordCount > 0 Then
                        Unite.libelleReference = rs2.Fields("f1").Value
                        Unite.LibelleReferencePluriel = BasSysteme.RemplaceNull(rs2.Fields("f5").Value, Unite.libelleReference)
                        Unite.SymboleUniteReference = BasSysteme.RemplaceNull(rs2.Fields("f4").Value, "")
                        'le champ f8 donne le genre de l'unité
                        Unite.feminin = IIf(BasSysteme.RemplaceNull(rs2.Fields("f8").Value, "") = "F", True, False)
                        ' A reference unit is expected to have f2 = 0; anything else calls
                        ' StopDev.
                        If rs2.Fields("f2").Value <> 0 Then
                            BasSysteme.StopDev("")
                        End If
                        ' A capacity label is built only when the unit differs from its reference.
                        ' For example, factor 60 with reference symbol "g" formats "0.###" to
                        ' "60," and is trimmed to "60 g".
                        If Unite.NumUnite <> Unite.NumUniteReference Then
                            'on doit ajouter le libelleContenance pour libellé comme 60 gélules 
                            sContenance = VB6.Format(Unite.OrdreGrandeur, "0.###")
                            If Len(sContenance) > 0 Then
                                'interface sur table mais avec une virgule < 10
                                If Right(sContenance, 1) = "," Or Right(sContenance, 1) = "," Then
                                    ' Removes the decimal separator that the format leaves after a
                                    ' whole number.
                                    sContenance = Left(sContenance, Len(sContenance) - 1)
                                End If
                            End If
                            ' Without a reference symbol, LibelleContenance keeps the value
                            ' razUnite gave it.
                            If Unite.SymboleUniteReference <> "" Then
                                Unite.LibelleContenance = sContenance & " " & Unite.SymboleUniteReference
                            End If

                            'Cas particulier du litre
                            If Unite.SymboleUniteReference = "l" And Unite.OrdreGrandeur < 1 Then
                                ' Litre fractions are shown in millilitres. For example, 0.005 ×
                                ' 1000 gives "5," which is trimmed to "5 ml".
                                sContenance = VB6.Format(Unite.OrdreGrandeur * 1000, "0.###")
                                If Len(sContenance) > 0 Then
                                    'interface sur table mais avec une virgule < 10
                                    If Right(sContenance, 1) = "," Or Right(sContenance, 1) = "," Then
                                        sContenance = Left(sContenance, Len(sContenance) - 1)
                                    End If
                                End If
                                Unite.LibelleContenance = sContenance & " ml"
                            End If

                            'Cas particulier 1 ml
                            If Unite.LibelleContenance = "1 ml" Then
                                ' "1 ml", milligramme and microgramme units end with no capacity
                                ' label at all.
                                Unite.LibelleContenance = ""
                            End If
                            If Unite.libelle = "milligramme" Then
                                Unite.LibelleContenance = ""
                            End If
                            If Unite.libelle = "microgramme" Then
                                Unite.LibelleContenance = ""
                            End If
                        End If
                    End If
                    rs2.Close()
                    rs2 = Nothing
                    rs.Close()
                    rs = Nothing
                    ' A unit that is its own reference must have factor 1, otherwise StopDev is
                    ' called. This check runs after both recordsets are closed.
                    If Unite.NumUnite = Unite.NumUniteReference And Unite.OrdreGrandeur <> 1 Then
                        BasSysteme.StopDev("")
                    End If
                Else
                    rs.Close()
                    rs = Nothing
                End If
            Else
                'Unités personnalisées
                rs = SQL.SelEnrNum(bascommun.db_med, "PosoUnite", Unite.NumUnite)
                ' Custom units are their own reference, with number, name and plural copied to
                ' both. Symbol, factor and FlgValide keep the values razUnite gave them.
                If rs.RecordCount > 0 Then
                    Unite.NumUnite = rs.Fields("num").Value
                    Unite.libelle = rs.Fields("nom").Value
                    Unite.libellePluriel = rs.Fields("nompluriel").Value
                    Unite.NumUniteReference = rs.Fields("num").Value
                    Unite.libelleReference = rs.Fields("nom").Value
                    Unite.LibelleReferencePluriel = rs.Fields("nompluriel").Value
                End If

                rs.Close()
                rs = Nothing
            End If
        End If

        LectureUniteParNum = Unite
    End Function
    ''' <summary>
    ''' Returns t39 rows for one code joined to t5B on t39.f3 = t5B.f0, adding t5B.f2. Apostrophes
    ''' are doubled here, whereas the unit lookups replace them with spaces.
    ''' </summary>
    Private Function rRechercheProduitsDansUv(ByVal codeUv As String) As Recordset
        'résultat

        Debug.Print(codeUv)
        Dim Jointure1 As String
        Dim Where As String
        Dim ChampFiltre As String
        Dim Champ As String
        Jointure1 = "( t39"
        Jointure1 = Jointure1 & " inner JOIN t5B ON ( t39.f3 = t5B.f0 ) ) "

        Champ = "t39.* , t5b.f2 "

        ' Doubling ' keeps a code such as O'X a single literal inside the quoted WHERE value.
        Where = "t39.f0 = '" & Replace(codeUv, "'", "''") & "'"
        ChampFiltre = "t39.f1"

        rRechercheProduitsDansUv = SQL.SqlSelect(bascommun.db_med, Jointure1, Where, ChampFiltre, Champ, "", "", 0, False)

    End Function
    ''' <summary>
    ''' Joins t07 to t08 on both f0 and f1, and to t27 on t07.f2. The left join on t1c keeps rows
    ''' without a t1c match, with t1c.f1 null.
    ''' </summary>
    Private Function rRechercheSubstancesDansProduit(ByVal CodeProduit As String) As Recordset
        'résultat

        Debug.Print(CodeProduit)
        Dim Jointure1 As String
        Dim Where As String
        Dim ChampFiltre As String
        Dim Champ As String
        Jointure1 = "( ( t07 inner join t08 on ((t07.f0 = t08.f0) and (t07.f1 = t08.f1)) ) "
        Jointure1 = Jointure1 & "inner join t27 on (t07.f2 = t27.f0) ) "
        Jointure1 = Jointure1 & "left join t1c on (t08.f2 = t1C.f0)  "

        Champ = "t07.*,t08.*,t1c.f1,t27.*"

        Where = "t07.f0 = '" & Replace(CodeProduit, "'", "''") & "'"
        ChampFiltre = "t07.f1,t07.f2,t07.f3"

        rRechercheSubstancesDansProduit = SQL.SqlSelect(bascommun.db_med, Jointure1, Where, ChampFiltre, Champ, "", "", 0, False)

    End Function
    ''' <summary>
    ''' Returns the recordset's row count, not the number of items added. Rows skipped as foreign or
    ''' unpriced are still counted.
    ''' </summary>
    Function RechercheMedicamentParSubstance(ByRef NumSubstance As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, Optional ByRef FlgTriPrix As Boolean = False) As Integer
        Dim i As Integer
        Dim nbenr As Integer
        Dim Demande As String
        Dim libelle As String
        Dim rs As Recordset

        '======================================================================
        ' LOI valeur de retour: Nb Médicaments DCI+UV trouvés:
        '       compatible VB6
        '       BD Médicament Locale
        '       Modif:
        '               11/12/2008: Optimisation et ajout Tri des prix
        '======================================================================

        liste.Items.Clear()
        ' Tag is cleared along with the items, so callers do not see data from an earlier search.
        liste.Tag = ""

        'liste des médicaments ou UV correspondants à la substance
        nbenr = 0

        ' The value read from t54 for this substance is what the recordset helpers receive, not
        ' the number itself.
        Demande = SQL.SelChampAvecNum(bascommun.db_med, "t54", "f0", NumSubstance, False, False)

        ' An unknown type leaves rs as Nothing, so the close below is guarded and the result is 0.
        If idTypeMedLoc = IdTypeMedDci Then
            'DCI
            rs = rRechercheMedicamentParSubstance(Demande, 1)

            nbenr = nbenr + rs.RecordCount
            For i = 0 To rs.RecordCount - 1
                ' Item data is the row's num, and the display text gets a "( DCI )" suffix.
                liste.Items.Add(New VB6.ListBoxItem(rs.Fields("t4b.f2").Value + "   ( DCI )", rs.Fields("num").Value))
                rs.MoveNext()
            Next

        ElseIf idTypeMedLoc = IdTypeMedSpecialite Then
            'UV
            rs = rRechercheMedicamentParSubstance(Demande, 0)
            nbenr = nbenr + rs.RecordCount
            For i = 0 To rs.RecordCount - 1
                libelle = rs.Fields("t4b.f2").Value
                ' The HOS prefix is applied after NC, so a row with both flags reads "   *** HOS
                ' ***   *** NC *** name".
                If rs.Fields("fRetire").Value Then
                    libelle = "   *** NC *** " & libelle
                End If
                If rs.Fields("fHopital").Value Then
                    libelle = "   *** HOS ***" & libelle
                End If
                liste.Items.Add(New VB6.ListBoxItem(libelle, rs.Fields("num").Value))
                rs.MoveNext()
            Next

        ElseIf idTypeMedLoc = IdTypeMedUv Or idTypeMedLoc = IdTypeMedLPP Then
            'Attention Type 4, V3 à gérer à part

            'UV + prd
            rs = rRechercheUVParSubstance(Demande, FlgTriPrix, 0)
            nbenr = nbenr + rs.RecordCount
            For i = 0 To rs.RecordCount - 1
                libelle = rs.Fields("f3").Value
                If rs.Fields("fRetire").Value Then
                    libelle = "   *** NC *** " & libelle
                End If
                If rs.Fields("fHopital").Value Then
                    libelle = "   *** HOS ***" & libelle
                End If

                ' With price sorting, a positive price is appended with four decimals, e.g. 1.5
                ' becomes " ( 1.5000 € )". MedicamentEtranger then sees the full label, prefixes
                ' included.
                If FlgTriPrix And rs.Fields("fprixucd").Value > 0 Then
                    libelle = libelle & " ( " & VB6.Format(rs.Fields("fprixucd").Value, "0.0000") & " € )"
                End If
                If Not BBasFrmOrdonnance.MedicamentEtranger(libelle) Then
                    ' With price sorting, the first pass adds only priced rows. Without it, every
                    ' non-foreign row is added.
                    If FlgTriPrix = False Or rs.Fields("fprixucd").Value > 0 Then
                        liste.Items.Add(New VB6.ListBoxItem(libelle, rs.Fields("num").Value))
                    End If
                End If
                rs.MoveNext()
            Next
            ' The second pass rewinds and appends zero-priced rows, so the list shows priced
            ' entries in recordset order, followed by unpriced ones. MoveFirst is skipped on an
            ' empty recordset.
            If FlgTriPrix Then
                If rs.RecordCount > 0 Then rs.MoveFirst()
                For i = 0 To rs.RecordCount - 1
                    libelle = rs.Fields("f3").Value
                    If rs.Fields("fRetire").Value Then
                        libelle = "   *** NC *** " & libelle
                    End If
                    If rs.Fields("fHopital").Value Then
                        libelle = "   *** HOS ***" & libelle
                    End If
                    ' No price text is appended here, since these rows have no price.
                    If rs.Fields("fprixucd").Value = 0 AndAlso Not BBasFrmOrdonnance.MedicamentEtranger(libelle) Then
                        liste.Items.Add(New VB6.ListBoxItem(libelle, rs.Fields("num").Value))
                    End If

                    rs.MoveNext()
                Next
            End If
        End If

        ' Closes whichever recordset the chosen branch opened.
        If rs IsNot Nothing Then rs.Close()
        rs = Nothing

        RechercheMedicamentParSubstance = nbenr

    End Function

    ''' <summary>
    ''' Rows sharing a num must be adjacent: only consecutive duplicates are skipped. Unlike the
    ''' substance search, the result counts items actually added.
    ''' </summary>
    Function RechercheMedicamentParIntentionTherapeutique(ByRef NumIntentionTherapeutique As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, Optional ByRef FlgTriPrix As Boolean = False) As Integer
        Dim i As Integer
        Dim nbenr As Integer
        Dim rs As Recordset
        Dim libelle As String
        Dim NumDernierProduitInsere As Integer


        '======================================================================
        ' LOI valeur de retour: Nb Médicaments DCI+UV trouvés:
        '       compatible VB6
        '       BD Médicament Locale
        ' MODIF:
        ' 11/12/2008 gestion Type Med
        '======================================================================

        liste.Items.Clear()

        'liste des médicaments ou UV correspondants à la substance
        nbenr = 0
        If idTypeMedLoc = IdTypeMedDci Then
            'DCI
            'PARAMETRE 1 POUR LE TYPE "DCI"
            rs = rRechercheMedicamentParIntentionTherapeutique(NumIntentionTherapeutique, 1)
            ' Resets between passes. For example, nums 5, 5, 7 produce two items and nbenr = 2.
            NumDernierProduitInsere = 0
            For i = 0 To rs.RecordCount - 1
                If NumDernierProduitInsere <> rs.Fields("num").Value Then
                    liste.Items.Add(New VB6.ListBoxItem(rs.Fields("f2").Value + "   ( DCI )", rs.Fields("num").Value))
                    NumDernierProduitInsere = rs.Fields("num").Value
                    nbenr = nbenr + 1
                End If
                rs.MoveNext()
            Next
        ElseIf idTypeMedLoc = IdTypeMedSpecialite Then
            'UV uniquement - reattribution NumSubstance
            'PARAMETRE 0 POUR LE TYPE "UV UNIQUEMENT"
            rs = rRechercheMedicamentParIntentionTherapeutique(NumIntentionTherapeutique, 0)
            NumDernierProduitInsere = 0
            For i = 0 To rs.RecordCount - 1
                If NumDernierProduitInsere <> rs.Fields("num").Value Then
                    libelle = rs.Fields("f2").Value
                    If rs.Fields("fRetire").Value Then
                        libelle = "   *** NC *** " & libelle
                    End If
                    If rs.Fields("fHopital").Value Then
                        libelle = "   *** HOS ***" & libelle
                    End If
                    If Not BBasFrmOrdonnance.MedicamentEtranger(libelle) Then
                        ' NumDernierProduitInsere changes only when an item is added, so a
                        ' repeated foreign row is tested again with the same outcome.
                        liste.Items.Add(New VB6.ListBoxItem(libelle, CInt(Val(rs.Fields("num").Value))))
                        NumDernierProduitInsere = rs.Fields("num").Value
                        nbenr = nbenr + 1
                    End If
                End If
                rs.MoveNext()
            Next
        ElseIf idTypeMedLoc = IdTypeMedUv Or idTypeMedLoc = IdTypeMedLPP Then
            'les UV puis les produits
            rs = rRechercheUVParIntentionTherapeutique(NumIntentionTherapeutique, FlgTriPrix)
            NumDernierProduitInsere = 0
            For i = 0 To rs.RecordCount - 1
                If NumDernierProduitInsere <> rs.Fields("num").Value Then
                    libelle = rs.Fields("f3").Value
                    If rs.Fields("fRetire").Value Then
                        libelle = "   *** NC *** " & libelle
                    End If
                    If rs.Fields("fHopital").Value Then
                        libelle = "   *** HOS ***" & libelle
                    End If

                    If FlgTriPrix And rs.Fields("fprixucd").Value > 0 Then
                        libelle = libelle & " ( " & VB6.Format(rs.Fields("fprixucd").Value, "0.0000") & " € )"
                    End If
                    If Not BBasFrmOrdonnance.MedicamentEtranger(libelle) Then
                        If FlgTriPrix = False Or rs.Fields("fprixucd").Value > 0 Then
                            liste.Items.Add(New VB6.ListBoxItem(libelle, rs.Fields("num").Value))
                            nbenr = nbenr + 1
                        End If
                    End If
                End If
                ' Updated for every row, including skipped ones, so later duplicates of any num
                ' are ignored.
                NumDernierProduitInsere = rs.Fields("num").Value
                rs.MoveNext()
            Next

            ' Second pass for rows without a price. It restarts duplicate tracking, so each num
            ' appears at most once per pass.
            If FlgTriPrix Then
                'on relit pour gérer les produit qui n'ont pas de prix
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                NumDernierProduitInsere = 0
                For i = 0 To rs.RecordCount - 1
                    If NumDernierProduitInsere <> rs.Fields("num").Value Then
                        libelle = rs.Fields("f3").Value
                        If rs.Fields("fRetire").Value Then
                            libelle = "   *** NC *** " & libelle
                        End If
                        If rs.Fields("fHopital").Value Then
                            libelle = "   *** HOS ***" & libelle
                        End If
                        If Not BBasFrmOrdonnance.MedicamentEtranger(libelle) Then
                            If rs.Fields("fprixucd").Value = 0 Then
                                liste.Items.Add(New VB6.ListBoxItem(libelle, rs.Fields("num").Value))
                                nbenr = nbenr + 1
                            End If
                        End If
                    End If
                    NumDernierProduitInsere = rs.Fields("num").Value
                    rs.MoveNext()
                Next
            End If

        End If

        ' rs is Nothing when idTypeMedLoc matched no branch.
        If rs IsNot Nothing Then rs.Close()
        rs = Nothing

        RechercheMedicamentParIntentionTherapeutique = nbenr

    End Function

End Class
