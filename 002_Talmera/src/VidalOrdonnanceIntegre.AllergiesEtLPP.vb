Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DAO
Imports CompressionClassLibrary
Imports VidalAPI


Partial Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    ''' <summary>
    ''' Recherche les substances d'allergie (Classe)
    ''' </summary>
    ''' <param name="SRecherche">S spécifié pour chaine (type t54) </param>
    ''' <param name="liste">Liste sur laquelle doit s'effectuer la recherche</param>
    Public Sub RechercheSubstancePourAllergie(ByRef SRecherche As String, ByRef liste As Object) Implements Vidal_interface.RechercheSubstancePourAllergie
        Dim rRecordset As DAO.Recordset
        Dim sWhere As String
        Dim sFrom As String
        Dim Cpt As Integer
        Dim i As Short

        'recherche de la (Ou les) classe(s) contenant la substance recherchée
        sWhere = CalculWhereLibelle(SRecherche, "t54.f2", False)
        sFrom = "t54 "
        rRecordset = SqlSelect(db_med, sFrom, sWhere, "t54.f2", "t54.f0,t54.f2,t54.num", "", "", 0, False)
        Cpt = 0

        With liste
            ' Stops filling as soon as the list's text no longer equals the searched string, so an
            ' outdated search does not keep adding items.
            For i = 0 To rRecordset.RecordCount - 1
                'si la version words ou les substance ne sont plus commencé par la lettre (ou plusieurs) 
                'recherchée ALORS SORTIE de la recherche
                If .Text <> SRecherche Then Exit For
                ' Cpt holds the last num added, so repeated rows for the same num are shown once.
                ' Rows come sorted by f2, so only duplicates on consecutive rows are dropped.
                If Cpt <> rRecordset.Fields("num").Value() Then
                    Dim s As String = rRecordset.Fields("f2").Value
                    ' FlgDev appends the f0 code in parentheses after the label.
                    If FlgDev Then s &= " ( " + rRecordset.Fields("f0").Value + " )"
                    .Items.Add(New ListBoxItem(s, CType(rRecordset.Fields("num").Value(), Integer)))
                    Cpt = rRecordset.Fields("num").Value()
                End If
                rRecordset.MoveNext()
            Next i
        End With

        rRecordset.Close()
        rRecordset = Nothing

    End Sub



    ''' <summary>
    ''' Recherche les classes d'allergie
    ''' </summary>
    ''' <param name="SRecherche">S spécifié pour chaine (type t56) </param>
    ''' <param name="liste">Liste sur laquelle doit s'effectuer la recherche</param>
    Public Sub RechercheClassePourAllergie(ByRef SRecherche As String, ByRef liste As Object) Implements Vidal_interface.RechercheClassePourAllergie
        Dim rRecordset As DAO.Recordset

        ' Matches the text anywhere in f1, because of the "*" on both sides. The other searches
        ' here match only the start of the label.
        rRecordset = SqlSelect(db_med, "t56", "f1 LIKE '*" + SqlCtrlLike(SRecherche, False) + "*'", "f1", "f0,f1", "", "", 0, False)

        With liste
            For i As Short = 0 To rRecordset.RecordCount - 1
                'si la version words ou les substance ne sont plus commencé par la lettre (ou plusieurs) 
                'recherchée ALORS SORTIE de la recherche
                If .Text <> SRecherche Then Exit For
                .Items.Add(New ListBoxItem(CType(rRecordset.Fields("f1").Value(), String), CType(rRecordset.Fields("f0").Value(), Integer)))
                rRecordset.MoveNext()
            Next i
        End With

        rRecordset.Close()
        rRecordset = Nothing

    End Sub

    ''' <summary>
    ''' Tous les codes classe ATC
    ''' </summary>
    ''' <param name="SRecherche">Commencement recherché</param>
    ''' <returns>rRecordset</returns>
    Private Function rRechercheClasseAtc(ByRef SRecherche As String) As DAO.Recordset

        'RECHERCHE des CLASSES ATC de médicaments démarrant par SRecherche
        Return SqlSelect(db_med, "t42", CalculWhereLibelle(SRecherche, "t42.f0", False), "t42.f0", "", "", "", 0, False)

    End Function

    ''' <summary>
    ''' recherche de tous les motifs commençants par SRecherche
    ''' classés selon le libellé
    ''' </summary>
    ''' <param name="SRecherche">commencement de la recherche</param>
    ''' <returns>rRecordset</returns>
    Private Function rRechercheMotif(ByRef SRecherche As String) As DAO.Recordset

        'RECHERCHE des MOTIFS de prescription de médicament commençant par SRecherche
        Return SqlSelect(db_med, "t50", CalculWhereLibelle(SRecherche, "f1", False), "f1", "f1,gé", "", "", 0, False)

    End Function

    ''' <summary>
    ''' recherche de toutes les voies cliniques commençant par SRecherche
    ''' </summary>
    ''' <param name="SRecherche">commencement de la recherche</param>
    ''' <returns>rRecordset</returns>
    Private Function rRechercheVoie(ByRef SRecherche As String) As DAO.Recordset
        'RECHERCHE des voies de prescription de médicament commençant par SRecherche
        Return SqlSelect(db_med, "t15", CalculWhereLibelle("*" & SRecherche, "f1", False), "f1", "f0,f1", "", "", 0, False)

    End Function

    ''' <summary>
    ''' recherche de toutes les intentions thérapeutiques commençant par SRecherche
    ''' </summary>
    ''' <param name="SRecherche">commencement de la recherche</param>
    ''' <returns>rRecordset</returns>
    Private Function rRechercheIntentionTherapeutique(ByRef SRecherche As String) As DAO.Recordset
        'RECHERCHE des indications des médicaments commençant par SRecherche
        Return SqlSelect(db_med, "t50", CalculWhereLibelle(SRecherche, "f1", False) & " And ((f4 = 2) Or (f4 = 3))", "f1", "f0,f1", "", "", 0, False)

    End Function

    ''' <summary>
    ''' recherche de toutes les intentions Thérapeutiques
    ''' </summary>
    ''' <param name="NumIntentionTherapeutique">Référence de l'indication</param>
    Private Function rRechercheEvocationIntentionTherapeutique(ByVal NumIntentionTherapeutique As Integer) As Recordset
        'le recordset resultant devra etre fermé et libéré par l'appelant

        'RECHERCHE de tous les codes des intentions thérapeutique
        Return SqlSelect(db_med, "t51 LEFT JOIN t50 ON t51.f1 = t50.f0", "t51.f0 = " & NumIntentionTherapeutique & " And (t51.f2 = 2992)", "", "t50.f0, t50.f1", "", "", 0, False)

    End Function

    ''' <summary>
    ''' recherche de toutes les intentions Thérapeutiques en Voir aussi
    ''' </summary>
    Private Function rRechercheVoirAussi(ByRef CodeGI As String) As Recordset

        'RECHERCHE de tous les codes des "voir aussi" de l'intention thérapeutique t51.f0 = CodeGI
        Return SqlSelect(db_med, "t51 LEFT JOIN t50 ON t51.f1 = t50.f0", "(t51.f0=" & Val(CodeGI) & ") AND (t51.f2 = 2992)", "t50.f1", "t50.f0, t50.f1", "", "", 0, False)

    End Function

    ''' <summary>
    ''' Reads the t4e row keyed by NumMed without its last digit, the 5 that the LPP search appends
    ''' to f0: 1235 gives 123.
    ''' </summary>
    Function getInfosLppNum(NumMed As Integer, ByRef prix As Single, ByRef prixBase As Single, ByRef codeLPP As String) As String

        Dim rDonneesLPP As DAO.Recordset
        Dim multiplicateur As Integer


        'décompression de la recherche des données pour obtenir le code LPP
        rDonneesLPP = SqlSelect(db_med, "t4e", "t4e.f0 = " & NumMed \ 10, "", "", "", "", 0, False)

        ' With no row, "" is returned and prix, prixBase and codeLPP keep the caller's values.
        If Not rDonneesLPP.EOF Then

            ' The multiplier is fixed at 1 here, so the prices are the unit prices of t4e.
            multiplicateur = 1

            prix = CType(Format((RemplaceNull(rDonneesLPP.Fields("f9").Value, 0) * multiplicateur), "0.00 €"), Single)
            prixBase = CType(Format((RemplaceNull(rDonneesLPP.Fields("f5").Value, 0) * multiplicateur), "0.00 €"), Single)
            codeLPP = rDonneesLPP.Fields("f4").Value
            Return rDonneesLPP.Fields("f1").Value

        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Recherche et reinitialise la zone d'informations LPP
    ''' </summary>
    ''' <param name="CodeRegroupement">Code regroupement, obtenu pour le chargement primaire</param>
    ''' <param name="prix">Prix public</param>
    ''' <param name="prixBase">Base rmbt sécu</param>
    ''' <returns>Retour de la fonction: libelle du médicament LPPR</returns>
    Function getInfosLPP(ByRef CodeRegroupement As String, ByRef prix As Single, ByRef prixBase As Single, ByRef codeLPP As String) As String

        Dim rDonneesLPP As DAO.Recordset
        Dim multiplicateur As Integer


        'décompression de la recherche des données n'est pas necessaire
        rDonneesLPP = SqlSelect(db_med, "t4k inner join t4e on (t4k.f1 = t4e.f0)", "t4k.f0 = '" & Replace(CodeRegroupement, "'", "''") & "'", "", "", "", "", 0, False)


        ' Only the first joined row is read, even when the grouping holds several products.
        If Not rDonneesLPP.EOF Then

            ' Quantity from t4k.f2. A null gives 0, which makes both prices 0. For example, f9 =
            ' 3.5 with t4k.f2 = 10 gives 35.00.
            multiplicateur = RemplaceNull(rDonneesLPP.Fields("t4k.f2").Value, 0)

            prix = CType(Format((RemplaceNull(rDonneesLPP.Fields("f9").Value, 0) * multiplicateur), "0.00 €"), Single)
            prixBase = CType(Format((RemplaceNull(rDonneesLPP.Fields("f5").Value, 0) * multiplicateur), "0.00 €"), Single)
            codeLPP = rDonneesLPP.Fields("f4").Value
            Return rDonneesLPP.Fields("t4e.f1").Value

        Else
            Return ""
        End If

    End Function

    Private Function getLibellePrixLPP(ByRef CodeRegroupement As String, ByRef prix As Single, ByRef prixBase As Single) As String

        Dim libelle As String = ""

        Dim multiplicateur As Integer
        Dim CptPos As Short
        Dim rDonneesLPP As DAO.Recordset
        Dim rPrécautionEmploi As Recordset

        ' Recherche du libelle et le prix des produits d'un regroupement LPP

        rDonneesLPP = SqlSelect(db_med, "t4k inner join t4e on (t4k.f1 = t4e.f0)", "t4k.f0 = '" & Replace(CodeRegroupement, "'", "''") & "'", "", "", "", "", 0, False)

        For i As Integer = 0 To rDonneesLPP.RecordCount - 1

            ' Each block already ends with vbCrLf, so this extra one leaves a blank line between
            ' products.
            If libelle <> "" Then libelle &= vbCrLf

            multiplicateur = RemplaceNull(rDonneesLPP.Fields("t4k.f2").Value, 0)

            'Libellé
            libelle &= ChaineCadreGauche("Libelle LPPR", 25, ".", 3, 1) + rDonneesLPP.Fields("t4e.f1").Value + vbCrLf

            'recherche des prix  'prix public
            libelle &= (ChaineCadreGauche("Prix Public LPPR", 25, ".", 3, 1) + Format((RemplaceNull(rDonneesLPP.Fields("f9").Value, 0) * multiplicateur), "0.00 €") & vbCrLf)

            'prix base sécu
            libelle &= (ChaineCadreGauche("Base Rmbt LPPR", 25, ".", 3, 1) + Format((RemplaceNull(rDonneesLPP.Fields("f5").Value, 0) * multiplicateur), "0.00 €") & vbCrLf)

            ' Only the first product sets the output prices. prix is kept when the caller passed a
            ' non-zero value, but prixBase is always overwritten. With no rows, both stay
            ' untouched and "" is returned.
            If i = 0 Then
                If prix = 0 Then
                    prix = (RemplaceNull(rDonneesLPP.Fields("f9").Value, 0) * multiplicateur)
                End If
                prixBase = (RemplaceNull(rDonneesLPP.Fields("f5").Value, 0) * multiplicateur)
            End If

            ' The precaution query only runs for products whose fe flag is set.
            If CType(rDonneesLPP.Fields("fe").Value, Boolean) Then
                'Le produit LPP a une Prescription en Interactions
                rPrécautionEmploi = SqlSelect(db_med, "((t5j inner join t50 on (t5j.f1 = t50.f0)) left join t1c on t5j.f2 = t1c.f0 )", "t5j.f0 = " & rDonneesLPP.Fields("t4e.f0").Value & "", "", "", "", "", 0, False)
                For CptPos = 0 To rPrécautionEmploi.RecordCount - 1
                    ' The t1c.f1 labels are stored compressed and have to go through
                    ' DeCompresseChaine before display.
                    libelle &= ChaineCadreGauche(DeCompresseChaine(rPrécautionEmploi.Fields("t1c.f1").Value), 25, ".", 3, 1) & ": " + rPrécautionEmploi.Fields("t50.f1").Value + vbCrLf
                    rPrécautionEmploi.MoveNext()
                Next
                rPrécautionEmploi.Close()
            End If


            rDonneesLPP.MoveNext()

        Next
        rDonneesLPP.Close()

        Return libelle

    End Function

    ''' <summary>
    ''' renvoi les code de substances identiques précisés
    ''' </summary>
    ''' <returns>TRUE si elles sont identiques</returns>
    Function CompareSubstance(ByRef CodeSubstance1 As String, ByRef CodeSubstance2 As String) As Boolean Implements Vidal_interface.CompareSubstance

        Dim rDonnees As Recordset
        Dim Retour As Boolean = True

        ' Both substance codes are expected to be exactly 5 characters. Any other length reaches
        ' StopDev.
        If Len(CodeSubstance1) <> 5 Then StopDev("")
        If Len(CodeSubstance2) <> 5 Then StopDev("")

        ' Identical codes return True without querying t59.
        If CodeSubstance1 <> CodeSubstance2 Then
            'ateliers sur Codes substance "cités"
            rDonnees = SqlSelect(db_med, "t59", "( f0 = '" & Replace(CodeSubstance1, "'", "''") & "' AND f1 = '" & Replace(CodeSubstance2, "'", "''") & "' ) OR ( f0 = '" & Replace(CodeSubstance2, "'", "''") & "' AND f1 = '" & Replace(CodeSubstance1, "'", "''") & "' )", "", "", "", "", 0, False)
            ' The pair is searched in both orders, so a pair stored in both directions gives
            ' 2 rows; any row makes the substances identical.
            Retour = (rDonnees.RecordCount > 0)

        End If
        'renvoi du resultat diffèrent
        Return Retour

    End Function

    ''' <summary>
    ''' renvoi les code de substances identique(" ou explicite")
    ''' </summary>
    ''' <returns>TRUE si elles sont identiques</returns>
    Function CompareClasseAllergie(ByRef NumClasse1 As Integer, ByRef NumClasse2 As Integer) As Boolean Implements Vidal_interface.CompareClasseAllergie

        Dim rDonnees As Recordset
        Dim Retour As Boolean

        ' The same class is equivalent to itself. Otherwise any t57 row, in either order, is
        ' enough.
        Retour = (NumClasse1 = NumClasse2)

        If Not Retour Then
            'ateliers sur Codes substance "cités"
            rDonnees = SqlSelect(db_med, "t57", "( f0 = " & NumClasse1 & " and f1 = " & NumClasse2 & " ) or ( f0 = " & NumClasse2 & " and f1 = " & NumClasse1 & " )", "", "", "", "", 0, False)
            Retour = (rDonnees.RecordCount > 0)

        End If
        'renvoi du resultat diffèrent
        Return Retour

    End Function

    ''' <summary>
    ''' Collects every substance code linked to CodeSubstance through t28, in both directions and
    ''' transitively. Returns them quoted and comma-separated, starting with the input code, e.g.
    ''' "'A', 'B', 'C'".
    ''' </summary>
    Private Function rRechercheTousLesCodeSubstance(ByRef CodeSubstance As String) As String

        Dim rRecordset As DAO.Recordset
        Dim iDebut As Short
        Dim iEnreg As Short
        Dim ii As Short
        Dim iii As Short
        Dim iFin As Short
        Dim SLib As String

        Dim Donnees(0) As String
        Donnees(0) = CodeSubstance
        SLib = "'" + Donnees(0) + "'"

        ' Breadth-first by generation: each pass reads only the codes added by the previous pass
        ' (iDebut..iFin). Starting iFin at -1 makes the first pass read just index 0. When a pass
        ' adds nothing, iDebut passes iFin and the loop ends.
        iFin = -1
        Do
            iDebut = iFin + 1
            iFin = UBound(Donnees)
            If iDebut > iFin Then Exit Do

            'RECHERCHE dans t28 des info supplémentaires aux nouvelles Donnees
            For ii = iDebut To iFin
                ' Codes paired with this one in t28, where it sits in f1. For example, a row (B,
                ' A) reached from A adds B.
                rRecordset = SqlSelect(db_med, "t28", "f1 = '" & Replace(Donnees(ii), "'", "''") & "'", "", "f0", "", "", 0, False)
                For iEnreg = 0 To rRecordset.RecordCount - 1
                    'Je teste la présence d'une nouvelle substance dans Donnees
                    For iii = 0 To UBound(Donnees)
                        If rRecordset.Fields("f0").Value = Donnees(iii) Then Exit For
                    Next iii

                    ' iii only exceeds UBound when the For ran to the end without Exit For,
                    ' meaning the code is new. This duplicate check is what stops the loop on
                    ' cycles such as A→B→A.
                    If iii > UBound(Donnees) Then
                        'ce code n'est pas encore dans la liste des donnees
                        'je récupère donc la donnée à partir du recordset
                        ReDim Preserve Donnees(UBound(Donnees) + 1)
                        Donnees(UBound(Donnees)) = rRecordset.Fields("f0").Value

                        SLib &= ", '" + rRecordset.Fields("f0").Value + "'"

                    End If
                    rRecordset.MoveNext()
                Next iEnreg
                rRecordset.Close()
            Next ii

            'RECHERCHE dans t28 des info supplémentaires aux nouvelles Donnees en sens inverse
            For ii = iDebut To iFin
                ' Reverse direction, where this code sits in f0. For example, a row (A, C) reached
                ' from A adds C. C is then searched itself in the next pass.
                rRecordset = SqlSelect(db_med, "t28", "f0 = '" & Replace(Donnees(ii), "'", "''") & "'", "", "f1", "", "", 0, False)
                For iEnreg = 0 To rRecordset.RecordCount - 1
                    'Je teste la présence d'une nouvelle substance dans Donnees
                    For iii = 0 To UBound(Donnees)
                        If rRecordset.Fields("f1").Value = Donnees(iii) Then Exit For
                    Next iii

                    If iii > UBound(Donnees) Then
                        'ce code n'est pas encore dans la liste des donnees
                        'je récupère donc la donnée à partir du recordset
                        ReDim Preserve Donnees(UBound(Donnees) + 1)
                        Donnees(UBound(Donnees)) = rRecordset.Fields("f1").Value

                        SLib &= ", '" + rRecordset.Fields("f1").Value + "'"

                    End If
                    rRecordset.MoveNext()
                Next iEnreg
                rRecordset.Close()

            Next ii

        Loop

        Return SLib

    End Function

End Class
