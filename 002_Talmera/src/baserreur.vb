' Reports software errors and keeps a running log for the application. Each reporting routine
' builds a message, adds the names of the active form and control when they can be read, and then
' sends it to one or more outputs: the log file, an on-screen message box, and a text box
' registered through init_tmessage. The log is written to the file on handle 1 (journal.tmp),
' which init_journal must open before ecr_journal is used. copy_journal_tmp appends that temporary
' file to journal.txt and reopens it empty. Option Compare Text makes string comparisons
' case-insensitive, so "frmmdi" also matches a form named "FrmMdi".
Option Compare Text

Module baserreur

#Region "MsgDefaut"
    Sub MsgDefaut( _
                  ByRef s_msg As String, _
                 Optional ByRef s_complement As String = "", _
                 Optional ByRef s_titre As String = "Erreur Logiciel Teltarex", _
                 Optional ByRef FlgMsgBox As Boolean = True, _
                 Optional ByRef FlgJournal As Boolean = True, _
                 Optional ByRef FlgTMessage As Boolean = True, _
                 Optional ByRef FlgFinPgm As Boolean = True _
                     )

        Dim stemsg As String
        Dim Sform As String
        Dim SChamp As String

        ' The complement comes before the main text. For example, complement "Import" and message
        ' "File missing" give "Import", a line break, then "File missing".
        stemsg = s_msg
        If s_complement <> "" Then
            stemsg = s_complement & vbCrLf & stemsg
        End If

        Sform = ""

        ' When no form is active, the form details are skipped and the message is still reported.
        If System.Windows.Forms.Form.ActiveForm Is Nothing Then
            ' pas de form
        Else
        ' Error trapping is turned off only at the line after the If block. A name that cannot be
        ' read leaves "????" in SChamp, because the failed assignment is skipped.
        On Error Resume Next
        SChamp = "????"
        SChamp = System.Windows.Forms.Form.ActiveForm.Name
        Sform = Sform & "Screen.ActiveForm: " & SChamp & "  "

        SChamp = "????"
        SChamp = System.Windows.Forms.Form.ActiveForm.ActiveControl.Name
        Sform = Sform & "Screen.ActiveForm.ActiveControl: " & SChamp & "  "

        Dim ind As Short
        ' When more than one form is open, the loop walks OpenForms from the last index down and
        ' stops on the form named frmmdi. ind then points to it for the ActiveControl lookup.
        If TestFormChargee("frmmdi") Then
            For ind = System.Windows.Forms.Application.OpenForms.Count - 1 To 0 Step -1
                If System.Windows.Forms.Application.OpenForms.Item(ind).Name = "frmmdi" Then Exit For
            Next
            'FrmMdi
            Sform = Sform & vbCrLf
            SChamp = "????"
            SChamp = System.Windows.Forms.Form.ActiveForm.Name
            Sform = Sform & "FrmMdi.ActiveForm: " & SChamp & "  "

            SChamp = "????"
            SChamp = System.Windows.Forms.Application.OpenForms.Item(ind).ActiveControl.Name
            Sform = Sform & "FrmMdi.ActiveControl: " & SChamp & "  "
        End If
        End If


        On Error GoTo 0

        If Sform <> "" Then
            Sform = Sform & vbCrLf
        End If

        ' All four flags default to True. A bare call therefore logs the error, shows it in the
        ' text box and a message box, and then calls FinPgm.
        If FlgJournal = True Then
            AjouteJournal(Sform & stemsg & vbCrLf, True)
        End If
        If FlgTMessage = True Then

            ajout_tmessage(stemsg & vbCrLf & Sform)
        End If
        If FlgMsgBox = True Then

            MsgBox(stemsg, MsgBoxStyle.Exclamation, s_titre)
        End If
        If FlgFinPgm = True Then

            FinPgm()
        End If

    End Sub
