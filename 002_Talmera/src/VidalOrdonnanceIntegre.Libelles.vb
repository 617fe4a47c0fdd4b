' Looks up display labels and codes in the medication databases through DAO recordsets and the SQL
' helper, and fills list controls with matching products, substances, routes and class entries.
' Most methods open one recordset or call one helper, read a single field and close what they
' opened. molecule_produit instead walks several indexed tables in nested loops to build a
' multi-line composition text. The class combos filled by InitCClasse form a cascade: each level
' reads the selection of the previous combo in the same array, so levels must be loaded in order,
' after a parent entry is picked. With Option Compare Text, string = and <> comparisons here
' ignore case, including the section-name tests.
Option Compare Text
Imports commBDPI
Imports commLib.RegJavaIO
Imports CommunicationLibrary.Communication
Imports System.Net.Dns
Imports System.Text.Encoding
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.BaseUtil

Partial Class VidalOrdonnanceIntegre
	Implements Vidal_interface

    ''' <summary>
    ''' Builds the composition text for unit n. For each content row of n in med_composition_uv, it
    ''' reads the sections of that content in med_section, then each substance row of that section
    ''' in med_composition_produit, formatting name, quantity and unit. Lines from active-ingredient
    ''' sections go before a dashed separator and the others after it. Returns "" when no substance
    ''' line is produced.
    ''' </summary>
    Public Function molecule_produit(ByRef n As Integer) As String _
    Implements Vidal_interface.molecule_produit
        ' renvoie le libellé (des substances) de la molécule produit ayant le num n (Exemple pour Doliprane
        ' on renvoie "paracétamol")

        Dim r1, r2, r3, rcnc, rz, rcmp As DAO.Recordset
        r1 = Nothing
        r2 = Nothing
        r3 = Nothing
        rcnc = Nothing
        rz = Nothing
        rcmp = Nothing
        Dim s As String
        Dim num As Integer
        Dim s1 As String = ""
        Dim s_posologie As String = ""
        molecule_produit = ""

        OuvertureTable(db_med, r2, "med_composition_produit", DAO.RecordsetTypeEnum.dbOpenSnapshot, False, "")
        OuvertureTable(db_med, r1, "med_composition_uv", DAO.RecordsetTypeEnum.dbOpenSnapshot, False, "")
        OuvertureTable(db_med, r3, "med_unite", DAO.RecordsetTypeEnum.dbOpenSnapshot, False, "")
        OuvertureTable(db_med, rcnc, "med_libelle", DAO.RecordsetTypeEnum.dbOpenSnapshot, False, "")
        OuvertureTable(db_med, rz, "med_substance", DAO.RecordsetTypeEnum.dbOpenSnapshot, False, "")
        OuvertureTable(db_med_abs, Abstract, "med_abstrat", DAO.RecordsetTypeEnum.dbOpenSnapshot, False, "")
        OuvertureTable(db_med, rcmp, "med_section", DAO.RecordsetTypeEnum.dbOpenSnapshot, False, "")

        ' Each index must be set before SeekEnr is used on that recordset, and seek values are
        ' passed in the same order as the index fields (num, then num_section, then ordre). rcnc
        ' and rz get no index here and are positioned only through SelEnrTb.
        s = "num"
        IndexEnr(r3, s)
        s = "num-ordre"
        IndexEnr(r1, s)
        s = "num-num_section"
        IndexEnr(rcmp, s)
        s = "num-num_section-ordre"
        IndexEnr(r2, s)

        ' The seek lands on the first row with num = n; the Exit Do below stops as soon as index
        ' order reaches another num.
        SeekEnr(r1, "=", n, 0, Nothing, Nothing, Nothing)
        Do Until r1.NoMatch Or r1.EOF
            If r1.Fields("num").Value <> n Then Exit Do
            num = r1.Fields("num_contenu").Value
            SeekEnr(rcmp, "=", num, 0, Nothing, Nothing, Nothing)
            Do Until rcmp.NoMatch Or rcmp.EOF
                If rcmp.Fields("num").Value <> num Then Exit Do
                SelEnrTb(rcmp.Fields("num_nom_section").Value, rcnc, 0, "")
                ' A section named neither active-ingredient label and with num_section 0 ends the
                ' section loop for this content, so the sections after it in index order are not
                ' read.
                If rcnc.Fields("nom").Value <> "Principes actifs" And rcnc.Fields("nom").Value <> "Liste indicative de principes actifs" And rcmp.Fields("num_section").Value = 0 Then
                    Exit Do
                End If
                SeekEnr(r2, ">=", num, rcmp.Fields("num_section").Value, 0, Nothing, Nothing)

                Do Until r2.EOF Or r2.NoMatch
                    If r2.Fields("num").Value <> num Or r2.Fields("num_section").Value <> rcmp.Fields("num_section").Value Then Exit Do
                    SelEnrTb(r2.Fields("num_sub").Value, rz, 0, "")
                    SelEnrTb(r2.Fields("unite").Value, r3, 0, "")
                    ' A positive quantity gives the name in upper case followed by the formatted
                    ' quantity and unit, e.g. quantity 500 with unit "mg" gives "NAME   500 mg". A
                    ' zero or negative quantity gives the xcase form of the name alone.
                    If r2.Fields("quantite").Value > 0 Then
                        s = UCase(rz.Fields("nom").Value)
                    Else
                        s = xcase(rz.Fields("nom").Value)
                    End If

                    If r2.Fields("quantite").Value > 0 Then
                        s = s & "   " & VB6.Format(r2.Fields("quantite").Value) & " " + r3.Fields("nom").Value
                    End If
                    If rcnc.Fields("nom").Value = "Principes actifs" Or rcnc.Fields("nom").Value = "Liste indicative de principes actifs" Then
                        s_posologie = s_posologie & s & vbCrLf
                    Else
                        s1 = s1 & s & vbCrLf
                    End If
                    r2.MoveNext()
                Loop
                rcmp.MoveNext()
            Loop
            r1.MoveNext()
        Loop
        ' The separator is added only when at least one list has lines, and s_posologie always
        ' comes first even when it is empty.
        If s_posologie <> "" Or s1 <> "" Then
            molecule_produit = s_posologie & " -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -" & vbCrLf _
                                        & s1
        End If
        r1.Close() : r1 = Nothing
        r2.Close() : r2 = Nothing
        r3.Close() : r3 = Nothing
        rcnc.Close() : rcnc = Nothing
        rz.Close() : rz = Nothing
        rcmp.Close() : rcmp = Nothing
    End Function
    ''' <summary>
    ''' Returns exactly 8 entries, one for each f0 value 0 to 7 in t14, so the list index equals the
    ''' code. An entry holds f1 only when exactly one row matches; no row or several rows give "".
    ''' </summary>
    Public Function getListeLibelleClasseSemp() As List(Of String) Implements Vidal_interface.getListeLibelleClasseSemp
        Dim liste As New List(Of String)

        For i As Short = 0 To 7
            Dim r = SQL.SqlSelect(db_med, "t14", "f0 = '" & i &
                "'", "", "", "", "", 0, False)
            If r.RecordCount = 1 Then
                liste.Add(r.Fields("f1").Value)
            Else
                liste.Add("")
            End If
            r.Close()
            r = Nothing
        Next i
        Return liste
    End Function
    ''' <summary>
    ''' Fills combo tcclasse(iClasse). Level 0 lists, for each letter A to Z, the t42 rows whose f0
    ''' is that single letter. Higher levels take the num stored as item data on the entry selected
    ''' in the previous combo, read its f0 code, and list the t42 rows whose code starts with it and
    ''' has the length of that level. Entries show "code - f2" and carry num as item data.
    ''' </summary>
    Public Sub InitCClasse(ByRef tcclasse() As Object, ByRef iClasse As Short) _
    Implements Vidal_interface.InitCClasse

        Dim kl As Short

        Dim r As DAO.Recordset
        Dim s_clas As String
        Dim num_classe As Integer
        Dim c_classe As Object
        Dim cod_clas As Short
        Dim du_code As Short

        c_classe = tcclasse(iClasse)
        c_classe.Items.Clear()
        c_classe.text = ""
        'Charge un combo de classe
        s_clas = ""
        If iClasse > 0 Then
            ' The combo has already been cleared, so with no parent selection it stays empty.
            If tcclasse(iClasse - 1).SelectedIndex = -1 Then Exit Sub
            num_classe = VB6.GetItemData(tcclasse(iClasse - 1), CInt(tcclasse(iClasse - 1).SelectedIndex))
            s_clas = SQL.SelChampAvecNum(db_med, "t42", "f0", num_classe, False, False)
        End If

        Select Case iClasse
            Case 0
                For cod_clas = Asc("A") To Asc("Z")
                    r = SQL.SqlSelect(db_med, "t42", "f0 = '" & Chr(cod_clas) &
                        "'", "", "num,f2", "", "", 0, False)
                    For kl = 0 To r.RecordCount - 1
                        c_classe.Items.Add(New VB6.ListBoxItem(Chr(cod_clas) & " - " + r.Fields("f2").Value, r.Fields("num").Value))
                        r.MoveNext()
                    Next kl
                    r.Close()
                    r = Nothing
                Next cod_clas
            Case Else
                ' "*" is the DAO wildcard for LIKE, and quotes in the parent code are doubled;
                ' rows come sorted by f0.
                r = SQL.SqlSelect(db_med, "t42", "f0 LIKE '" & Replace(s_clas, "'", "''") & "*'", "f0", "num,f0,f2", "", "", 0, False)
                ' Expected code length per level: 1 gives 3, 2 gives 4, 3 gives 5, 4 gives 7, any
                ' other level gives iClasse + 2.
                If iClasse = 4 Then
                    du_code = iClasse + 3
                Else
                    du_code = iClasse + 2
                End If

                Do Until r.EOF
                    s_clas = r.Fields("f0").Value
                    ' The prefix match also returns longer codes of deeper levels; the length test
                    ' keeps only codes of this level.
                    If Len(s_clas) = du_code Then
                        c_classe.Items.Add(New VB6.ListBoxItem(s_clas & " - " + r.Fields("f2").Value, r.Fields("num").Value))
                    End If
                    r.MoveNext()
                Loop
                r.Close()
                r = Nothing
        End Select
        c_classe = Nothing
    End Sub

    ' Retourne le numéro de la classe ATC dont le code est passé en paramètre
    Public Function getIdForAtcClass(ByVal atcName As String) As Integer Implements Vidal_interface.getIdForAtcClass
        ' Returns num of the first row whose f0 equals the given code exactly, or -1 when no row
        ' matches.
        Dim rs As DAO.Recordset

        rs = SQL.SqlSelect(db_med, "t42", "f0 = '" &
                           Replace(atcName, "'", "''") & "'", "", "num,f2", "", "", 0, False)
        If rs.RecordCount > 0 Then
            getIdForAtcClass = rs.Fields("num").Value
        Else
            getIdForAtcClass = -1
        End If
        rs.Close()
        rs = Nothing
    End Function
    ''' <summary>
    ''' Adds the products found by rRechercheProduitParLibelle, showing f2 and storing num as item
    ''' data. For a search text of 3 characters or fewer the loop stops after 31 items, because j is
    ''' tested after being incremented and exceeds 30 only at the 31st.
    ''' </summary>
    Public Sub ajoutListeProduitsPourLibelle(ByRef eventSender As Object, ByVal s As String) _
    Implements Vidal_interface.ajoutListeProduitsPourLibelle

        ' Ajoute dans la liste les produits correspondant au libellé passé en paramètre

        Dim r1 As DAO.Recordset
        Dim i As Integer
        Dim flgSemp As Boolean
        flgSemp = False
        Dim j As Short

        r1 = rRechercheProduitParLibelle(s, 0, flgSemp)
        j = 0
        Do Until r1.EOF
            i = eventSender.Items.Add(New VB6.ListBoxItem(CStr(r1.Fields("f2").Value), CInt(r1.Fields("num").Value)))
            VB6.SetItemData(eventSender, i, CInt(r1.Fields("num").Value))
            r1.MoveNext()
            j = j + 1
            If Len(s) <= 3 And j > 30 Then Exit Do
        Loop

        r1.Close()
        r1 = Nothing
    End Sub
    ''' <summary>
    ''' Adds every substance returned by rRechercheSubstanceParLibelle, showing f2 and storing num;
    ''' unlike products, there is no cap for short search texts.
    ''' </summary>
    Public Sub ajoutListeSubstancePourLibelle(ByRef eventSender As Object, ByVal s As String) _
    Implements Vidal_interface.ajoutListeSubstancePourLibelle
        ' Ajoute dans la liste les substances correspondant au libellé passé en paramètre

        Dim r1 As DAO.Recordset
        Dim i As Integer
        Dim kl As Short

        r1 = rRechercheSubstanceParLibelle(s)

        For kl = 0 To r1.RecordCount - 1
            i = eventSender.Items.Add(New VB6.ListBoxItem(CStr(r1.Fields("f2").Value), CInt(r1.Fields("num").Value)))
            VB6.SetItemData(eventSender, i, CInt(r1.Fields("num").Value))
            r1.MoveNext()
        Next kl

        r1.Close()
        r1 = Nothing
    End Sub
    ''' <summary>
    ''' Route rows use f1 as the shown text and f0 as the code stored as item data.
    ''' </summary>
    Public Sub ajoutListeVoiePourLibelle(ByRef eventSender As Object, ByVal s As String) _
    Implements Vidal_interface.ajoutListeVoiePourLibelle
        ' Ajoute dans la liste les voies correspondant au libellé passé en paramètre
        Dim r1 As DAO.Recordset
        Dim i As Integer
        Dim kl As Short

        r1 = rRechercheVoie(s)
        For kl = 0 To r1.RecordCount - 1
            i = eventSender.Items.Add(New VB6.ListBoxItem(CStr(r1.Fields("f1").Value), CInt(r1.Fields("f0").Value)))
            VB6.SetItemData(eventSender, i, CInt(r1.Fields("f0").Value))
            r1.MoveNext()
        Next kl

        r1.Close()
        r1 = Nothing
    End Sub
    ''' <summary>
    ''' Tries rRechercheUVParCIP first and returns its fS field. An empty result is closed and
    ''' treated like no result, and the lookup then falls back to rRechercheT0GHIParCIP, returning
    ''' fG. Returns "" when cip is Nothing or neither lookup yields a row.
    ''' </summary>
    Public Function getLibelleMedicamentDeCIP(ByVal cip As String) _
    As String Implements Vidal_interface.getLibelleMedicamentDeCIP
        ' Renvoi le libellé du médicament dont le CIP est passé en paramètre

        Dim r As DAO.Recordset
        Dim CodeActe As Integer
        Dim ok As Boolean

        If cip Is Nothing Then Return ("")

        r = rRechercheUVParCIP(cip, CodeActe)
        ok = False
        ' In this single-line If, both Close and the assignment run only when r.EOF is true.
        If Not (r Is Nothing) Then If r.EOF Then r.Close() : r = Nothing
        If Not (r Is Nothing) Then
            ' cas des UV classiques
            Dim fS As String = ""
            If Not r.EOF Then
                fS = r.Fields("fS").Value
            End If
            r.Close()
            r = Nothing
            Return (fS)
        Else
            ' cas des UV classiques sans prix
            r = rRechercheT0GHIParCIP(cip, CodeActe)
            If Not (r Is Nothing) Then
                ' cas des produits
                Dim fG As String = ""
                ' The fallback recordset may be empty, in which case fG stays "".
                If Not r.EOF Then
                    fG = r.Fields("fG").Value
                End If
                r.Close()
                r = Nothing
                Return (fG)
            Else
                Return ("")
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns fLibelleDci from the first row found by rRechercheT4bParCodeSpecialite, or "" when
    ''' the code is Nothing, the lookup returns Nothing or the result is empty.
    ''' </summary>
    Public Function getLibelleMedicamentDeCodeSpecialite(ByVal codeSpecialite As String) _
    As String Implements Vidal_interface.getLibelleMedicamentDeCodeSpecialite
        ' Renvoi le libellé du médicament dont le code de spécialité est passé en paramètre

        Dim r As DAO.Recordset
        Dim codeActe As Integer

        If codeSpecialite Is Nothing Then Return ("")

        r = rRechercheT4bParCodeSpecialite(codeSpecialite, codeActe)
        If Not (r Is Nothing) Then
            ' The colon-separated statements all belong to the If, so the Return runs only on an
            ' empty result.
            If r.EOF Then r.Close() : r = Nothing : Return ("")
        Else
            Return ("")
        End If

        ' cas des Spécialités
        Dim fLibelleDci As String = r.Fields("fLibelleDci").Value
        r.Close()
        r = Nothing
        Return (fLibelleDci)
    End Function
    ''' <summary>
    ''' Each of the following one-line lookups passes the key and the flag straight to
    ''' SelChampAvecF0 or SelChampAvecNum and returns the named field of the named table.
    ''' </summary>
    Public Function getLibelleClasse(ByVal numClasse As Integer, ByVal flgPasEnr As Boolean) As String Implements Vidal_interface.getLibelleClasse
        Return SQL.SelChampAvecF0(db_med, "t56", "f1", numClasse, flgPasEnr, False)
    End Function
    Public Function getLibelleSubstance(ByVal CodeSubstance As String, ByVal flgPasEnr As Boolean) As String _
    Implements Vidal_interface.getLibelleSubstance
        Return SQL.SelChampAvecF0(db_med, "t27", "f2", CodeSubstance, flgPasEnr, False)
    End Function
    Public Function getLibelleAllergieSubstance(ByVal CodeSubstance As String) As String _
    Implements Vidal_interface.getLibelleAllergieSubstance
        ' The substance code string is passed as the num key of t54.
        Return SQL.SelChampAvecNum(db_med, "t54", "f2", CodeSubstance, True, False)
    End Function
    Public Function getLibelleClasseMedicament(ByVal CodeClasse As String) As String _
    Implements Vidal_interface.getLibelleClasseMedicament
        Return SQL.SelChampAvecF0(db_med, "t4b", "f2", CodeClasse, True, False)
    End Function
    Public Function getLibelleClasseMedicamentDeNum(ByVal numClasse As String) As String _
 Implements Vidal_interface.getLibelleClasseMedicamentDeNum
        Return SQL.SelChampAvecNum(db_med, "t4b", "f2", numClasse, True, False)
    End Function
    ' Renvoi le libellé de la classe UV dont le numéro est passé en paramètre
    Public Function getLibelleClasseUVAllergie(ByVal NumClasse As Integer) As String _
    Implements Vidal_interface.getLibelleClasseUVAllergie
        Return SQL.SelChampAvecNum(db_med, "t00", "fg", NumClasse, True, False)
    End Function
    ' Renvoi le libellé de la voie dont le code id est passé en paramètre
    Public Function getLibelleVoie(ByVal NumClasse As Integer) As String _
    Implements Vidal_interface.getLibelleVoie
        Return SQL.SelChampAvecF0(db_med, "t15", "f1", NumClasse, True, False)
    End Function
    ' Renvoi le libellé de l'unité correspondant au code
    Public Function getLibelleUnite(ByVal NumUniteQuantite As Integer) As String _
    Implements Vidal_interface.getLibelleUnite
        ' Returns the nom of the PosoUnite row selected by number, or "" when no row is found.
        Dim s As String = ""
        Dim r As DAO.Recordset
        r = SQL.SelEnrNum(db_med, "PosoUnite", NumUniteQuantite)
        If r.RecordCount > 0 Then s = r.Fields("nom").Value
        r.Close()
        r = Nothing
        Return (s)
    End Function
    Public Function getCodeCIS_CodeSpecialiteGlobale(ByVal codeSpecialiteGlobale As String) As Integer Implements Vidal_interface.getCodeCIS_CodeSpecialiteGlobale
        Dim codeCIS As Integer

        ' The value returned by the helper is converted to Integer on assignment, so f3 must hold
        ' a number.
        codeCIS = SQL.SelChampAvecF0(db_med, "t4b", "f3", codeSpecialiteGlobale, False, False)

        Return (codeCIS)
    End Function
    ''' <summary>
    ''' pasEnrAutorise is passed through unchanged as the helper's flag; the label lookups above
    ''' pass True in that position.
    ''' </summary>
    Public Function getCodeClasseUVAllergie(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) _
    As String Implements Vidal_interface.getCodeClasseUVAllergie
        Return SQL.SelChampAvecNum(db_med, "t00", "f1", numClasse, pasEnrAutorise, False)
    End Function
    Public Function getCodeSpecialiteUVAllergie(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) _
    As String Implements Vidal_interface.getCodeSpecialiteUVAllergie
        Return SQL.SelChampAvecNum(db_med, "t00", "f0", numClasse, pasEnrAutorise, False)
    End Function
    Public Function getCodeClasseMedicament(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) _
    As String Implements Vidal_interface.getCodeClasseMedicament
        Return SQL.SelChampAvecNum(db_med, "t4b", "f0", numClasse, pasEnrAutorise, False)
    End Function
    Public Function getCodeClasseSubstance(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) _
    As String Implements Vidal_interface.getCodeClasseSubstance
        Return SQL.SelChampAvecNum(db_med, "t54", "f0", numClasse, pasEnrAutorise, False)
    End Function
    ''' <summary>
    ''' Writes reqValue into field f_cache of the row whose num is n. The table comes from the last
    ''' decimal digit of n: 0 selects t00 and 4 selects t4b, e.g. n = 1234 updates t4b. Any other
    ''' digit updates nothing, even though the field value has already been prepared. A negative n
    ''' such as -14 gives -4 and also updates nothing.
    ''' </summary>
    Public Sub ajoutElementCache(ByVal n As Integer, ByVal reqValue As Boolean) _
    Implements Vidal_interface.ajoutElementCache
        ' The calls run in order: SqlInit, then SqlAjout with the value, then SqlUpdate.
        SQL.SqlInit()
        SQL.SqlAjout(f_cache, reqValue, False)
        Select Case n Mod 10
            Case 0
                SQL.SqlUpdate(db_med, "t00", "where num = " & n, 0, False)
            Case 4
                SQL.SqlUpdate(db_med, "t4b", "where num = " & n, 0, False)
        End Select
    End Sub

    ' Gestion des icones sur 3 colonnes
    Public Function getInfosSemp(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As Boolean Implements Vidal_interface.getInfosSemp

        Dim rs As DAO.Recordset
        rs = SQL.SelEnrNum(db_med, "t00", medicament.NumMed)

        If rs Is Nothing Then
            Return False
        End If

        If rs.EOF Then
            rs.Close()
            rs = Nothing
            Return False
        End If

        medicament.CodeSempUv = rs.Fields("fK").Value
        ' t14 is the same table that getListeLibelleClasseSemp reads for codes 0 to 7.
        medicament.LibelleClasseSempUv = SQL.SelChampAvecF0(db_med, "t14", "f1", medicament.CodeSempUv, True, False)

        rs.Close()
        rs = Nothing
        Return True

    End Function

End Class
