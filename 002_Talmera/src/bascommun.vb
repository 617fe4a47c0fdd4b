' Shared application state and helpers. The module holds globals for edition and licence status,
' folder paths, database names, the current MDI form and printer settings. It rebuilds batch files
' from templates and checks that files exist. It sets up the VB6-compatible Printer from a
' def_imprimante record and fills the printer and print-quality combos. It also reads a database's
' version date, refreshes the MDI status line, and derives the edition and demo state from the
' doctor recordset. maj_numero_teltarex sets flg_demo, which ctrl_nom_basemed reads, and
' init_combo_qualite probes whichever printer maj_imprimante last assigned to Printer.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.ComponentModel
Imports System.IO
Imports System.Text

Partial Module bascommun

     ''' <summary>
     ''' Edition code set by maj_numero_teltarex: 0 to 4 select the names built there, and -1 goes
     ''' with demo mode.
     ''' </summary>
     Public version_teltarex As Short
    Public version_compta As Short
    '-------------------------------------------
    Public version_basemedi As Boolean
    ''' <summary>
    ''' Display names derived in maj_numero_teltarex; maintenance mode overrides demo, and demo
    ''' overrides the edition name.
    ''' </summary>
    Public nom_version_teltarex As String
    Public nom_version_compta As String
    ''' <summary>
    ''' Taken from the num_compte field of the titular doctor's record, not the current doctor's.
    ''' </summary>
    Public num_serie As String
    Public nom_serie As String
    Public date_soft As String
    ''' <summary>
    ''' Licence code read from the titular doctor's record; "¤" stands for an empty code and forces
    ''' demo mode.
    ''' </summary>
    Public num_code_key As String
    ''' <summary>
    ''' Current doctor record; maj_frmmdi_statut reads its nom and prenom fields for the status
    ''' line.
    ''' </summary>
    Public medecin As DAO.Recordset
    Public recette As DAO.Recordset
    '---------------------------------------------
    'variables ou constantes des chemins,des bases .........
    Public num_medecin As Integer
    ''' <summary>
    ''' Joined directly to file and folder names such as "etalon\", so it must end with a path
    ''' separator.
    ''' </summary>
    Public chemin_slash As String
    Public chemin_nom As String
    Public chemin_nom_ini As String
    Public nom_logiciel As String
    Public chemin_local As String
    Public chemin_serveur As String
    Public nom_base_pat As String
    Public nom_base_doc As String
    Public nom_base_med As String
    Public nom_base_com As String
    '---------------------------------------------
    'date au format aaaammjj de la dernière opération effectuée
    Public date_jour As String
    '---------------------------------------------------------
    'location de la form mdi courante
    Public frm_mdi_courante As Object
    '---------------------------------------------
    'num de l'imprimante par defaut
    Public num_impri_defaut As Short
    'num du menu_zoom
    Public num_menu_zoom As Short
    ''' <summary>
    ''' Global printer object that maj_imprimante assigns and the quality combo probes.
    ''' </summary>
    Public Printer As Printer

    '--------------------------
    Public Sub maj_bat(ByRef S As String)
        Dim L As New StringBuilder
        Dim t As String
        Dim ntrouve As Short
        Dim f1, f As Short

        '----------------------------
        On Error Resume Next
        ' Deletes any previous output under Resume Next, so a missing file does not raise an
        ' error.
        Kill (chemin_slash & S)

        On Error GoTo 0
        f = FreeFile
        FileOpen(f, chemin_slash & S, OpenMode.Output)
        f1 = FreeFile
        ' Template of the same name in the "etalon\" subfolder; each of its lines produces one
        ' output line.
        FileOpen(f1, chemin_slash & "etalon\" & S, OpenMode.Input)
        '-------------------------
        Do While Not EOF(f1)
            t = LineInput(f1)
            ' Only the first "%base" marker on a line is replaced; the digit after it picks the
            ' path.
            ntrouve = InStr(t, "%base", CompareMethod.Text)
            If ntrouve Then
                Select Case Mid(t, ntrouve + 5, 1)
                    Case "1"
                        ' Example: the line "set X=%base2 /y" becomes "set X=" plus
                        ' separe_dir_name(nom_base_pat), then " /y" is appended below.
                        L.Append(Left(t, ntrouve - 1) & separe_dir_name(chemin_nom_ini))
                    Case "2"
                        L.Append(Left(t, ntrouve - 1) & separe_dir_name(nom_base_pat))
                    Case "3"
                        L.Append(Left(t, ntrouve - 1) & separe_dir_name(nom_base_com))
                    Case "4"
                        L.Append(Left(t, ntrouve - 1) & separe_dir_name(chemin_serveur & "baseloc*.mdb"))
                    Case "5"
                        L.Append(Left(t, ntrouve - 1) & separe_dir_name(chemin_local & "compt*.mdb"))
                    Case "6"
                        L.Append(Left(t, ntrouve - 1) & separe_dir_name(chemin_slash & "boite\*.*"))
                    Case "7"
                        L.Append(Left(t, ntrouve - 1) & separe_dir_name(chemin_slash))
                    Case "8"
                        L.Append(Left(t, ntrouve - 1) & separe_dir_name(nom_base_doc & "*.*"))
                    Case Else
                        If flg_debug Then
                            sp_arret(Nothing, Nothing)
                        End If
                End Select
                ' The marker and its digit take six characters, so text after them starts at
                ' ntrouve + 6.
                If Len(t) > ntrouve + 5 Then
                    L.Append(Mid(t, ntrouve + 6))
                End If
            Else
                L.Append(CStr(t))
            End If
            PrintLine(f, L.ToString)
            ' Clears the builder so each output line holds only its own template line.
            L.Remove(0, L.Length)
        Loop
        ' Called without arguments, so it closes every open file, including the template and the
        ' output.
        FileClose()
    End Sub


    ''' <summary>
    ''' Two empty files compare as equal; an error jumps to the handler and leaves the result False.
    ''' </summary>
    Function CompareFichier(ByRef NomFichier1 As String, ByRef NomFichier2 As String) As Boolean
        Dim V1, V2 As Byte
        '---- Routine permettant de comparer deux fichiers  ----
        '---- ( Résultat = TRUE si fichiers identiques, sinon FALSE)
        Dim Buffer, B2 As Object, f1, f2 As Short, s As String
        On Error GoTo erreurproc
        f1 = FreeFile
        FileOpen(f1, NomFichier1, OpenMode.Binary)
        f2 = FreeFile
        FileOpen(f2, NomFichier2, OpenMode.Binary)
        ' Files of different lengths are different; otherwise they are compared byte by byte.
        If LOF(f1) <> LOF(f2) Then CompareFichier = False : GoTo termine
        ' Seek is 1-based, and each one-byte FileGet advances both files together until the last
        ' byte is read.
        Do While Seek(f1) <= LOF(f1)
            FileGet(f1, V1)
            FileGet(f2, V2)
            If V1 <> V2 Then CompareFichier = False : GoTo termine
        Loop
        CompareFichier = True
        GoTo termine
erreurproc:
        s = "Sp: CompareFichier : " & NomFichier1 & " , " & NomFichier2 & vbCrLf & vbCrLf
        s = s & "Erreur pendant la comparaison des fichiers" & vbCrLf & vbCrLf
        s = s & "Erreur n°" & CompareFichier & " - " & Err.Description
termine:     ' Ferme les fichiers
        FileClose(f1, f2)
    End Function

    ''' <summary>
    ''' Returns True only for an existing file longer than zero bytes. Passing False as f_msg
    ''' suppresses the message, and f_msgbox is handed on to msg_defaut.
    ''' </summary>
    Public Function ctrl_fichier(ByRef S As String, Optional ByRef f_msgbox As Object = Nothing, Optional ByRef f_msg As Object = Nothing) As Boolean
        Dim L_file As Integer
        Dim bf_msg As Boolean
        '-----------------------------------------
        If IsNothing(f_msg) Then bf_msg = True Else bf_msg = f_msg
        On Error Resume Next
        If File.Exists(S) Then
            ' Errors while reading the length are ignored, leaving L_file at 0, which counts as
            ' not found.
            L_file = FileLen(S)
        End If
        On Error GoTo 0
        If L_file > 0 Then
            ctrl_fichier = True
        Else
            If bf_msg Then msg_defaut("Le fichier " & S & " est introuvable" & vbCrLf & vbCrLf & "Vérifier les paramètres d'Teltarex  . . .", Nothing, "Controle de fichiers", f_msgbox)
        End If
    End Function

    ''' <summary>
    ''' Pointing nom_base_med at basered.mdb instead of basemedi.mdb in demo mode, or when
    ''' basemedi.mdb is missing, is what shrinks the data set used.
    ''' </summary>
    Public Sub ctrl_nom_basemed()
        Dim L_file As Integer
        'controle si la base "basemedi.mdb" ou "basered.mdb" existe et si non diminue le bat
        '------------------------------------
        If flg_demo And Not version_basemedi Then
            ' The suffix test ignores case because of Option Compare Text. A missing basered.mdb
            ' ends the program.
            If VB.Right(nom_base_med, 11) <> "basered.mdb" Then nom_base_med = chemin_local & "basered.mdb"
            If Not ctrl_fichier(nom_base_med) Then End
            L_file = FileLen(nom_base_med)
        Else
            If VB.Right(nom_base_med, 12) <> "basemedi.mdb" Then nom_base_med = chemin_local & "basemedi.mdb"
            ' Checks without a message and falls back to basered.mdb, which is not checked here.
            If Not ctrl_fichier(nom_base_med, False) Then nom_base_med = chemin_local & "basered.mdb"
        End If
    End Sub

    Public Function dernier_jour(ByRef mois As Short, ByRef annee As String) As Short
        Select Case mois
            Case 1, 3, 5, 7, 8, 10, 12
                dernier_jour = 31
            Case 2
                ' February length is the day difference between the first of February and the
                ' first of March of that year, read day-first as elsewhere in the module: 28, or
                ' 29 in a leap year.
                dernier_jour = DateDiff(VB.DateInterval.Day, CDate("1/2/" & annee), CDate("1/3/" & annee))
            Case Else
                dernier_jour = 30
        End Select
    End Function
    '-------------------------------------------------------------
    Public Function calcul_num_medecin_titulaire(ByRef n As Integer) As Integer
        ' Rounds down to the hundred: doctor 213 gives titular number 200.
        calcul_num_medecin_titulaire = Int(n / 100) * 100
    End Function
    '-------------------------------------------------------------

    Public Function maj_imprimante(ByRef impri As def_imprimante, Optional ByRef f_raz_zoom As Object = Nothing, Optional ByRef o As Object = Nothing, Optional ByRef f_edit_err As Object = Nothing) As Boolean
        Dim s As String
        Dim Nombre As Short
        Dim NumIndex, TailleMaxi As Short
        Dim HautTexTeMaxiDId, hautartexte As Single
        Dim LargTexteMaxiDId, Largartexte As Single
        Dim bf_init, bf_edit_err As Boolean
        Dim numlimite As Integer
        '-------------------------------------------
        maj_imprimante = False
        If IsNothing(f_raz_zoom) Then bf_init = True Else bf_init = f_raz_zoom
        If IsNothing(f_edit_err) Then bf_edit_err = True Else bf_edit_err = f_edit_err
        If bf_init = True Or num_menu_zoom = 0 Then
            If impri.nom_section <> "" Then
                ' The ini zoom is a percentage: 100 gives step (100 - 60) / 10 = 4. A negative
                ' step falls back to 4, and the result is clamped to 1 to 7.
                num_menu_zoom = (LecIniVal(impri.nom_section, "zoom", Nothing, Nothing, Nothing) - 60) / 10
            Else
                num_menu_zoom = 4
            End If
            If num_menu_zoom < 0 Then num_menu_zoom = 4
            If num_menu_zoom < 1 Then num_menu_zoom = 1
            If num_menu_zoom > 7 Then num_menu_zoom = 7
        End If
        'zoom
        impri.zoom = (num_menu_zoom * 10 + 60) / 100
        'orientation
        If Not IsNothing(o) Then impri.orientation = CShort(o)
        ' Any orientation other than 1 is forced to 2.
        If impri.orientation <> 1 Then impri.orientation = 2
        'determine l'imprimante a utiliser Ok
        If impri.num = -1 Then impri.num = num_impri_defaut

        If num_impri_defaut > -1 Then
            On Error GoTo erreurproc
            'selection de l'imprimante devant imprimer le ticket Ok
            Printer = Printers.Item(impri.num)
            On Error Resume Next
            maj_imprimante = True
            If impri.nom_section = "recette" Then
            End If
            'initialise l'imprimante
            If impri.police = "" Or impri.police = "-1" Then impri.police = "Arial"  ' par defaut
            If impri.Taille = -1 Then impri.Taille = 10 ' par defaut
            If impri.qualite = 0 Then impri.qualite = Printer.PrintQuality
            Dim qual As Short = Printer.PrintQuality
            ' If the driver refuses the quality, the printer's previous quality is kept in the
            ' record.
            Printer.PrintQuality = impri.qualite
            If Printer.PrintQuality <> impri.qualite Then
                impri.qualite = qual
            End If
            Printer.Font = VB6.FontChangeSize(Printer.Font, impri.Taille)
            ' The name is cleared before setting the police so that the font is really changed,
            ' then size and styles are reapplied.
            Printer.Font = VB6.FontChangeName(Printer.Font, "")
            Printer.Font = VB6.FontChangeName(Printer.Font, impri.police)
            Printer.Font = VB6.FontChangeSize(Printer.Font, impri.Taille)
            Printer.Font = VB6.FontChangeBold(Printer.Font, False)
            Printer.Font = VB6.FontChangeItalic(Printer.Font, False)
            Printer.Font = VB6.FontChangeStrikeout(Printer.Font, False)
            Printer.Font = VB6.FontChangeUnderline(Printer.Font, False)
            '-------------------------------------------------------------
            Printer.FillStyle = 0
            Printer.FillColor = &H0
            Printer.ScaleMode = 1 ' en twips  (1 pouce = 1440 twips)
            'paramètres de l'imprimante * inutiles mais c'est pour çà que l'imprimante marchait pas envoie de 2 pages
            Printer.Height = impri.hauteur_papier
            Printer.Width = impri.largeur_papier
            Printer.PaperSize = 9
            Printer.PrintQuality = impri.qualite
            Printer.Copies = 1
            Printer.Duplex = 1
            Printer.ForeColor = &H0
            Printer.Orientation = impri.orientation
            '-------------------------------------------------------------
            'calcul des marges non imprimables
            LargTexteMaxiDId = impri.largeur_papier - Printer.ScaleWidth
            HautTexTeMaxiDId = impri.hauteur_papier - Printer.ScaleHeight
        End If
        'marges non imprimables
        If LargTexteMaxiDId < 0 Then LargTexteMaxiDId = 0
        impri.marge_non_imprimable_gauche = LargTexteMaxiDId / 2
        impri.marge_non_imprimable_droit = LargTexteMaxiDId / 2
        ' The top non-printable margin is fixed at 170. The rest of the vertical gap goes to the
        ' bottom: 438 leaves 267.9, and any gap under 170.1 leaves 0.
        If HautTexTeMaxiDId < 170.10000000000002 Then HautTexTeMaxiDId = 170.10000000000002
        impri.marge_non_imprimable_haut = 170
        impri.marge_non_imprimable_bas = HautTexTeMaxiDId - 170.10000000000002
        'marges gauche et droit paramétrées ?
        If impri.marge_gauche < impri.marge_non_imprimable_gauche Then impri.marge_gauche = impri.marge_non_imprimable_gauche
        If impri.marge_droit < impri.marge_non_imprimable_droit Then impri.marge_droit = impri.marge_non_imprimable_droit
        If impri.marge_haut < 170.10000000000002 Then impri.marge_haut = 170
        If impri.marge_bas < (HautTexTeMaxiDId - 170.10000000000002) Then impri.marge_bas = CInt(HautTexTeMaxiDId - 170.10000000000002)

        'largeur et hauteur imprimable
        impri.largeur = CInt(impri.largeur_papier - impri.marge_gauche - impri.marge_droit - 28.35)
        impri.hauteur = CInt(impri.hauteur_papier - impri.marge_haut - impri.marge_bas - 28.35)
        'position d'ecriture
        impri.scaleleft = -impri.marge_gauche + impri.marge_non_imprimable_gauche
        impri.scaletop = -impri.marge_haut + impri.marge_non_imprimable_haut
        'active le positionement
        If num_impri_defaut > -1 Then
            Printer.ScaleLeft = impri.scaleleft
            Printer.ScaleTop = impri.scaletop
        End If
        'largeur max d'impression de texte
        impri.width_max = (impri.largeur - impri.marge_gauche) - impri.scaleleft

        ' Ends the document so that the setup changes do not leave a pending job.
        Printer.EndDoc()
        Exit Function
erreurproc:
        ' Resume re-executes the printer selection with the default printer number.
        If impri.num <> num_impri_defaut Then impri.num = num_impri_defaut : Resume
        If bf_edit_err Then
            VB.MsgBox("Initialisation de l'imprimante impossible" & vbCrLf & "Vérifier le paramétrage des imprimantes", VB.MsgBoxStyle.Exclamation, "Imprimantes")
        End If
        If flg_debug Then sp_arret(Nothing, Nothing) : Resume
    End Function

    ''' <summary>
    ''' Item data holds the Printers index, or -1 for the Windows default, so entries after the
    ''' skipped "rendering subsystem" keep their real index.
    ''' </summary>
    Public Sub init_combo_imprimante(ByRef c As System.Windows.Forms.ComboBox)
        Dim i As Short
        Dim s As String
        '-----------------------------
        c.Items.Clear()
        c.Items.Add(New VB6.ListBoxItem(" Imprimante par Défaut de Windows", -1))
        On Error Resume Next
        For i = 0 To Printers.Count - 1
            s = Printers.Item(i).DeviceName
            If LCase(s) <> "rendering subsystem" Then
                c.Items.Add(New VB6.ListBoxItem(s, i))
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Tries the three named levels, then fixed resolutions, on the global Printer and lists only
    ''' those the driver accepts. The printer keeps the last value tried.
    ''' </summary>
    Public Sub init_combo_qualite(ByRef qualite As System.Windows.Forms.ComboBox)
        Dim qual As Short
        '-----------------------------------
        qualite.Items.Clear()
        qual = -2
        'quality = lpr_Bas = -2
        Call test_printer(Printer, qual, qualite)
        qual = -3
        'quality = lpr_Moyen = -3
        Call test_printer(Printer, qual, qualite)
        qual = -4
        'quality = lpr_Haut = -4
        Call test_printer(Printer, qual, qualite)
        '******ajout******
        qual = 90
        Call test_printer(Printer, qual, qualite)
        qual = 180
        Call test_printer(Printer, qual, qualite)
        qual = 300
        Call test_printer(Printer, qual, qualite)
        qual = 360
        Call test_printer(Printer, qual, qualite)
        qual = 600
        Call test_printer(Printer, qual, qualite)
        '*****fin ajout****
    End Sub
    ''' <summary>
    ''' Negative codes become named levels and 0 to 1000 becomes a dots label. The code itself is
    ''' stored as item data so the chosen entry maps back to a PrintQuality value.
    ''' </summary>
    Sub ajout(ByRef printer As Printer, ByVal n As Integer, ByRef qualite As System.Windows.Forms.ComboBox)
        Dim D As Integer

    Select Case n
            Case -1
                D = qualite.Items.Add("Brouillon")
            Case -2
                D = qualite.Items.Add("Basse")
            Case -3
                D = qualite.Items.Add("Moyenne")
            Case -4
                D = qualite.Items.Add("Haute")
            Case 0 To 1000
                D = qualite.Items.Add(VB.Str(n) & " pts")
            Case Else
                sp_arret(Nothing, Nothing)
        End Select
        VB6.SetItemData(qualite, D, n)

    End Sub

    ''' <summary>
    ''' A driver that does not support a value leaves PrintQuality different from n, so nothing is
    ''' added.
    ''' </summary>
    Sub test_printer(ByRef printer As Printer, ByVal n As Integer, ByRef qualite As System.Windows.Forms.ComboBox)
        'essaie d ajouter
        printer.PrintQuality = n  'lpr_Brouillon
        'test du succes de l'addition
        If printer.PrintQuality = n Then
            Call ajout(printer, n, qualite)
        End If
    End Sub

    ''' <summary>
    ''' Returns the date field of the last record of the version table once index_enr has ordered it
    ''' by num.
    ''' </summary>
    Public Function lec_date_version(ByRef S As String) As Object
        Dim txt As String
        Dim bd As DAO.Database, tb As DAO.Recordset
        '---------------------------------
        bd = Teleservices.BaseUtil.zzzWork.OpenDatabase(S)
        ' The table type is needed for index-based ordering before MoveLast.
        tb = bd.OpenRecordset("version", DAO.RecordsetTypeEnum.dbOpenTable)
        txt = "num"
        index_enr(tb, txt)
        tb.MoveLast()
        lec_date_version = tb.Fields("date").Value
        tb.Close()
        bd.Close()
    End Function

    ''' <summary>
    ''' Errors are ignored throughout, so a form lacking these members or an empty medecin record
    ''' leaves the status partly updated.
    ''' </summary>
    Public Sub maj_frmmdi_statut()
        Dim s As String
        '-----------------------------------------------
        On Error Resume Next
        frm_mdi_courante.nom_medecin = medecin.Fields("nom").Value + " " + medecin.Fields("prenom").Value
        s = VB6.Format(date_jour, "Dddd dd mmmm yyyy")
        ' Capitalises only the first letter of the formatted long date.
        frm_mdi_courante.s_date = UCase(Left(s, 1)) & Mid(s, 2)
        ' The date turns red when the working date differs from today.
        If CDate(date_jour) <> VB6.Format(Now, "dd/mm/yyyy") Then
            frm_mdi_courante.s_date.ForeColor = VB.RGB(255, 0, 0)
        Else
            frm_mdi_courante.s_date.ForeColor = VB.RGB(0, 0, 0)
        End If
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Works on a clone so that positioning on the titular record does not move the caller's
    ''' recordset.
    ''' </summary>
    Public Sub maj_numero_teltarex(ByRef n_medecin As Integer, ByRef tb_medecin As DAO.Recordset)
        Dim n_titulaire As Integer
        Dim nn As String
        Dim tb_med As DAO.Recordset
        Dim p_ch As Object, p_n As Short
        '-----------------------------------
        tb_med = tb_medecin.Clone
        n_titulaire = calcul_num_medecin_titulaire(n_medecin)
        selenr(n_titulaire, tb_med, Nothing)
        num_serie = tb_med.Fields("num_compte").Value
        nom_serie = tb_med.Fields("nom").Value + " " + tb_med.Fields("prenom").Value
        num_code_key = ""
        ' If reading code_key fails, the code stays empty. An empty value is stored as "¤", which
        ' later means demo.
        On Error GoTo tropdur
        num_code_key = tb_med.Fields("code_key").Value
        If num_code_key = "" Then num_code_key = "¤"
tropdur: On Error GoTo 0
        ' A value starting with "¤" carries both the Teltarex and the accounting editions, each
        ' taken by ExtrNum. Otherwise only the Teltarex edition is numeric and accounting is set
        ' to -1.
        If Mid(tb_med.Fields("num_radiation").Value, 1, 1) = "¤" Then
            nn = tb_med.Fields("num_radiation").Value
            version_teltarex = ExtrNum(nn, 0)
            version_compta = ExtrNum(nn, 0)
        Else
            version_teltarex = Val(tb_med.Fields("num_radiation").Value)
            version_compta = -1
        End If
        flg_demo = False
        If version_teltarex = -1 And nom_logiciel = "Teltarex" Then
            flg_demo = True
            ' In demo mode the edition follows the hundreds of the global num_medecin, not
            ' n_medecin: 213 gives 2, so Express (3).
            Select Case Int(num_medecin / 100)
                Case 1 : version_teltarex = 4
                    'version Micro
                Case 2 : version_teltarex = 3
                    'version Express
                Case 3 : version_teltarex = 1
                    'version Standard
                Case 4 : version_teltarex = 2
                    'version Major
                Case 5 : version_teltarex = 0
                    'version secrétaire
                Case 6 : version_teltarex = -1
                    'version demo
            End Select
        ElseIf version_compta = -1 And nom_logiciel = "Comptabilité" Then
            flg_demo = True
        End If
        'ctrle du code
        If Len(num_code_key) > 0 Then
            ' The placeholder codes force demo. Any other code must equal the value
            ' calcul_code_key builds from its first character.
            If num_code_key = "¤" Or num_code_key = "¤¤¤¤¤¤" Then
                flg_demo = True
            ElseIf num_code_key <> calcul_code_key(Left(num_code_key, 1)) Then
                VB.MsgBox("       ATTENTION  !  !  !  !" & vbCrLf & vbCrLf & "Le code d'TELTAREX n'est pas correcte" & vbCrLf & "TELTAREX fonctionne en version de Démonstration" & vbCrLf & vbCrLf & "Entrez un nouveau code", VB.MsgBoxStyle.Exclamation, "Erreur de code")
                flg_demo = True
            End If
        End If
        If flg_sherpa Then
            nom_version_teltarex = "Version de maintenance"
        ElseIf flg_demo Then
            nom_version_teltarex = "Version de démonstration"
        Else
            Select Case version_teltarex
                Case 0
                    nom_version_teltarex = "Version Secrétaire"
                Case 1
                    nom_version_teltarex = "Version Standard"
                Case 2
                    nom_version_teltarex = "Version Major"
                Case 3
                    nom_version_teltarex = "Version Express"
                Case 4
                    nom_version_teltarex = "Version Micro"
            End Select
        End If
        If flg_sherpa Then
            nom_version_compta = "Version de maintenance"
        ElseIf flg_demo Then
            nom_version_compta = "Version de démonstration"
        Else
            nom_version_compta = "Version Standard"
        End If
        date_soft = "1/1/1900"
        On Error Resume Next
        ' Uses the executable's timestamp; if it cannot be read, the fallback set just above
        ' stays.
        date_soft = VB6.Format(FileDateTime(chemin_nom & ".exe"), "dd/mm/yy")
        On Error GoTo 0
    End Sub

End Module