#End Region
#Region "MssgErreur"
    ''' <summary>
    ''' Unlike MsgDefaut, this routine does not stop the program by default. It also leaves out form
    ''' or control labels whose names are empty, instead of showing "????".
    ''' </summary>
    Sub MssgErreur( _
              ByVal sMessageErreur As String, _
              Optional ByVal FlgMsgBox As Boolean = True, _
             Optional ByVal FlgJournal As Boolean = True, _
              Optional ByVal FlgFinPgm As Boolean = False)

        Dim Sform As String
        Dim SChamp As String
        Dim smsg As String

        ' The whole routine runs with errors ignored, so a failure while reading form names does
        ' not stop the report.
        On Error Resume Next
        If FlgJournal = True Then
            Sform = ""
            SChamp = ""
            If System.Windows.Forms.Form.ActiveForm Is Nothing = False Then SChamp = System.Windows.Forms.Form.ActiveForm.Name
            If SChamp <> "" Then
                Sform = Sform & "Screen.ActiveForm: " & SChamp & "  "
            End If

            SChamp = ""
            If System.Windows.Forms.Form.ActiveForm Is Nothing = False Then
                If System.Windows.Forms.Form.ActiveForm.ActiveControl Is Nothing = False Then
                    SChamp = System.Windows.Forms.Form.ActiveForm.ActiveControl.Name
                End If
            End If
            If SChamp <> "" Then
                Sform = Sform & "Screen.ActiveForm.ActiveControl: " & SChamp & "  "
            End If

            If Sform <> "" Then
                Sform = Sform & vbCrLf
            End If

            Sform = Sform & AjouteCrLf(sMessageErreur)
            ' When the program is about to stop, the same "ARRET DU PROGRAMME" marker is added to
            ' both the log entry and the message box text.
            If FlgFinPgm = True Then
                Sform = Sform & vbCrLf & "ARRET DU PROGRAMME" & vbCrLf
            End If
            AjouteJournal(Sform, True)
        End If

        If FlgMsgBox = True Then
            smsg = AjouteCrLf(sMessageErreur)
            If FlgFinPgm = True Then
                smsg = smsg & vbCrLf & "ARRET DU PROGRAMME" & vbCrLf
            End If

            MsgBox(smsg, MsgBoxStyle.Exclamation, "Erreur Logiciel Teltarex")
        End If

        If FlgFinPgm = True Then

            FinPgm()
        End If

    End Sub
#End Region
#Region "LibelleErr"


    ''' <summary>
    ''' The text is built from the current Err object, so call this before Err is cleared or
    ''' overwritten.
    ''' </summary>
    Function LibelleErr() As String
        LibelleErr = "Erreur n° " & Err().Number & "   " & Err().Description
    End Function

    Function LibelleErrDao() As String
        LibelleErrDao = "Erreur Dao n° " & Err().Number & "   " & Err().Description
    End Function
#End Region
#Region "msg_defaut"
    Public Sub msg_defaut(ByRef s As String, _
         Optional ByRef s1 As Object = Nothing, _
         Optional ByRef Titre As Object = Nothing, _
         Optional ByRef f As Object = Nothing)

        Dim smsg As String
        Dim Sform As String
        Dim SChamp As String
        Dim ssmag As String
        Dim Stitre As String
        Dim Fmsgbox As Boolean

        ' Each optional argument falls back in turn. With no Titre, the title is s1. If s1 is also
        ' missing or empty, the fixed default title is used.
        If IsNothing(s1) Then
            ssmag = ""
        Else
            ssmag = CStr(s1)
        End If

        If IsNothing(Titre) Then
            Stitre = ssmag
        Else
            Stitre = CStr(Titre)
        End If

        If Stitre = "" Then
            Stitre = "Erreur Logiciel Teltarex"
        End If

        If IsNothing(f) Then
            Fmsgbox = True
        Else
            ' f is converted implicitly to Boolean. It decides only whether a message box is
            ' shown, because logging always happens.
            Fmsgbox = f
        End If

        ' The text box receives only the bare message. The log receives the message with s1 added
        ' in front and the form and control details.
        ajout_tmessage(s)


        smsg = s
        If ssmag <> "" Then
            smsg = ssmag & vbCrLf & smsg
        End If

        Sform = ""
        SChamp = ""
        If System.Windows.Forms.Form.ActiveForm Is Nothing = False Then SChamp = System.Windows.Forms.Form.ActiveForm.Name
        If SChamp <> "" Then
            Sform = Sform & "Form active: " & SChamp & "  "
        End If

        SChamp = ""
        If System.Windows.Forms.Form.ActiveForm Is Nothing = False Then
            If System.Windows.Forms.Form.ActiveForm.ActiveControl Is Nothing = False Then
                SChamp = System.Windows.Forms.Form.ActiveForm.ActiveControl.Name
            End If
        End If

        If SChamp <> "" Then
            Sform = Sform & "Control actif: " & SChamp
        End If

        If Sform <> "" Then
            Sform = Sform & vbCrLf
        End If

        ecr_journal(smsg & vbCrLf & Sform)

        If Fmsgbox = True Then
            MsgBox(smsg, MsgBoxStyle.Exclamation, Stitre)

        End If
    End Sub
