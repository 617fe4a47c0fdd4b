' Runs at startup to let the user pick the physician who is connecting, after preparing the
' environment. The Load handler finds and compacts the HPRIM database and fills the global table
' and field names. It builds the physician list from the Talmera.ini slots, the code table or
' demarre_Teltarex, runs the first-use, demo, version and lock checks, and resolves the HPRIM and
' BioServ folders. Its On Error handlers resume at labels, so several labels are re-entry points.
' OK records the choice in the globals and in Talmera.ini and opens frmChoixUtil. Quitter ends the
' program, and FormClosing cancels user closes.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmNomMed
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' medecins is 1-based, while the list index starts at 0, because Load fills the list from
    ''' medecins(1) to medecins(nb_medecins). The selected entry is therefore medecins(SelectedIndex
    ''' + 1): index 0 gives medecins(1).
    ''' </summary>
    Private Sub boutonOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonOK.Click
        Dim rst As DAO.Recordset

        ' bFlagsuperUser is cleared on every OK, whichever branch follows.
        bFlagsuperUser = False
        If mode_teltarex Then
            ' This name opens frmCodeFENMENIA. Only a Tag of 1 sets num_medecin to 100. Any other
            ' value leaves without saving the choice or opening frmChoixUtil.
            If UCase(listmed.Text) = "FENMENIA" Then
                frmCodeFENMENIA.Show()
                ' frmCodeFENMENIA is shown modeless, so this loop blocks here while DoEvents keeps
                ' its controls responsive. Its Tag is read only after it is hidden.
                While frmCodeFENMENIA.Visible
                    System.Windows.Forms.Application.DoEvents()
                End While
                If CDbl(frmCodeFENMENIA.Tag) = 1 Then
                    verrouille_HPRIM = False
                    num_medecin = 100
                    deblocage_virtuel = True
                    frmCodeFENMENIA.Close()
                Else
                    frmCodeFENMENIA.Close()
                    Exit Sub
                End If

            Else
                ' Double quotes in a name are doubled so the quoted literal in the DAO query stays
                ' well-formed. A name O"B is sent as "O""B".
                RequeteSQL = "SELECT num from medecin_base WHERE nom = " & Chr(34) & Replace(medecins(listmed.SelectedIndex + 1).nom_med, Chr(34), Chr(34) & Chr(34)) & Chr(34) & " AND prenom = " & Chr(34) & Replace(medecins(listmed.SelectedIndex + 1).prenom_med, Chr(34), Chr(34) & Chr(34)) & Chr(34) & ";"

                rst = base_com.OpenRecordset(RequeteSQL)

                demarre_Teltarex()
                num_medecin = rst.Fields("num").Value
                rst.Close()
                rst = Nothing
            End If
        End If

        ' The list text has the form "nom prenom", as built in Load. Load reads DernierConnecté
        ' back to preselect the same entry next time.
        medecin_courant = listMed.Text
        Call AddToINI("Cabinet", "DernierConnecté", medecin_courant, chemin & "\Talmera.ini")

        frmChoixUtil.Show()
        ' FormClosing cancels every close the user asks for, this one too: hidden, the choice screen no longer
        ' comes back in front of the menu when another screen is hidden.
        Me.Hide()
        Me.Close()
    End Sub

    Private Sub boutonQuitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonQuitter.Click
        ' When teltarex.exe is running, the first visible matching window is brought to the front
        ' and maximized before the program ends.
        If trouve_process("teltarex.exe") Then
            ' recherche_fenetres fills liste_handles with nb_fen entries, indexed from 0 to nb_fen
            ' - 1.
            Call recherche_fenetres()
            Dim X0 As Integer
            Dim resultat As Integer
            Dim m_return_value As Integer
            For X0 = 0 To nb_fen - 1
                If IsWindowVisible(liste_handles(X0).no_hdl) <> 0 Then
                    ' GetWindowThreadProcessId writes the window's process id into m_return_value,
                    ' which is then compared with thread_trouve.
                    Call GetWindowThreadProcessId(liste_handles(X0).no_hdl, m_return_value)
                    If m_return_value = thread_trouve Then
                        resultat = SetForegroundWindow(liste_handles(X0).no_hdl)
                        resultat = ShowWindow(liste_handles(X0).no_hdl, SW_SHOWMAXIMIZED)
                        Exit For
                    End If
                End If
            Next
        End If

        End
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: database path, table names, opening the bases, physician
    ''' list, first-use check, then version and lock checks, cabinet name, list display and
    ''' preselection, and finally the folders. Each error handler resumes at one of the labels
    ''' between these steps.
    ''' </summary>
    Private Sub frmNomMed_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim rst_init As DAO.Recordset = Nothing
        Dim x As String
        Dim indice As Short

        ' affich_erreurBis handles errors 3024, 3044, 76 and 57 by asking for the mdb file and
        ' saving its folder. It then resumes at Recherche_cheminHPRIM, so the path read, ChDir,
        ' init_work and compaction run again with the new path.
        On Error GoTo affich_erreurBis
        nomBaseHPRIM = "hprim.mdb"

        Call Demarrage()

        boutonok.Focus()

Recherche_cheminHPRIM:
        cheminHPRIM = GetIni("HPRIM", "chemin", chemin & "\Talmera.ini")
        ' An empty INI entry falls back to the default folder.
        If cheminHPRIM.Length = 0 Then
            cheminHPRIM = "c:\teltarex\talmera"
        End If
        ChDir(cheminHPRIM)

        Call init_work(cheminHPRIM)

        compacte_base(cheminHPRIM & "\" & nomBaseHPRIM)

RechercheNomsTables:
        ' The handler is set again here because RechercheNomsTables is itself a Resume target.
        On Error GoTo affich_erreurBis

        ' These global names must be set before maj_base_hprim and ouverture_bases run.
        nomTableHPRIM = "hprim"
        nomTableHPRIMCORRESP = "hprimCorresp"
        NomTableMedCorresp = "medecinCorresp"
        NomTablePatCorresp = "patientCorresp"
        nomTableLaboHPRIM = "hprimLabo"
        nomTableCode = "tableCode"
        cheminFichierTemporaire = ""
        nomChampMessTraites = "messTraites2"
        nomChampTraite = "traite"
        nomContenu = "contenu"
        nomExtension = "extension"
        nomDate = "dateEnvoi"
        nom_num_teltarex = "num_hprim_data"
        nomChampConsulte = "consulte2"
        nomChampProp = "prop2"
        nomChampPatConnu = "pat_connu2"

        Call maj_base_hprim()

        Call ouverture_bases()

        If mode_teltarex Then
            ' In this mode the 16 INI physician slots are blanked, and nb_medecins is checked
            ' right after demarre_Teltarex.
            For i = 1 To 16
                Call AddToINI("Cabinet", "medecin" & i, "", chemin & "\Talmera.ini")
            Next i
            Call demarre_Teltarex()

            If nb_medecins = 0 Then
                MsgBox("Erreur fatale : la base ne comprend aucun médecin.", MsgBoxStyle.Critical)
                End
            End If
        End If

        If Not mode_teltarex Then

            ReDim medecins(0)
            nb_medecins = 0
            ' Slots holding "//" or nothing are skipped. Each other value is split at its first
            ' comma, so "DUPONT,Jean" gives nom "DUPONT" and prenom "Jean". pos keeps the slot
            ' number, and element 0 stays unused.
            For i = 1 To 16 'Pour tous les noms enregistrés dans le fichier INI
                x = GetIni("Cabinet", "medecin" & i, chemin & "\Talmera.ini")
                If x <> "//" And x <> "" Then
                    nb_medecins = nb_medecins + 1
                    ReDim Preserve medecins(nb_medecins)
                    medecins(nb_medecins).nom_med = Microsoft.VisualBasic.Left(x, InStr(x, ",") - 1)
                    medecins(nb_medecins).prenom_med = Mid(x, InStr(x, ",") + 1)
                    medecins(nb_medecins).pos = i
                End If
            Next i

            ' Without any INI name, row num = 1 of the code table becomes the only physician. An
            ' empty table jumps to pas_donnees, so first-use setup also runs outside teltarex
            ' mode.
            If nb_medecins = 0 Then
                RequeteSQL = "SELECT nom, prenom FROM [" & nomTableCode & "] WHERE num = 1;"
                rst_init = baseHPRIM.OpenRecordset(RequeteSQL)
                If rst_init.RecordCount = 0 Then GoTo pas_donnees
                nb_medecins = 1
                ReDim medecins(1)
                medecins(1).nom_med = videsinull(rst_init.Fields("nom"))

                medecins(1).prenom_med = videsinull(rst_init.Fields("prenom"))
                rst_init.Close()
                rst_init = Nothing
            End If
        End If

        If mode_teltarex Then

            RequeteSQL = "SELECT nom, prenom FROM [" & nomTableCode & "] WHERE num = 1;"
            rst_init = baseHPRIM.OpenRecordset(RequeteSQL)
            If rst_init.RecordCount = 0 Then GoTo pas_donnees
            ' A row whose nom and prenom are both null, or both empty after videsinull, leads to
            ' first-use setup. Any non-empty value skips it.
            If IsDbNull(rst_init.Fields("nom").Value) And IsDbNull(rst_init.Fields("prenom").Value) Then GoTo pas_donnees

            If videsinull(rst_init.Fields("nom")) <> "" Or videsinull(rst_init.Fields("prenom")) <> "" Then
            Else
pas_donnees:
                prem_util = True
                MsgBox("PREMIERE UTILISATION." & vbCrLf & "Nous allons vous demander un certain nombre d'informations." & vbCrLf & "Soyez aussi précis que possible, car de ces informations " & vbCrLf & "dépendra le bon fonctionnement du logiciel.", MsgBoxStyle.Information)
                ' ShowDialog already blocks until frmInfos closes, so the loop below normally ends
                ' at once.
                frmInfos.ShowDialog()

                While frmInfos.Visible
                    System.Windows.Forms.Application.DoEvents()
                End While
                frmInfos = Nothing
            End If
        End If

Rech_num_serie_Teltarex:

        ' This closes the recordset still open after the teltarex check or after a jump to
        ' pas_donnees, which skips the Close calls above. It stays Nothing when neither query ran.
        If Not rst_init Is Nothing Then
            rst_init.Close()
            rst_init = Nothing
        End If

        If mode_teltarex Then
            RequeteSQL = "SELECT [num_compte] FROM medecin_base WHERE num = 100;"
            rst_init = base_com.OpenRecordset(RequeteSQL)
            ' LCase makes the demo check ignore case. A demo account ends the program.
            If LCase(rst_init.Fields("num_compte").Value) = "démo" Then
                MsgBox("Teltarex est en mode de démonstration." & vbCrLf & "Vous devez d'abord le personnaliser pour pouvoir utiliser Talmera.", MsgBoxStyle.Critical)
                End
            End If

            numero_serie = rst_init.Fields("num_compte").Value

            rst_init.Close()
            rst_init = Nothing
Test_version_teltarex:

            RequeteSQL = "SELECT * FROM [" & nomTableCode & "];"
            Dim rst_version_Teltarex As DAO.Recordset
            rst_version_Teltarex = baseHPRIM.OpenRecordset(RequeteSQL)

            rst_version_Teltarex.MoveFirst()

Récup_version_teltarex_exe:

            ' The installed version is read before the code table's VersTeltarex field is compared
            ' with it or filled from it.
            version_Teltarex_exe = recup_version_teltarex_basecom()

            ' The first user to get here fills VersTeltarex from the installed version.
            If videsinull(rst_version_Teltarex.Fields("VersTeltarex")) = "" Then
                'kiekène remplit le champ sous base HPRIM
                RequeteSQL = "UPDATE [" & nomTableCode & "] SET VersTeltarex = " & CStr(version_Teltarex_exe) & ";"
                baseHPRIM.Execute(RequeteSQL)
                version_Teltarex_tab = version_Teltarex_exe
            Else
                'un premier user a déjà renseigné le champ sous base HPRIM

                version_Teltarex_tab = rst_version_Teltarex.Fields("VersTeltarex").Value

                ' Only the first two parts returned by extract_partie_version are concatenated and
                ' compared, so a difference in later parts does not open frmCodeMAJ. Whatever
                ' happens in frmCodeMAJ, the stored version is then set to the installed one.
                If extract_partie_version(1, version_Teltarex_tab) & extract_partie_version(2, version_Teltarex_tab) <> extract_partie_version(1, version_Teltarex_exe) & extract_partie_version(2, version_Teltarex_exe) Then
                    frmCodeMAJ.Show()
                    Me.Hide()
                    While frmCodeMAJ.Visible
                        System.Windows.Forms.Application.DoEvents()
                    End While
                    frmCodeMAJ.Close()
                    RequeteSQL = "UPDATE [" & nomTableCode & "] SET VersTeltarex = " & version_Teltarex_exe & ";"
                    baseHPRIM.Execute(RequeteSQL)
                    version_Teltarex_tab = version_Teltarex_exe
                End If
            End If

            rst_version_Teltarex.Close()
            rst_version_Teltarex = Nothing
        End If

Rech_verrouillage:

        RequeteSQL = "SELECT * FROM [" & nomTableCode & "] WHERE verrouTalmera = TRUE;"
        rst_init = baseHPRIM.OpenRecordset(RequeteSQL)

        ' Any row with verrouTalmera set asks for the unlock code.
        If rst_init.RecordCount > 0 Then

            ' The lock form is modeless and this form is hidden meanwhile. Load continues once the
            ' lock form closes.
            frmCodeTalmera.Show()

            Me.Hide()

            While frmCodeTalmera.Visible
                System.Windows.Forms.Application.DoEvents()
            End While
            frmCodeTalmera.Close()
        End If

        rst_init.Close()
        rst_init = Nothing

Rech_donneescabinet:

        On Error GoTo affich_erreurBis
        nom_cabinet = Recup_Cabinet()
        ' "//" counts as an empty cabinet name, as it does for the INI physician slots.
        If nom_cabinet = "//" Or nom_cabinet = "" Then
            frmNomCab.ShowDialog()
            While frmNomCab.Visible
                System.Windows.Forms.Application.DoEvents()
            End While
            frmNomCab = Nothing
        End If
Affiche_splash:
        ' DoEvents lets the message paint before the remaining work. maj_data, maj_patients and
        ' remplit_combo hold no code, but maj_data is where the 3356 handlers resume.
        MDIPrincipal.lmessage.Visible = True
        System.Windows.Forms.Application.DoEvents()
maj_data:

maj_patients:

remplit_combo:

        MDIPrincipal.lmessage.Visible = False

        If mode_teltarex Then
            ' frmbio's Load handler is called directly with no sender, then the form is hidden.
            frmbio.frmbio_Load(Nothing, New System.EventArgs())
            frmbio.Hide()
        End If

        listMed.Items.Clear()
        ' List entry i - 1 holds medecins(i), the mapping boutonOK_Click relies on.
        For i = 1 To nb_medecins
            listMed.Items.Add(medecins(i).nom_med & " " & medecins(i).prenom_med)
        Next i
Rech_num_medecin:

        num_medecin = CShort(GetIni("init", "num_medecin", chemin_slash & nom_exe & ".ini"))

        RequeteSQL = "SELECT nom, prenom FROM medecin_base WHERE num = " & CStr(num_medecin) & ";"
        rst_init = base_com.OpenRecordset(RequeteSQL)
        ' The loop stops at the first physician whose nom and prenom match the medecin_base row
        ' for num_medecin.
        For i = 1 To nb_medecins

            If rst_init.Fields("nom").Value = medecins(i).nom_med And rst_init.Fields("prenom").Value = medecins(i).prenom_med Then
                Exit For
            End If
        Next i
        rst_init.Close()
        rst_init = Nothing
Lecture_ini:

        ' This local shadows the global set by boutonOK_Click and holds the name it stored in
        ' DernierConnecté.
        Dim medecin_courant As String
        medecin_courant = GetIni("Cabinet", "DernierConnecté", chemin & "\Talmera.ini")

        If medecin_courant <> "" Then
            For indice = 0 To listMed.Items.Count - 1
                If VB6.GetItemString(listMed, indice) = medecin_courant Then listMed.SelectedIndex = indice
            Next indice
        End If

        ' When no entry matches the stored name, the first entry is selected.
        If listMed.Text = "" Then listMed.SelectedIndex = 0

ler_resultats_HPRIM:
        ' From here on, errors go to erreurHPRIM and then errbio instead of affich_erreurBis.
        On Error GoTo erreurHPRIM
        cheminDirHPRIM = GetIni("Options", "chemin_dest_HPRIM", chemin & "\Talmera.ini")
        ' The default folder is used only when GetIni returns Nothing.
        If cheminDirHPRIM Is Nothing Then
            cheminDirHPRIM = "C:\Teltarex\talmera\hprim"
        End If

        ChDir(cheminDirHPRIM)

bio_serv:
        On Error GoTo errbio
        cheminDirBioServ = GetIni("Options", "chemin_dest_BioServ", chemin & "\Talmera.ini")

        ' The BioServ default is only assigned, never passed to ChDir. ChDir runs only for a
        ' configured path.
        If cheminDirBioServ Is Nothing Then
            cheminDirBioServ = "C:\Teltarex\talmera\bioserv"
        Else
            ChDir(cheminDirBioServ)
        End If

sort:

        ' Activate brings the form forward again after the phases in which it was hidden.
        Me.Activate()
        Exit Sub

affich_erreurBis:

        ' Error 3356 resumes at RechercheNomsTables, skipping the path read, init_work and
        ' compaction.
        If Err.Number = 3356 Then
            Resume RechercheNomsTables
        End If

        If Err.Number = 3024 Or Err.Number = 3044 Or Err.Number = 76 Or Err.Number = 57 Then
            'Recherche le répertoire racine
            With New OpenFileDialog
                .DefaultExt = ".mdb"
                .Filter = "hprim.mdb(*.mdb)|*.mdb*"
                .Title = "Recherche de la base " & nomBaseHPRIM
                ' Cancelled, the program ends, as the folder chooser's Cancel does for this search.
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then End

                cheminHPRIM = System.IO.Path.GetDirectoryName(.FileName)
            End With

            Call AddToINI("HPRIM", "chemin", cheminHPRIM, chemin & "\Talmera.ini")
            Resume Recherche_cheminHPRIM
        End If

affich_erreur:
        ' Any other error shows its number and text and leaves Load at once, so the remaining
        ' steps do not run.
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Critical, "Form_Load (frmNomMed)")
        Exit Sub

erreurHPRIM:

        If Err.Number = 3356 Then
            Resume maj_data
        End If

        ' The chosen folder is saved even when it is empty. A non-empty path retries the HPRIM
        ' step, and an empty one moves on to bio_serv.
        If Err.Number = 3024 Or Err.Number = 3044 Or Err.Number = 76 Or Err.Number = 52 Then
            With New FolderBrowserDialog
                .Description = "Détermination du dossier de récupération en mode HPRIM"
                .ShowDialog()

                cheminDirHPRIM = .SelectedPath
            End With
            Call AddToINI("Options", "chemin_dest_HPRIM", cheminDirHPRIM, chemin & "\Talmera.ini")
            If cheminDirHPRIM <> "" Then
                Resume ler_resultats_HPRIM
            Else
                Resume bio_serv
            End If
        End If
        ' Errors other than those listed leave Load without a message.
        Exit Sub

errbio:

        If Err.Number = 3356 Then
            Resume maj_data
        End If

        ' Same handling for BioServ: a non-empty path retries bio_serv, and an empty one goes to
        ' sort, which activates the form and exits.
        If Err.Number = 3024 Or Err.Number = 3044 Or Err.Number = 76 Or Err.Number = 52 Then
            With New FolderBrowserDialog
                .Description = "Détermination du dossier de récupération en mode BioServeur"
                .ShowDialog()

                cheminDirBioServ = .SelectedPath
            End With

            Call AddToINI("Options", "chemin_dest_BioServ", cheminDirBioServ, chemin & "\Talmera.ini")
            If cheminDirBioServ <> "" Then
                Resume bio_serv
            Else
                Resume sort
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only UserClosing is cancelled, and that includes this.Close() in boutonOK_Click. Other close
    ''' reasons keep the Cancel value they arrived with, and the program itself ends through End.
    ''' </summary>
    Private Sub frmNomMed_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        If UnloadMode = CloseReason.UserClosing Then
            Cancel = True
        End If

        eventArgs.Cancel = Cancel
    End Sub
End Class
