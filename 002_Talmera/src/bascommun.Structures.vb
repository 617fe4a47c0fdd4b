' Declares the value types shared across the module (prescription lines, print layout and printer
' settings, fee entries, search criteria, entry-form fields and a patient record with its clinical
' class lists), plus routines built around them. maj_med_bis_base resynchronises the medication
' tables of the medication and common databases through copy_table and copy_enr when their stored
' cip values differ. maj_cache_base rebuilds per-class cache entries in the local database when a
' version date no longer matches the local one, calling the two transfert_ helpers in a fixed
' order. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices

Partial Module bascommun

    Structure type_document
        Dim num As Integer
        Dim ald As Boolean
        Dim num_poso As Integer
        Dim nb_boite As Short
        Dim posologie As String
        Dim nom_poso As String
        Dim renouv As Short
        Dim tpat As String
        Dim tmed As String
        Dim tcontexte As String
        Dim tiammed As String
        Dim inter_med As Short 'test interaction med si < à la classe rising
        Dim inter_interdit As Short 'test interaction interdite si < à la classe rising
        Dim inter_terrain As Short 'test interaction terrain si < à la classe rising
        Dim inter_rmo As Short 'test classe rmo interdite si < à la classe rising
        Dim prix As Integer
        Dim prix_ss As Integer
        Dim nr As Boolean
        Dim NS As Boolean
    End Structure

    Structure type_edition_document
        Dim pt As Short
        Dim top As Single
        Dim hauteur As Single
    End Structure

    Structure type_nomenclature
        Dim texte As String
        Dim valeur As Single
        Dim valeur_ss As Single
    End Structure

    Structure type_montant
        Dim mode As Short
        Dim montant As Integer
        Dim paye As Boolean
        Dim num_cheque As String
        ''' <summary>
        ''' VBFixedArray(5) gives S the bounds 0 to 5, which is six strings, but a new type_montant
        ''' still holds Nothing in S until Initialize runs its ReDim.
        ''' </summary>
        <VBFixedArray(5)> Dim S() As String

        Public Sub Initialize()
            ReDim S(5)
        End Sub
    End Structure


    Structure def_imprimante
        Dim nom_section As String
        Dim num As Short 'bascommun.def_imprimante.num=bascommun.def_document.num_imprimante
        Dim police As String
        Dim Taille As Short
        Dim qualite As Short
        Dim hauteur_papier As Integer
        Dim largeur_papier As Integer
        Dim color As Short
        Dim paperbin As Short 'bacs
        Dim largeur As Integer
        Dim hauteur As Integer
        Dim marge_haut As Integer
        Dim marge_bas As Integer
        Dim marge_gauche As Integer
        Dim marge_droit As Integer
        Dim marge_non_imprimable_gauche As Integer
        Dim marge_non_imprimable_droit As Integer
        Dim marge_non_imprimable_haut As Integer
        Dim marge_non_imprimable_bas As Integer
        Dim scaleleft As Single
        Dim scaletop As Single
        Dim zoom As Single
        Dim orientation As Short
        Dim width_max As Single
    End Structure

    '********************************************************************************************************
    'Type utilisé pour la definition des criteres
    Structure type_base_critere
        Dim enabled As Boolean
        Dim date_min As Date
        Dim date_max As Date
        Dim age_min As Integer
        Dim age_max As Integer
    End Structure
    ''' <summary>
    ''' Has the same fields as type_base_critere but is a separate type, so a value of one cannot be
    ''' assigned to the other; it has to be copied field by field.
    ''' </summary>
    Structure type_consult_critere
        Dim enabled As Boolean
        Dim date_min As Date
        Dim date_max As Date
        Dim age_min As Integer
        Dim age_max As Integer
    End Structure

    '********************************************************************************************************
    'Type de données introduit pour la maquette de saisie (base_fichiers et utilisée dans bascons)
    Public Structure type_maquette
        Dim num As Integer
        Dim num_var_ext As Integer
        Dim libelle As String
        ''' <summary>
        ''' The two attributes fix couleur at one character, for VB file I/O and for interop
        ''' marshaling. The array itself stays Nothing until it is assigned, and no Initialize here
        ''' allocates it.
        ''' </summary>
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=1)> Dim couleur() As Char
        Dim texte As String
        Dim iindex As Short 'O=aucun index defini
        Dim type As Short '1=editzone , ...=1format num_var_ext=code, 0= menu
        Dim saisie As Short 'obligatoire ou pas
        Dim calcul As Short
        Dim traitement As Short 'pour boitou
        Dim flag As Short
        Dim modif As Boolean 'pour savoir si la donnée est modifiée
        Dim nbitem As Short 'pour les menus

        ''' <summary>
        ''' VBFixedArray(10) means indices 0 to 10, which is eleven slots. A new structure holds
        ''' Nothing here, so Initialize must run before Item is indexed.
        ''' </summary>
        <VBFixedArray(10)> Dim Item() As String 'pour les menus ,  10 items maxi

        Public Sub Initialize()
            ReDim Item(10)
        End Sub
    End Structure
    '********************************************************************************************************

    Structure TypePatient

        Dim NumPatient As Integer
        Dim nom As String
        Dim prenom As String
        Dim sexe As Short
        Dim DateNaissance As Date
        Dim age As String
        Dim SurfaceCorporelle As Double
        Dim taille As Short
        Dim DateTaille As Date
        Dim Poids As Single
        Dim SPoids As String
        Dim DatePoids As Date
        Dim Amenorrhee As Single
        Dim DateAmenorrhee As Date
        Dim Allaitement As Single
        Dim DateAllaitement As Date
        Dim ClairanceCreatinine As Integer
        Dim DateClairanceCreatinine As Date

        '   TERRAIN PATIENT
        Dim NbClassePhysio As Integer
        ''' <summary>
        ''' Each TypeClasse list is paired with the Nb counter declared just before it. The array
        ''' length and the counter are held separately, and nothing in this structure keeps them in
        ''' agreement.
        ''' </summary>
        Dim ClassePhysio() As TypeClasse
        Dim NbClassePatho As Integer
        Dim ClassePatho() As TypeClasse
        Dim NbUvAllergieEcran As Integer
        Dim UvAllergieEcran() As TypeClasse
        Dim NbMedicamentAllergieEcran As Integer
        Dim MedicamentAllergieEcran() As TypeClasse
        Dim NbSubstanceAllergieEcran As Integer
        Dim SubstanceAllergieEcran() As TypeClasse
        Dim NbClasseAllergieEcran As Integer
        Dim ClasseAllergieEcran() As TypeClasse
        Dim NbClasseAllergiePatient As Integer
        Dim ClasseAllergiePatient() As TypeClasse
        Dim NbClasseAllergieSubstance As Integer
        Dim ClasseAllergieSubstance() As TypeClasse
        Dim NbSubstanceAllergiePatient As Integer
        Dim SubstanceAllergiePatient() As TypeClasse
        Dim NbMedicamentInterdit As Integer
        Dim MedicamentInterdit() As TypeClasse
        Dim NbSubstanceInterdit As Integer
        Dim SubstanceInterdit() As TypeClasse
        Dim NbVoieInterdit As Integer
        Dim VoieInterdit() As TypeClasse
        Dim NbMedicamentAlimentaire As Integer
        Dim MedicamentAlimentaire() As TypeClasse

        'CLASSE OBSELETE
        Dim NbClasseObselete As Integer
        Dim ClasseObselete() As TypeClasse
        Dim SClasseObselete As String

        'RISING
        Dim NbRmo As Integer
        Dim ClasseRmo() As TypeClasse
        Dim TempsOuvertureDossier As Decimal

        Dim CriterePatient As String

        ''' <summary>
        ''' Gives every TypeClasse array a single element at index 0 and leaves the Nb counters and
        ''' all scalar fields unchanged. Because TypePatient is a structure, assigning it to another
        ''' variable copies only the array references, so both copies then share the same arrays.
        ''' </summary>
        Public Sub Initialize()
            ReDim ClassePhysio(0)
            ReDim ClassePatho(0)
            ReDim UvAllergieEcran(0)
            ReDim MedicamentAllergieEcran(0)
            ReDim SubstanceAllergieEcran(0)
            ReDim ClasseAllergieEcran(0)
            ReDim ClasseAllergiePatient(0)
            ReDim ClasseAllergieSubstance(0)
            ReDim SubstanceAllergiePatient(0)
            ReDim MedicamentInterdit(0)
            ReDim SubstanceInterdit(0)
            ReDim VoieInterdit(0)
            ReDim MedicamentAlimentaire(0)
            ReDim ClasseObselete(0)
            ReDim ClasseRmo(0)
        End Sub
    End Structure

    '  CLASSE GENERIQUE
    Structure TypeClasse
        Dim NumClasse As Integer
        Dim LibelleClasse As String
        Dim NiveauClasse As Integer
        Dim DefinitionClasse As String
        Dim CodeClasse As String
        Dim QuantiteClasse As Single
        Dim LibelleUnite As String
    End Structure

    '*********************************************************************************************************


    'variable de fonctionnement du programme

    Public Function maj_med_bis_base(Optional ByRef f As Object = Nothing) As Object
        ' Any DAO error jumps to err_rtn, where err_dao reports it and Resume re-runs the
        ' statement that failed.
        On Error GoTo err_rtn
        '-----------------------
        Dim rs As DAO.Recordset
        Dim db As DAO.Database
        Dim mf As Short
        Dim sep_med_com As Integer
        Dim sep_med As Short
        Dim sep_com As Short
        '----------------
        If IsNothing(f) Then
            mf = 0
        Else
            mf = f
        End If
        '----------------
        db = BaseUtil.zzzWork.OpenDatabase(nom_base_med)
        rs = db.OpenRecordset("med_base", DAO.RecordsetTypeEnum.dbOpenTable)
        '----------------
        selenr(0, rs)
        ' Reads cip from whatever record selenr(0, rs) makes current. Val turns a non-numeric
        ' value into 0.
        sep_med = Val(rs.Fields("cip").Value)
        '----------------
        db = BaseUtil.zzzWork.OpenDatabase(nom_base_com)
        rs = db.OpenRecordset("med_bis_base", DAO.RecordsetTypeEnum.dbOpenTable)
        selenr(0, rs)
        sep_com = Val(rs.Fields("cip").Value)
        '-----------------
        If sep_com > 10000 Or sep_com = 1 Then
            sep_com = 2
            edit_enr(rs)
            rs.Fields("cip").Value = VB6.Format(sep_com)
            update_enr(rs)
        End If
        '-----------------
        If (sep_med <> sep_com) Or (mf <> 0) Then
            db = BaseUtil.zzzWork.OpenDatabase(nom_base_med)
            rs = db.OpenRecordset("med_base", DAO.RecordsetTypeEnum.dbOpenTable)
            sep_med_com = rs.Properties("sep_demo").Value
            copy_table(nom_base_com, "med_bis_base", nom_base_med, "med_base", 1, 2)
            copy_table(nom_base_med, "med_base", nom_base_com, "med_bis_base", 1, sep_med_com + 1)
            copy_enr(0, nom_base_com, "med_bis_base", nom_base_med, "med_base", False)
            copy_enr(1, nom_base_com, "med_bis_base", nom_base_med, "med_base", False)
            copy_enr(sep_med_com, nom_base_com, "med_bis_base", nom_base_med, "med_base", False)
        End If
        Exit Function
        '---------------
err_rtn:
        err_dao(Err.Number, Err.Description)
        Resume
    End Function
    ''' <summary>
    ''' Returns an empty string on the normal path. The three version dates are read once on entry,
    ''' so both blocks compare against the local date as it stood then, even after it is rewritten.
    ''' </summary>
    Public Function maj_cache_base(Optional ByRef f As Object = Nothing) As Object
        maj_cache_base = ""
        On Error GoTo err_rtn
        '----------------
        Dim rs_med As DAO.Recordset
        Dim rs_com As DAO.Recordset
        Dim rs_loc As DAO.Recordset
        Dim dm_med As DAO.Database
        Dim dm_com As DAO.Database
        Dim dm_loc As DAO.Database
        Dim d_med As String
        Dim d_com As String
        Dim d_loc As String
        Dim mf As Short
        Dim i As Integer
        '----------------
        If IsNothing(f) Then
            mf = 0
        Else
            mf = f
        End If
        d_med = lec_date_version(nom_base_med)
        d_com = lec_date_version(nom_base_com)
        d_loc = lec_date_version(nom_base_loc)
        '----------------
        If s_cache = "" Then
            Call sp_arret(Nothing, Nothing)
        Else
            dm_loc = BaseUtil.zzzWork.OpenDatabase(nom_base_loc)
            rs_loc = dm_loc.OpenRecordset("cache_base", DAO.RecordsetTypeEnum.dbOpenTable)
            '-----------------
            If d_med <> d_loc Or mf <> 0 Then
                ecr_journal("Mise a jour des caches bases de la base medicaments")
                dm_med = BaseUtil.zzzWork.OpenDatabase(nom_base_med)
                rs_med = dm_med.OpenRecordset("med_base", DAO.RecordsetTypeEnum.dbOpenTable)
                i = 12
                transfert_cache_vers_source(rs_med, rs_loc, i)
                transfert_source_vers_cache(rs_med, rs_loc, i)
                rs_med = dm_med.OpenRecordset("version", DAO.RecordsetTypeEnum.dbOpenTable)
                index_enr(rs_med, "num")
                rs_med.MoveLast()
                edit_enr(rs_med)
                rs_med.Fields("date").Value = CDate(d_com)
                update_enr(rs_med, False)
            End If
            ' Classes 13, 16 and 14 map to bio_base, image_base and para_base of the common
            ' database. Each is refreshed with the same two passes in the same order before the
            ' local version row is stamped with d_com.
            If d_com <> d_loc Or mf <> 0 Then
                ecr_journal("Mise a jour des caches bases de la base locale")
                '-------- bio_base --------
                dm_com = BaseUtil.zzzWork.OpenDatabase(nom_base_com)
                rs_com = dm_com.OpenRecordset("bio_base", DAO.RecordsetTypeEnum.dbOpenTable)
                i = 13
                transfert_cache_vers_source(rs_com, rs_loc, i)
                transfert_source_vers_cache(rs_com, rs_loc, i)
                '--------image_base ------------
                dm_com = BaseUtil.zzzWork.OpenDatabase(nom_base_com)
                rs_com = dm_com.OpenRecordset("image_base", DAO.RecordsetTypeEnum.dbOpenTable)
                i = 16
                transfert_cache_vers_source(rs_com, rs_loc, i)
                transfert_source_vers_cache(rs_com, rs_loc, i)
                '------- para_base ----------
                dm_com = BaseUtil.zzzWork.OpenDatabase(nom_base_com)
                rs_com = dm_com.OpenRecordset("para_base", DAO.RecordsetTypeEnum.dbOpenTable)
                i = 14
                transfert_cache_vers_source(rs_com, rs_loc, i)
                transfert_source_vers_cache(rs_com, rs_loc, i)
                rs_loc = dm_loc.OpenRecordset("version", DAO.RecordsetTypeEnum.dbOpenTable)
                index_enr(rs_loc, "num")
                rs_loc.MoveLast()
                edit_enr(rs_loc)
                rs_loc.Fields("date").Value = CDate(d_com)
                update_enr(rs_loc, False)
            End If
        End If
        Exit Function
        '-----------------
err_rtn:
        ' As in maj_med_bis_base, err_dao reports the error and Resume re-runs the failing
        ' statement.
        err_dao(Err.Number, Err.Description)
        Resume
    End Function
    ''' <summary>
    ''' Walks every source row in num order and seeks its (num_classe, num) key in the cache. A row
    ''' whose s_cache field is False and that has no entry gets one added, and a row whose field is
    ''' True but has an entry loses it. Afterwards, among tb1's rows, exactly those with a False
    ''' field have an entry. Cache entries whose num is absent from tb1 are never visited.
    ''' </summary>
    Public Sub transfert_source_vers_cache(ByRef tb1 As DAO.Recordset, ByRef tb2 As DAO.Recordset, ByVal num_classe As Integer)
        '----------------
        index_enr(tb1, "num")
        index_enr(tb2, "num_classe-num")
        tb1.MoveFirst()
        '----------------
        Do While tb1.EOF = False
            tb2.Seek("=", num_classe, tb1.Fields("num"))
            If (tb1.Fields(s_cache).Value = False And tb2.NoMatch) Or (tb1.Fields(s_cache).Value = True And tb2.NoMatch = False) Then
                If tb2.NoMatch Then
                    addnew_enr(tb2)
                    tb2.Fields("num").Value = tb1.Fields("num").Value
                    tb2.Fields("num_classe").Value = num_classe
                    update_enr(tb2, False)
                Else
                    delete_enr(tb2)
                End If
            End If
            tb1.MoveNext()
        Loop

    End Sub
    ''' <summary>
    ''' Clears the s_cache flag on every source row that already has an entry for num_classe in the
    ''' cache table. It must run before transfert_source_vers_cache, which would otherwise delete those cached
    ''' entries whose source flag is still True.
    ''' </summary>
    Public Sub transfert_cache_vers_source(ByRef tb1 As DAO.Recordset, ByRef tb2 As DAO.Recordset, ByVal num_classe As Integer)
        '----------------
        index_enr(tb1, "num")
        index_enr(tb2, "num_classe-num")
        ' On the composite num_classe-num index, seeking >= (num_classe, 0) lands on the first
        ' entry of that class, and NoMatch skips the loop if none exists. Example: with entries
        ' (12,3), (12,9) and (13,1), class 12 visits nums 3 and 9 and stops at (13,1).
        tb2.Seek(">=", num_classe, 0)
        Do While Not (tb2.EOF Or tb2.NoMatch)
            If tb2.Fields("num_classe").Value <> num_classe Then
                Exit Do
            End If
            ' A cache entry whose num has no source row is passed over unchanged.
            tb1.Seek("=", tb2.Fields("num"))
            If tb1.NoMatch = False Then
                If tb1.Fields(s_cache).Value = True Then
                    edit_enr(tb1)
                    tb1.Fields(s_cache).Value = False
                    update_enr(tb1, False)
                End If
            End If
            tb2.MoveNext()
        Loop

    End Sub

    ''' <summary>
    ''' Replaces the first ¤ in s with CStr(Valeur), then resolves every (s): it is dropped when the
    ''' count is 1 or less and becomes s otherwise. The count is ValeurPourParenthese when given,
    ''' else Valeur. If that value cannot convert to Double, On Error Resume Next leaves it at 0, so
    ''' the text comes out singular. Example: Valeur 3 with "¤ comprimé(s)" gives "3 comprimés",
    ''' while Valeur 1 gives "1 comprimé".
    ''' </summary>
    Public Function Transformer(ByRef Valeur As Object, ByVal s As String, Optional ByRef ValeurPourParenthese As Object = Nothing) As String
        Dim j As Short
        Dim f As Double

        Transformer = s
        f = 0
        On Error Resume Next
        If IsNothing(ValeurPourParenthese) Then
            f = Valeur
        Else
            f = ValeurPourParenthese
        End If
        On Error GoTo 0
        j = InStr(Transformer, "¤", CompareMethod.Text)

        If j > 0 Then
            Transformer = Left(Transformer, j - 1) & CStr(Valeur) & Right(Transformer, Len(Transformer) - j)
        End If
        Do
            ' Text comparison also matches (S), which is still replaced by a lowercase s. Left
            ' keeps the j - 1 characters before the marker and Right skips its three characters.
            ' For "ab(s)c", j is 3 and Right takes 6 - 3 - 2 = 1 character, c.
            j = InStr(Transformer, "(s)", CompareMethod.Text)
            If j = 0 Then Exit Do
            If f <= 1 Then
                Transformer = Left(Transformer, j - 1) & Right(Transformer, Len(Transformer) - j - 2)
            Else
                Transformer = Left(Transformer, j - 1) & "s" & Right(Transformer, Len(Transformer) - j - 2)
            End If
        Loop
    End Function

    ''' <summary>
    ''' Maps the trimmed strings 1/4, 1/2 and 3/4 to 0.25, 0.5 and 0.75. Any other text yields 0, a
    ''' whole number such as 2 included. sQuart is passed ByRef but is left unchanged.
    ''' </summary>
    Public Function ValeurQuart(ByRef sQuart As String) As Double
        Dim val_spec As String
        ValeurQuart = 0
        val_spec = Trim(sQuart)
        Select Case val_spec
            Case "1/4"
                ValeurQuart = 0.25
            Case "1/2"
                ValeurQuart = 0.5
            Case "3/4"
                ValeurQuart = 0.75
        End Select
    End Function
    ''' <summary>
    ''' Returns the cabinet field of the current first row of the table named by hprim.nomTableCode,
    ''' or an empty string when RecordCount is 0.
    ''' </summary>
    Public Function Recup_Cabinet() As String
        Dim r As DAO.Recordset
        On Error GoTo err_rtn
        r = hprim.baseHPRIM.OpenRecordset("select * from " & hprim.nomTableCode)
        If r.RecordCount > 0 Then
            Return r.Fields("cabinet").Value
        Else
            Return ""
        End If
        '----------------
err_rtn:
        ' After Traite_Erreur the function ends without setting a value, so the caller receives
        ' Nothing rather than an empty string.
        Call Traite_Erreur("Recup_Cabinet")
    End Function

    ''' <summary>
    ''' Keeps any leading spaces, uppercases the first non-space character and lowercases everything
    ''' after it. Only the space character counts as leading blank; tabs do not. Example: "  hELLO
    ''' wORLD" becomes "  Hello world".
    ''' </summary>
    Public Function xcase(ByVal s As String) As String
        Dim i As Short
        Dim f As Short

        xcase = ""
        i = 1
        f = Len(s)

        For i = 1 To f
            If Mid(s, i, 1) <> " " Then Exit For
        Next

        ' i ends one past the end when no non-space character exists. For the empty string the
        ' loop body never runs and i stays 1, which is also past the end, so the result is an
        ' empty string.
        If i > Len(s) Then
            Exit Function
        End If

        If i > 1 Then
            xcase = Left(s, i - 1)
        End If

        xcase = xcase & UCase(Mid(s, i, 1))

        If i < Len(s) Then
            xcase = xcase & LCase(Mid(s, i + 1))
        End If

    End Function
    ''' <summary>
    ''' End terminates the whole application immediately, from wherever this is called.
    ''' </summary>
    Public Sub FinPgm()
        End
    End Sub
End Module