#End Region
#Region "erreur"
    Public Function erreur() As String
        erreur = "Erreur: " & num_err & "  " & description_err
    End Function
#End Region
#Region "sp_arret"
    Sub sp_arret( _
            Optional ByRef f1 As Object = Nothing, _
            Optional ByRef s1 As Object = Nothing)


        Dim id_arret As Short
        If IsNothing(f1) Then
            id_arret = 1
        Else
            ' With no f1 the mode is 1, which is a full stop.
            id_arret = f1
        End If

        Dim FORM As String

        On Error Resume Next
        ' The first assignment keeps at least the form name if the control lookup on the next
        ' statement fails. If there is no active form, both statements fail and FORM stays empty.
        FORM = " - Form: " & System.Windows.Forms.Form.ActiveForm.Name
        FORM = " - Form: " & System.Windows.Forms.Form.ActiveForm.Name & vbCrLf & _
               " - Control: " & System.Windows.Forms.Form.ActiveForm.ActiveControl.Name

        On Error GoTo 0
        FORM = "Erreur logiciel           (SP ARRET)" & vbCrLf & vbCrLf & FORM

        If IsNothing(s1) = False Then

            FORM = FORM & vbCrLf & "+ " & s1
        End If

        ' Mode 1 logs, shows a box, and breaks into the debugger when flg_debug is set. Mode 2
        ' logs and shows a box. Mode 3 only logs. Any other value does nothing.
        Select Case id_arret
            Case 1
                FORM = FORM & vbCrLf & vbCrLf & "Arret logiciel"

                ecr_journal("sp_arret ( id_arret) : " & FORM & "  " & Str(id_arret))

                MsgBox(FORM, MsgBoxStyle.Exclamation, gtitre)

                If flg_debug = True Then
                    Stop
                End If
            Case 2
                ecr_journal("sp_arret ( id_arret_message) : " & FORM & "  " & Str(id_arret))
                MsgBox(FORM, MsgBoxStyle.Exclamation, gtitre)

            Case 3
                ecr_journal("sp_arret ( id_arret_continue) : " & FORM & "  " & Str(id_arret))

        End Select
    End Sub
#End Region
#Region "gestion_arret"
    Sub gestion_arret( _
                             ByRef s1 As Object, _
                             ByRef s2 As Object, _
                             ByRef s3 As Object)

        Dim i As Object
        ' The mode is passed as a Short inside an Object, to match sp_arret's optional Object
        ' parameter. Value 1 selects the full stop path.
        i = CShort(1)
        sp_arret( _
                 i, _
                 "Arret du programme " & _
                 vbCrLf & "  - Ecran: " & s1 & _
                 vbCrLf & "  - sub : " & s2 & _
                 vbCrLf & "  - " & s3)

    End Sub
