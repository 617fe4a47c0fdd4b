' Shared state and start-up routines for the program: the four DAO databases and the recordsets,
' flags and menu numbers that other code reads. init_bases opens the databases and flags the
' medical base as obsolete, and init_medecin then uses db_com to mark the current doctor's
' records. valeur_variable and enr_variable read and write per-patient values in var_data through
' db_var, keyed by patient, variable and date. init_imprimante builds a printer format from INI
' sections. Option Compare Text makes every string comparison here case-insensitive, so
' "Ordonnance" matches the "ordonnance" section and "RED.MDB" matches "red.mdb".
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module bascommun

    ''' <summary>
    ''' When True, init_medecin leaves num_patient untouched and only resets num_patient_double.
    ''' </summary>
    Public flg_double As Boolean

    ''' <summary>
    ''' The four databases are opened by init_bases, and each matching nom_base_* name is then
    ''' replaced by the name DAO reports.
    ''' </summary>
    Public db_med As DAO.Database

    Public db_pat As DAO.Database

    Public db_var As DAO.Database

    Public db_com As DAO.Database

    ''' <summary>
    ''' Clone of the medecin table recordset; after init_medecin it is positioned on
    ''' num_medecin_saisie.
    ''' </summary>
    Public medecin_saisie As DAO.Recordset

    Public cache As DAO.Recordset

    Public num_medecin_saisie As Integer

    Public num_medecin_titulaire As Integer

    Public nom_base_var As String

    ''' <summary>
    ''' Built in init_medecin from the hundreds of num_medecin_saisie, so doctor 245 gives Int(2.45)
    ''' = 2 and "cache2".
    ''' </summary>
    Public s_cache As String

    ''' <summary>
    ''' Set by init_bases when the version date of the medical base is in the future or more than 12
    ''' months old.
    ''' </summary>
    Public base_med_obselete As Boolean

    ''' <summary>
    ''' Millimetres to twips (1440 per inch / 25.4 mm ≈ 56.7), so 40 mm gives 2268 twips.
    ''' </summary>
    Public Const coeff_mm_twips As Double = 56.7

    ''' <summary>
    ''' Only 1, 2 and 3 have a result in calcul_num_frmedit.
    ''' </summary>
    Public num_menu As Short

    Public f_bouton As Short

    Public f_consult As Short

    Public f_loupe_texte As Boolean

    Public f_loupe_prescription As Boolean

    Public glossaire As DAO.Recordset
    ''' <summary>
    ''' Both arrays need indices 0 to 3 before enr_teltarex_ini runs, or its loops go out of range.
    ''' </summary>
    Public para_glossaire() As Short
    Public para_pensebete() As Short


    '---------------------------------------------------------------------------------------
    ' Procedure : enr_teltarex_ini
    '---------------------------------------------------------------------------------------
    Public Sub enr_teltarex_ini()
        ' Passes the start-up flags and the glossary and reminder parameters to the INI helpers,
        ' section by section.
        Dim Index1 As Short
        Dim rc As Short

        rc = EnrIniBool(flg_demo, "init", "demo", Nothing)
        rc = EnrIni(f_bouton, "init", "f_bouton", Nothing)
        rc = EnrIni(num_medecin_saisie, "init", "num_medecin", Nothing)
        rc = EnrIni(f_consult, "init", "f_consult", Nothing)
        rc = EnrIniBool(f_loupe_texte, "init", "f_loupe_texte", Nothing)
        rc = EnrIniBool(f_loupe_prescription, "init", "f_loupe_prescription", Nothing)

        For Index1 = 0 To 3
            ' Str adds a leading space for non-negative numbers, so the keys are "para_glossaire
            ' 0" to "para_glossaire 3".
            rc = EnrIni(para_glossaire(Index1), "glossaire", "para_glossaire" & Str(Index1), Nothing)
        Next Index1

        For Index1 = 0 To 3
            rc = EnrIni(para_pensebete(Index1), "pense_bete", "para_pensebete" & Str(Index1), Nothing)
        Next Index1
    End Sub
    '---------------------------------------------------------------------------------------
    ' Procedure : separe_dir_name
    ' Purpose   : renvoie le chemin et le nom du fichier separes par un espace
    '             si le chemin ne contient pas de "\", la chaine est renvoyee telle quelle
    '---------------------------------------------------------------------------------------
    Public Function separe_dir_name(ByRef S As String) As String
        ' Arguments:
        ' -- S        The input string.

        Dim Result As String
        ' Last_X ends on the position of the last backslash, or 0 when there is none.
        Dim Last_X As Short
        Dim Y As Short

        Result = ""

        Last_X = 0
        ' Each search restarts just after the previous hit, so "C:\dir\f.txt" stops with Last_X =
        ' 7.
        Do
            Y = CShort(InStr(Last_X + 1, S, "\"))
            If Y = 0 Then Exit Do
            Last_X = Y
        Loop

        If Last_X > 0 Then
            ' For that example the result is "C:\dir\ f.txt"; for "C:\dir\" only "C:\dir\ "
            ' remains, since nothing follows the slash.
            Result = Left(S, Last_X) & " "
        End If
        ' With no backslash the whole string is returned, and an empty string gives "".
        If Len(S) > Last_X Then
            Result = Result & Mid(S, Last_X + 1)
        End If

        separe_dir_name = Result
    End Function
    '---------------------------------------------------------------------------------------
    ' Procedure : valeur_variable
    '---------------------------------------------------------------------------------------
    '   renvoie une valeur avec la date a laquelle la variable a ete saisie
    Public Function valeur_variable(ByRef num As Integer, Optional ByRef date_var As Object = Nothing) As Object
        Dim rst As DAO.Recordset
        Dim d_val As Object

        ' Without a date the search key is date_jour, so the latest value up to that day is found.
        If IsNothing(date_var) = True Then
            d_val = CDate(date_jour)
        Else
            d_val = CDate(date_var)
        End If

        rst = db_var.OpenRecordset("var_data", DAO.RecordsetTypeEnum.dbOpenTable)

        ' DBNull is returned whenever no matching row is found.
        valeur_variable = System.DBNull.Value
        index_enr(rst, "num_patient-num_var-date")

        ' Seek "<=" lands on the last index entry at or before the key, which may belong to
        ' another variable or patient, hence the check below.
        rst.Seek("<=", num_patient, num, d_val)
        If rst.NoMatch = False Then
            ' si on trouve une valeur il faut verifier que le patient et la variable sont ceux cherches
            If rst.Fields("num_patient").Value = num_patient And rst.Fields("num_var").Value = num Then
                If IsNothing(date_var) = True Then
                    ' Without a date, the value and its date come back wrapped as "¤value¤date¤".
                    valeur_variable = "¤" + rst.Fields("valeur").Value + "¤" + CStr(rst.Fields("date").Value) + "¤"
                Else
                    ' With a date, only a row on exactly that date counts; an earlier one still
                    ' gives DBNull.
                    If d_val = CDate(rst.Fields("date").Value) Then
                        valeur_variable = rst.Fields("valeur").Value
                    End If
                End If
            End If
        End If

        rst.Close()
        rst = Nothing
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : enr_variable
    '---------------------------------------------------------------------------------------
    Public Sub enr_variable(ByRef num As Integer, ByRef num_origine As Integer, ByRef unique As Short, ByRef date_var As Object, ByRef valeur As Object)
        Dim date_v As Object
        Dim rst As DAO.Recordset
        Dim rc As Integer

        On Error GoTo gestion_erreur

        ' The date becomes a dd/mm/yyyy string, used both as the seek key and, through CDate, as
        ' the stored date.
        date_v = VB6.Format(date_var, "dd/mm/yyyy")
        rst = db_var.OpenRecordset("var_data", DAO.RecordsetTypeEnum.dbOpenTable)
        index_enr(rst, "num_patient-num_var-date")

        rst.Seek("=", num_patient, num, date_v)
        ' No row for this patient, variable and date, so a new row gets the identifying fields.
        If rst.NoMatch Then
            rc = addnew_enr(rst, Nothing, Nothing)
            rst.Fields("num_medecin").Value = num_medecin
            rst.Fields("num_patient").Value = num_patient
            rst.Fields("num_var").Value = num
            rst.Fields("num_origine").Value = num_origine
        Else
            ' unique = 0 with a different date adds a new row, -1 edits a stored row dated on or
            ' before the new date, and 0 with the same date edits in place.
            If unique = 0 And rst.Fields("date").Value <> CDate(date_v) Then
                rc = addnew_enr(rst, Nothing, Nothing)
                rst.Fields("num_medecin").Value = num_medecin
                rst.Fields("num_patient").Value = num_patient
                rst.Fields("num_var").Value = num
                rst.Fields("num_origine").Value = num_origine
            ElseIf (unique = -1 And rst.Fields("date").Value <= CDate(date_v)) Or (unique = 0 And rst.Fields("date").Value = CDate(date_v)) Then
                edit_enr(rst, Nothing)
            Else
                ' Any other case, such as another value of unique, leaves the stored row
                ' unchanged.
                rst.Close()
                Exit Sub
            End If
        End If

        ' Written for both new and edited rows before the update.
        rst.Fields("date").Value = CDate(date_v)
        rst.Fields("valeur").Value = valeur

        update_enr(rst, Nothing)
        rst.Close()
        Exit Sub

gestion_erreur:
        ' After err_dao reports the error, Resume runs the failing statement again.
        err_dao(Err.Number, Err.Description, Nothing)
        Resume

    End Sub

    '------------------------------------------------------------
    'Procedure qui calcule le n° de la menu dans la base Talmera
    '------------------------------------------------------------
    Public Function calcul_num_frmedit() As Short

        ' Maps menu 1, 2 and 3 to 108, 298 and 398; for any other value gestion_arret is called
        ' with the active form's name, and the function returns 0 if control comes back.
        Select Case num_menu
            Case 1
                calcul_num_frmedit = 108
            Case 2
                calcul_num_frmedit = 298
            Case 3
                calcul_num_frmedit = 398
            Case Else
                gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "calcul_num_frmedit", num_menu)
        End Select

    End Function


    '--------------------------------------------------------------------------------------------------
    ' Nom ...........: init_imprimante
    ' Description ...: Initialise les valeur de defaut des formats d'edition d'un poste
    '--------------------------------------------------------------------------------------------------
    Public Sub init_imprimante(ByRef impri As def_imprimante, ByRef nom_section As String, Optional ByRef f_raz_zoom As Object = Nothing, Optional ByRef o As Object = Nothing, Optional ByRef f_edit_err As Object = Nothing)
        ' Missing arguments default to zoom reset True, portrait (1) and error editing True; any
        ' orientation other than 1 becomes 2.
        Dim orientattion As Short
        Dim raz_zoom As Boolean
        Dim edit_err As Boolean
        '
        If IsNothing(f_raz_zoom) = True Then
            raz_zoom = True
        Else
            raz_zoom = CBool(f_raz_zoom)
        End If
        If IsNothing(o) = True Then
            orientattion = 1
        Else
            orientattion = CShort(o)
        End If
        If orientattion <> 1 Then
            orientattion = 2
        End If
        If IsNothing(f_edit_err) = True Then
            edit_err = True
        Else
            edit_err = CBool(f_edit_err)
        End If
        '
        impri.nom_section = nom_section
        ' Defaults for every section; the named sections below override parts of them.
        impri.num = -1
        impri.police = "Arial"
        impri.Taille = 10 ' mettre 12 pour le courrier
        impri.color = 2
        impri.orientation = 1
        impri.qualite = -4
        impri.paperbin = 7
        impri.marge_haut = 0
        impri.marge_bas = 0
        impri.marge_gauche = 0
        impri.marge_droit = 0
        impri.marge_non_imprimable_gauche = 0
        impri.marge_non_imprimable_droit = 0
        impri.marge_non_imprimable_haut = 0
        impri.marge_non_imprimable_bas = 0
        ' A4 in twips: 297 mm × 56.7 ≈ 16840 and 210 mm × 56.7 ≈ 11907.
        impri.hauteur_papier = 16840 'A4 Portrait
        impri.largeur_papier = 11907

        ' Only these seven sections read printer, font, size and quality from the INI file, and
        ' only they take the requested orientation; a size of -1 becomes 9.
        If impri.nom_section = "ordonnance" Or impri.nom_section = "recette" Or impri.nom_section = "courrier" Or impri.nom_section = "Feuille_de_soins" Or impri.nom_section = "etiquette" Or impri.nom_section = "mapi" Or impri.nom_section = "synthese" Then
            impri.num = LecIniVal(impri.nom_section, "imprimante", Nothing, Nothing, Nothing)
            impri.police = LecIni(impri.nom_section, "police", Nothing, Nothing, Nothing)
            impri.Taille = LecIniVal(impri.nom_section, "taille", Nothing, Nothing, Nothing)
            If impri.Taille = -1 Then
                impri.Taille = 9
            End If
            impri.qualite = LecIniVal(impri.nom_section, "qualite", Nothing, Nothing, Nothing)
            impri.orientation = orientattion
        End If
        ' Margins are stored in millimetres, so 15 mm gives 850.5 twips; Feuille_de_soins and
        ' synthese keep zero margins.
        If impri.nom_section = "ordonnance" Or impri.nom_section = "recette" Or impri.nom_section = "courrier" Or impri.nom_section = "etiquette" Or impri.nom_section = "mapi" Then
            impri.marge_haut = LecIniVal(impri.nom_section, "marge_haut", Nothing, Nothing, Nothing) * coeff_mm_twips
            impri.marge_bas = LecIniVal(impri.nom_section, "marge_bas", Nothing, Nothing, Nothing) * coeff_mm_twips
            impri.marge_gauche = LecIniVal(impri.nom_section, "marge_gauche", Nothing, Nothing, Nothing) * coeff_mm_twips
            impri.marge_droit = LecIniVal(impri.nom_section, "marge_droite", Nothing, Nothing, Nothing) * coeff_mm_twips
        Else
            impri.marge_haut = 0
            impri.marge_bas = 0
            impri.marge_gauche = 0
            impri.marge_droit = 0
        End If
        ' recette keeps its INI printer and quality but is always Arial 8.
        If impri.nom_section = "recette" Then
            impri.police = "Arial"
            impri.Taille = 8
        End If
        If impri.nom_section = "ordonnance" Then
            ' Side margins of a prescription are capped at 40 mm (2268 twips).
            If impri.marge_gauche > (40 * coeff_mm_twips) Then
                impri.marge_gauche = 40 * coeff_mm_twips
            End If
            If impri.marge_droit > (40 * coeff_mm_twips) Then
                impri.marge_droit = 40 * coeff_mm_twips
            End If
        End If
        If impri.nom_section = "ordonnance" Or impri.nom_section = "recette" Or impri.nom_section = "courrier" Or impri.nom_section = "Feuille_de_soins" Then
            ' Landscape swaps the A4 sizes; mapi and synthese keep the portrait defaults whatever
            ' their orientation.
            If orientattion = 1 Then ' portrait
                impri.hauteur_papier = 16840 'A4 Portrait
                impri.largeur_papier = 11907
            Else ' paysage
                impri.hauteur_papier = 11907
                impri.largeur_papier = 16840
            End If
        ElseIf impri.nom_section = "etiquette" Then
            ' Label height and width come from the INI file in millimetres.
            impri.hauteur_papier = LecIniVal(impri.nom_section, "hauteur", Nothing, Nothing, Nothing) * coeff_mm_twips
            impri.largeur_papier = LecIniVal(impri.nom_section, "largeur", Nothing, Nothing, Nothing) * coeff_mm_twips
        End If

        ' The raw zoom and orientation arguments are passed on, not the defaults resolved above.
        maj_imprimante(impri, f_raz_zoom, o, edit_err)
    End Sub

    '------------------------------------------------------------------------
    '   cette procedure initialise les recordsets des bases
    '------------------------------------------------------------------------
    Public Sub init_medecin()
        Dim j As Short
        Dim num_debut As Short

        On Error GoTo gestion_erreur

        ' Opens the doctor table; the clone below shares its rows but keeps its own position.
        medecin = db_com.OpenRecordset("medecin_base", DAO.RecordsetTypeEnum.dbOpenTable)

        medecin_saisie = medecin.Clone
        ' Clears the flags on the 11 doctor numbers starting at
        ' calcul_num_medecin_titulaire(num_medecin_saisie), skipping numbers selenr does not find.
        num_debut = calcul_num_medecin_titulaire(num_medecin_saisie)
        For j = num_debut To num_debut + 10
            If selenr(j, medecin_saisie, 2) Then
                edit_enr(medecin_saisie, j)
                If flg_double = False Then
                    medecin_saisie.Fields("num_patient").Value = 0
                End If
                medecin_saisie.Fields("num_patient_double").Value = 0
                Call update_enr(medecin_saisie, False)
            End If
        Next
        Call selenr(num_medecin_saisie, medecin_saisie, Nothing)

        s_cache = "cache" & VB6.Format(Int(num_medecin_saisie / 100), "0")

        ' Sets the flags on the selected doctor only, so within that range only that doctor is
        ' marked with 1.
        Call edit_enr(medecin_saisie, num_medecin_saisie)
        If flg_double = False Then
            medecin_saisie.Fields("num_patient").Value = 1
        End If
        medecin_saisie.Fields("num_patient_double").Value = 1
        Call update_enr(medecin_saisie, False)

        ' medecin is left on num_medecin, whose titular number is kept for later use.
        Call selenr(num_medecin, medecin, Nothing)
        num_medecin_titulaire = calcul_num_medecin_titulaire(num_medecin)
        Exit Sub

gestion_erreur:
        ' After err_dao reports the error, Resume runs the failing statement again.
        err_dao(Err.Number, Err.Description, Nothing)
        Resume

    End Sub

    '------------------------------------------------------------------------
    '   cette procedure initialise les variables de travail des bases
    '------------------------------------------------------------------------
    Public Sub init_bases()
        Dim rst As DAO.Recordset
        Dim nbmois As Integer
        '
        '-- ouverture des bases
        If ouverture_base(db_com, nom_base_com, Nothing, Nothing) Then
            End
        End If
        ' A True result from ouverture_base stops the program with End before this line is
        ' reached.
        nom_base_com = db_com.Name

        If ouverture_base(db_pat, nom_base_pat, Nothing, Nothing) Then
            End
        End If
        nom_base_pat = db_pat.Name

        If ouverture_base(db_var, nom_base_var, Nothing, Nothing) Then
            End
        End If
        nom_base_var = db_var.Name

        If ouverture_base(db_med, nom_base_med, Nothing, Nothing) Then
            End
        End If
        nom_base_med = db_med.Name
        ' verifier si la base med est obsolete
        ' a partir de la date dans la table version
        rst = db_med.OpenRecordset("version", DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)
        ' On the "num" index, MoveFirst reads the row with the lowest num, whose date dates the
        ' medical base.
        index_enr(rst, "num")
        Call rst.MoveFirst()
        ' DateDiff counts month boundaries crossed, so 31 January to 1 February is 1.
        nbmois = DateDiff(DateInterval.Month, CDate(rst.Fields("date").Value), CDate(date_jour))
        rst.Close()

        ' A version date after date_jour gives a negative count and also marks the base obsolete.
        If nbmois < 0 Or nbmois > 12 Then
            base_med_obselete = True
        Else
            base_med_obselete = False
        End If
        ' A base whose name ends in "red.mdb", in any letter case, is never treated as obsolete.
        If Right(nom_base_med, 7) = "red.mdb" Then
            base_med_obselete = False
        End If
    End Sub
End Module
