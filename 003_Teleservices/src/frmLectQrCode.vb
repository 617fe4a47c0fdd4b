' Reads a 2D code that a scanner types into tbQrCode, and extracts either a prescription
' identifier or a medicine's code, expiry date and lot. The first text change starts LireQrCode on
' a background thread. That thread waits until enough characters have arrived, passes the text
' through traduirecodebarre, parses it and, on success, runs majIdPresc through locSync.Invoke so
' the owning form can read the public result fields. bloqueChangeText keeps later keystrokes from
' starting more threads. Showing the window again clears the text and flag and increments
' generationLecture, so any pending reader exits.
Imports Teleservices.Structures_publiques_services
Imports System

Public Class frmLectQrCode

    ''' <summary>
    ''' Selects the format LireQrCode waits for and parses; set type before the window is shown,
    ''' since the reader checks it as soon as text arrives.
    ''' </summary>
    Enum typeLecture
        ePrescription
        Medicament
    End Enum

    ''' <summary>
    ''' The result fields idPresc, cip, datePeremption and numeroLot are filled by LireQrCode and
    ''' are meant to be read from the majIdPresc callback; idPresc is cleared on each show, and the
    ''' three medicine fields are cleared at the start of each medicine parse.
    ''' </summary>
    Public idPresc As String
    Public cip As String
    Public datePeremption As String
    Public numeroLot As String
    ''' <summary>
    ''' Set True by the first TextChanged so that only one reader thread starts per showing;
    ''' VisibleChanged sets it back to False.
    ''' </summary>
    Public bloqueChangeText As Boolean = False

    ''' <summary>
    ''' Runs on the thread that owns locSync after a successful read; when Nothing, results are only
    ''' stored in the fields.
    ''' </summary>
    Public majIdPresc As BasicCallbackMethode = Nothing
    Public type As typeLecture

    ''' <summary>
    ''' Must be set whenever majIdPresc is set, because Invoke is called on it.
    ''' </summary>
    Public locSync As Form

    ''' <summary>
    ''' Incremented on each show; a reader keeps the value it started with and returns once the two
    ''' differ, so a reader from an earlier showing never parses newer text.
    ''' </summary>
    Private generationLecture As Integer = 0

    ''' <summary>
    ''' Hiding raises VisibleChanged with Visible False, which does nothing; the reset happens on
    ''' the next show.
    ''' </summary>
    Private Sub frmLectQrCode_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Me.Visible = False
    End Sub

    Private Sub frmLectQrCode_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        idPresc = ""
        tbQrCode.Focus()
    End Sub

    ''' <summary>
    ''' Takes the leading run of letters, digits and spaces, removes it from str (passed ByRef) and
    ''' returns it. Example: "AB 12"",x" returns "AB 12" and leaves str as """,x"; if the first
    ''' character is a quote, the result is empty and str is unchanged.
    ''' </summary>
    Private Function lireChaine(ByRef str As String) As String
        Dim sortie As String
        sortie = ""
        For i As Integer = 0 To str.Length - 1
            If Char.IsLetter(str.Chars(i)) Or Char.IsDigit(str.Chars(i)) Or str.Chars(i) = " " Then
                sortie &= str.Chars(i)
            Else
                Exit For
            End If
        Next
        str = str.Substring(sortie.Length)
        Return sortie
    End Function

    ''' <summary>
    ''' Takes a leading number: an optional '-' only in first position, then digits, with ',' and
    ''' '.' accepted after the first character. Example: "-1.5x" returns "-1.5" and leaves str as
    ''' "x".
    ''' </summary>
    Private Function lireNombre(ByRef str As String) As String
        Dim sortie As String
        sortie = ""
        For i As Integer = 0 To str.Length - 1
            If Char.IsDigit(str.Chars(i)) Or (i = 0 And str.Chars(i) = "-") Or (i > 0 And str.Chars(i) = ",") Or (i > 0 And str.Chars(i) = ".") Then
                sortie &= str.Chars(i)
            Else
                Exit For
            End If
        Next
        str = str.Substring(sortie.Length)
        Return sortie
    End Function

    Public Sub LireQrCode()

        ' The reader waits 1.5 s, then polls every 100 ms until at least 326 characters have
        ' arrived. There is no timeout, but the wait ends when the window is shown again.
        Dim maGeneration As Integer = generationLecture
        If type = typeLecture.ePrescription Then
            System.Threading.Thread.Sleep(1500)
            While tbQrCode.Text.Length < 326
                If generationLecture <> maGeneration Then
                    Return
                End If
                Dim longueurCode As Integer
                longueurCode = tbQrCode.Text.Length
                System.Threading.Thread.Sleep(100)
            End While
        End If

        ' A medicine code only has to reach 32 characters, and there is no initial delay.
        If type = typeLecture.Medicament Then
            While tbQrCode.Text.Length < 32
                If generationLecture <> maGeneration Then
                    Return
                End If
                System.Threading.Thread.Sleep(100)
            End While
        End If

        ' Checked again after the waits, because the window may have been shown again between the
        ' last poll and here.
        If generationLecture <> maGeneration Then
            Return
        End If

        Try
            Dim codeB As String = tbQrCode.Text
            Dim decodeCodeB As String = traduirecodebarre(tbQrCode.Text)
            If Me.type = typeLecture.ePrescription Then
                ' If the raw text already starts with the {"S":{"V": prefix but the translated
                ' text does not, the raw text is parsed instead.
                If tbQrCode.Text.Substring(0, "{""S"":{""V"":".Length) = "{""S"":{""V"":" And decodeCodeB.Substring(0, "{""S"":{""V"":".Length) <> "{""S"":{""V"":" Then
                    decodeCodeB = tbQrCode.Text
                End If
                Dim pos As Integer
                ' pos + 4 skips the three-character "V" key and its colon, so lireNombre starts at
                ' the value. pos > 0 means a key at index 0 or a missing key (-1) skips the
                ' version check.
                pos = decodeCodeB.IndexOf("""V""")
                If pos > 0 Then
                    Dim valeur As String
                    Dim str As String
                    str = decodeCodeB.Substring(pos + 4)
                    valeur = lireNombre(str)
                    Dim version As Double
                    version = CDbl(valeur)
                    If version <> 2 Then
                        Dim message As String
                        message = "Les données du code 2D ne sont pas exploitables : numéro de version " & CStr(version) & " incompatible"
                        MsgBox(message)
                        ePrescription.logEPrescription(message, "", "lire", "PR_L_NRS")
                        Return
                    End If
                End If

                Dim posN As Integer
                ' posN + 5 also skips the opening quote of the string value, so for "N":"ABC"
                ' lireChaine starts at A.
                posN = decodeCodeB.IndexOf("""N""")
                If posN > 0 Then
                    Dim valeur As String
                    Dim str As String
                    str = decodeCodeB.Substring(posN + 5)
                    valeur = lireChaine(str)
                    ' A short name only produces a message and a log entry; parsing continues.
                    If valeur.Length < 90 Then
                        Dim message As String
                        message = "Les données du code 2D ne sont pas exploitables : nom du patient doit etre au minimum de 90 caractères (ici : " & CStr(valeur.Length) & " )"
                        MsgBox(message)
                        ePrescription.logEPrescription(message, "", "lire", "PR_L_CTR")
                    End If
                End If
                Dim posP As Integer
                ' The search starts at posN, so a "P" key placed before the name is not found.
                posP = decodeCodeB.IndexOf("""P""", posN)
                If posP > 0 Then
                    Dim valeur As String
                    Dim str As String
                    str = decodeCodeB.Substring(posP + 5)
                    valeur = lireChaine(str)
                    If valeur.Length < 90 Then
                        Dim message As String
                        message = "Les données du code 2D ne sont pas exploitables : prénom du patient doit etre au minimum de 90 caractères (ici : " & CStr(valeur.Length) & " )"
                        MsgBox(message)
                        ePrescription.logEPrescription(message, "", "lire", "PR_L_CTR")
                    End If
                End If

                Dim posID As Integer
                posID = decodeCodeB.IndexOf("""ID""")

                If posID > 0 Then
                    Dim str As String
                    ' posID + 6 skips "ID", the colon and the opening quote.
                    str = decodeCodeB.Substring(posID + 6)
                    idPresc = lireChaine(str)
                End If

                ' Exactly 18 characters are required. Without an "ID" key, idPresc keeps the empty
                ' value set on show and the message is displayed.
                If idPresc.Length = 18 Then
                    If majIdPresc <> Nothing Then
                        ' Invoke runs the callback on locSync's thread and blocks this reader
                        ' until it returns.
                        locSync.Invoke(majIdPresc)
                    End If
                Else
                    Dim message As String
                    message = "Les données du code 2D ne sont pas exploitables : id prescription " & idPresc & _
                         " incompatible (longeur 18 caractères)"
                    MsgBox(message)
                    Return
                End If

            ElseIf type = typeLecture.Medicament Then
                ' Cleared so that values from an earlier read cannot be reported for this one.
                cip = ""
                datePeremption = ""
                numeroLot = ""

                ' If the first 16 raw characters are numeric but the translated ones are not, the
                ' raw text is used.
                If IsNumeric(tbQrCode.Text.Substring(0, 16)) And Not IsNumeric(decodeCodeB.Substring(0, 16)) Then
                    decodeCodeB = tbQrCode.Text
                End If

                ' Mid$ is 1-based. Each step reads a two-character identifier, then a fixed-length
                ' field: 01 takes 14 characters, 17 and 10 take 6 each, and any other identifier
                ' only advances pos by 2. Example: "0112345678901234" & "17" & "123456" gives cip
                ' "12345678901234" and datePeremption "123456"; pos ends at 25 against a length of
                ' 24, so the loop stops.
                Dim pos As Integer = 1
                While pos < decodeCodeB.Length
                    Dim id As String
                    id = Mid$(decodeCodeB, pos, 2)
                    pos += 2
                    If id = "01" Then
                        cip = Mid$(decodeCodeB, pos, 14)
                        pos += 14
                    ElseIf id = "17" Then
                        datePeremption = Mid$(decodeCodeB, pos, 6)
                        pos += 6
                    ElseIf id = "10" Then
                        numeroLot = Mid$(decodeCodeB, pos, 6)
                        pos += 6
                    End If
                End While
                ' The callback runs only when a cip value was found.
                If cip.Length > 0 Then
                    If majIdPresc <> Nothing Then
                        locSync.Invoke(majIdPresc)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception, such as a Substring past the end or CDbl on a non-number, is only
            ' shown to the user; no callback runs.
            MsgBox("Les données du code 2D ne sont pas exploitables : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Only the first change after a reset starts a thread; that reader then polls the growing text
    ''' on its own.
    ''' </summary>
    Private Sub tbQrCode_TextChanged(sender As Object, e As EventArgs) Handles tbQrCode.TextChanged
        If bloqueChangeText Then
            Return
        End If
        bloqueChangeText = True
        Dim monTh As System.Threading.Thread
        monTh = New System.Threading.Thread(AddressOf Me.LireQrCode)
        ' A background thread does not keep the process alive at exit.
        monTh.IsBackground = True
        monTh.Start()
    End Sub

    ''' <summary>
    ''' Translates the input one character at a time through a fixed substitution table, and marks
    ''' each unlisted character as "?" &amp; its code &amp; "?". Select Case uses the first matching
    ''' Case, so the order of the Cases decides any character listed twice.
    ''' </summary>
    Public Shared Function traduirecodebarre(ByVal entree As String) As String
        Dim caract, Retour As String
        Dim i As Integer
        Retour = ""
        caract = ""
        For i = 1 To Len(entree)
            caract = Mid(entree, i, 1)
            Select Case caract
                Case "¨"
                    Retour &= "{"
                Case "£"
                    Retour &= "}"
                Case "%"
                    Retour &= """"
                Case "b" To "l", "n" To "p", "r" To "v", "x" To "y"
                    Retour = Retour & caract
                Case "a"
                    Retour = Retour & "q"
                Case "m"
                    Retour = Retour & ";"
                Case ","
                    Retour = Retour & "m"
                Case "q"
                    Retour = Retour & "a"
                Case "w"
                    Retour = Retour & "z"
                Case "z"
                    Retour = Retour & "w"
                Case "B" To "L", "N" To "P", "R" To "V", "X" To "Y"
                    Retour = Retour & caract
                Case "M"
                    Retour &= ":"
                Case "Q"
                    Retour &= "A"
                Case "W"
                    Retour &= "Z"
                Case "Z"
                    Retour &= "W"
                Case ";"
                    Retour &= ","
                Case "?"
                    Retour &= "M"
                Case "é"
                    Retour = Retour & "2"
                Case "=", "+", ","
                    Retour &= caract

                Case Else
                    ' For characters above 127, Asc returns the code in the current ANSI code
                    ' page.
                    Select Case Asc(caract)
                        Case 32
                            Retour = Retour & " "
                        Case 33
                            Retour = Retour & "/"
                        Case 34
                            Retour = Retour & "3"
                        Case 38
                            Retour = Retour & "1"
                        Case 39
                            Retour = Retour & "4"
                        Case 40
                            Retour = Retour & "5"
                        Case 41
                            Retour = Retour & "-"
                        Case 45
                            Retour = Retour & "6"
                        Case 48
                            Retour = Retour & ")"
                        Case 49
                            Retour = Retour & "!"
                        Case 50
                            Retour = Retour & "@"
                        Case 51
                            Retour = Retour & "#"
                        Case 52
                            Retour = Retour & "$"
                        Case 53
                            Retour = Retour & "%"
                        Case 55
                            Retour = Retour & "&"
                        Case 56
                            Retour = Retour & "*"
                        Case 58
                            Retour = Retour & "."
                        Case 59
                            Retour = Retour & ","
                        Case 95
                            Retour = Retour & "8"
                        Case 224
                            Retour = Retour & "0"
                        Case 231
                            Retour = Retour & "9"
                        Case 232
                            Retour = Retour & "7"
                        Case 233
                            Retour = Retour & "2"
                        Case 249
                            Retour = Retour & "'"
                        Case Else
                            ' Example: a tab character (code 9) becomes "?9?".
                            Retour &= "?" & Asc(caract) & "?"
                    End Select
            End Select
        Next i
        Return Retour
    End Function

    ''' <summary>
    ''' The text is cleared while bloqueChangeText is still True, so clearing it does not start a
    ''' reader. generationLecture is incremented before the flag is released, so an old reader stops
    ''' before a new one can start.
    ''' </summary>
    Private Sub frmLectQrCode_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            idPresc = ""
            tbQrCode.ForeColor = Color.White
            tbQrCode.Text = ""
            tbQrCode.Focus()
            ' Centers the form on the primary screen; for example, a width of 1920 and a form
            ' width of 400 give Left = 760.
            Me.Left = Screen.PrimaryScreen.Bounds.Width / 2 - Me.Width / 2
            Me.Top = Screen.PrimaryScreen.Bounds.Height / 2 - Me.Height / 2
            generationLecture += 1
            bloqueChangeText = False
        End If
    End Sub

    Private Sub tbQrCode_KeyDown(sender As Object, e As KeyEventArgs) Handles tbQrCode.KeyDown

    End Sub
End Class