#End Region
#Region "close_tmessage"
    Sub close_tmessage()
        ' After this, ajout_tmessage calls fail inside their Try and are silently dropped.
        tmessage = Nothing
    End Sub
#End Region
#Region "init_tmessage"
    Sub init_tmessage(ByRef c As System.Windows.Forms.TextBox)
        tmessage = c
        ' Registering a text box also clears its previous contents.
        tmessage.Text = ""
    End Sub
#End Region
#Region "ajout_tmessage"
    Sub ajout_tmessage(ByRef s As String)

        Try
            ' Each entry is stamped with the current time. Refresh repaints the text box
            ' immediately so the line shows even while the UI thread is busy. Any failure, such as
            ' no registered text box, is swallowed.
            tmessage.Text = tmessage.Text & TimeString & " : " & s & vbCrLf
            tmessage.Refresh()
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "s_err_frm"
    Function s_err_frm(ByRef num As Object) As String
        On Error Resume Next
        ' The two "00" formats pad to two digits. A table number of 7 becomes "07".
        s_err_frm = vbCrLf & "*****  Err " & frm_child_courante.num_sp _
                    & " - " & frm_child_courante.num_base _
                    & Format(frm_child_courante.num_table, "00") _
                     & " - " & Format(num, "00") & " ******" & vbCrLf
    End Function
#End Region
#Region "copy_journal_tmp"
    Sub copy_journal_tmp(Optional ByRef f_journal As Object = Nothing)
        Dim chaine As String
        Dim num_fichier As Short
        Dim flg_copy As Boolean

        chaine = ""

        If IsNothing(f_journal) Then
            ' Passing any argument forces the copy. With no argument, the flg_journal setting
            ' decides.
            flg_copy = flg_journal
        Else
            flg_copy = True
        End If

        On Error Resume Next
        ' Handle 1 is closed first, so the temporary log can be reopened for reading. The error
        ' from closing a handle that is not open is ignored.
        FileClose(1)
        On Error GoTo 0

        If flg_copy = True Then
            FileOpen(1, chemin & "\journal.tmp", OpenMode.Input)
            ' FreeFile is called after handle 1 is reopened, so it returns a different number for
            ' journal.txt.
            num_fichier = FreeFile()
            FileOpen(num_fichier, chemin & "\journal.txt", OpenMode.Append)

            Do While EOF(1) = False
                chaine = LineInput(1)
                PrintLine(num_fichier, chaine)
            Loop
            FileClose(num_fichier)
            FileClose(1)
        End If
        ' Error trapping stays off until the end. A failed delete or reopen is not reported, and
        ' ecr_journal writes will then fail silently too.
        On Error Resume Next
        Kill(chemin & "\journal.tmp")

        ' Handle 1 is reopened for appending, so ecr_journal continues writing into a fresh, empty
        ' journal.tmp.
        FileOpen(1, chemin & "\journal.tmp", OpenMode.Append)

    End Sub
#End Region
#Region "init_journal"
    Sub init_journal()
        Dim n As Short
        FileClose(1)
        ' Opening for Append creates journal.tmp if it is missing. This lets copy_journal_tmp open
        ' it for input without failing, and moves any entries left from the previous run into
        ' journal.txt.
        FileOpen(1, chemin & "\journal.tmp", OpenMode.Append)

        copy_journal_tmp(True)

        n = FreeFile()
        FileOpen(n, chemin & "\journal.txt", OpenMode.Append)


        PrintLine(n)
        PrintLine(n, "*********" & Today & " " & TimeOfDay & " - Début du logiciel ******")

        FileClose(n)

    End Sub
#End Region
#Region "ecr_journal"
    Sub ecr_journal(ByRef s As String)
        On Error Resume Next
        ' Errors are ignored, so entries are lost without notice if handle 1 has not been opened
        ' by init_journal.
        PrintLine(1, "- - - - -" & Today & " " & TimeOfDay & "- - - - -" & vbCrLf & s & vbCrLf)

    End Sub
#End Region

End Module
