' Keeps the program's shared date, time and constant globals up to date and provides small helpers
' around them. MajDateEtHeureJour derives the day-of-week and phase flags from sDateJour through
' CalculIdPhase, and InitConst must run before CalculTime so that FrequenceClock and OffsetTimer
' are set. The performance-counter functions share FrequenceClock; CalculTime also keeps the
' private field ac, the last time it returned, to catch a clock going backwards. The other helpers
' manage open forms, status messages, per-control font sizes stored in an ini file, count-prefixed
' integer lists, printer lines and debug string comparison. Option Compare Text makes every string
' "=" and "<>" here case-insensitive, including form names, day names and the printer BF code.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing
Imports System.Drawing.Printing
Imports System
Imports System.Runtime.InteropServices


Partial Module BasSysteme

    'Variables de travail concernant le temps


    Private ac As Decimal

    'GESTION DES DATES ET HEURES
    Public Sub MajDateEtHeureJour()
        sDateSysteme = VB6.Format(Now, "dd/mm/yyyy") 'l'heure du systeme
        'Pour permettre de modifier la date du système pour les graphiques
        If sDateJour = "" Then sDateJour = sDateSysteme
        ' A date already held in sDateJour is kept, so the working date can differ from the system
        ' date; it is only normalised to dd/mm/yyyy.
        sDateJour = VB6.Format(sDateJour, "dd/mm/yyyy")
        sHeureJour = VB6.Format(TimeString, "hh:mm:ss")
        sDateJourHeure = sDateJour & " " & sHeureJour
        sDateJourDetail = VB6.Format(sDateJour, " d mmmm yyyy")

        Dim ch As String
        ' The weekday comes out as a French day name, and Option Compare Text lets "Samedi" match
        ' "samedi"; six letters are enough to tell Sunday apart.
        ch = VB6.Format(sDateJour, "Dddd dd mmmm yyyy")
        FlgDateSamedi = (Left(ch, 6) = "samedi")
        FlgDateDimanche = (Left(ch, 6) = "dimanc")
        FlgPhaseEuro = (CalculIdPhase(sDateJour) = 2)
    End Sub

    ''' <summary>
    ''' Returns 0 for dates before 01/01/2002 and 2 from then on; a value CDate cannot parse jumps
    ''' to erreur, leaving the initial -1.
    ''' </summary>
    Function CalculIdPhase(ByVal VDate As Object) As Short
        CalculIdPhase = -1
        On Error GoTo erreur

        If CDate(VDate) < CDate("01/01/2002") Then
            CalculIdPhase = 0
        Else
            CalculIdPhase = 2
        End If

        Exit Function
erreur:
    End Function


    'Fonction d'initialisation et de calcul des constantes de programme
    Public Sub InitConst()

        'Constantes de manipulation de chaînes de caractères
        SepExtr.Value = Chr(1)
        ' Each separator is derived from the previous one, so Sep3, Sep4 and Sep5 must be built in
        ' this order.
        Sep3.Value = SepSuivant("~")
        Sep4.Value = SepSuivant(Sep3.Value)
        Sep5.Value = SepSuivant(Sep4.Value)
        SepCompress = Chr(8)
        SepTableau = vbTab
        Tabul = vbTab

        'Variables globales concernant le fichier
        Fso = CreateObject("Scripting.FileSystemObject")

        'Variables générales
        Dim Cp1 As Decimal
        Dim l1 As Long, t As Object

        ' The counter values travel through a Long local because the API fills a Long, while Cp1
        ' is a Decimal.
        l1 = FrequenceClock
        QueryPerformanceFrequency(l1)
        FrequenceClock = l1
        l1 = Cp1
        QueryPerformanceCounter(l1)
        Cp1 = l1
        t = Now.ToOADate()
        ' OffsetTimer is wall-clock seconds minus counter seconds, so counter/frequency +
        ' OffsetTimer later gives the current time. Example: ToOADate 45000.5 gives 3,888,043,200
        ' s; a counter of 1,000,000 at 10,000,000 Hz is 0.1 s, so the offset is 3,888,043,199.9.
        OffsetTimer = (CDbl(t) * 24 * 60 * 60) - (Cp1 / FrequenceClock)

        'Détection de l'environnement
        Flg_Os_NT = EnvironnementNT()

        'Détection du nom de la machine
        NomMachine = GetPCName()

        'Détection du répertoire windows
        RepertoireWindows = GetWindowsDir()

        '- Décimal
        SepDeci = LectureFichierWin("intl", "sdecimal")
        ' Any regional value other than "." is treated as ",", so SepDeci and AutreSepDeci are
        ' always the pair "." and "," in one order or the other.
        If SepDeci <> "." Then SepDeci = ","
        If SepDeci = "." Then
            AutreSepDeci = ","
        Else
            AutreSepDeci = "."
        End If

        'Détection si VB est en cours
        FlgVb = TestVbEncours()

    End Sub

    'Fonction qui détermine si le systeme d'exploitation
    'est WIN NT ou non
    Private Function EnvironnementNT() As Boolean
        EnvironnementNT = True
    End Function

    'Frequence de la clock de travail
    '********************************

    Public Sub MajTMessage(Optional ByVal TMessage As Object = Nothing, Optional ByVal message As String = "")
        ' The message is logged even when no control is passed; the control is then used
        ' late-bound through x.
        AjouteJournal("message : " & message, True)
        Dim x As Object
        If IsNothing(TMessage) Then Exit Sub
        x = TMessage
        x.text = message
        ' The label is centred vertically in its container, or in its parent when it has none, and
        ' never placed lower than half the primary screen height. Example: parent height 600 and
        ' label height 40 give Top 280.
        If TMessage.Container Is Nothing Then
            x.Top = ((TMessage.parent.height) - x.height) / 2
            If x.top > Screen.PrimaryScreen.Bounds.Height / 2 Then
                x.top = Screen.PrimaryScreen.Bounds.Height / 2
            End If
        Else
            x.Top = ((TMessage.Container.height) - x.height) / 2
            If x.top > Screen.PrimaryScreen.Bounds.Height / 2 Then
                x.top = Screen.PrimaryScreen.Bounds.Height / 2
            End If
        End If
        x.Visible = True
        x.Refresh()
        ' Showing the parent when it is hidden makes its content appear; otherwise the parent is
        ' repainted only if its own parent is absent or visible.
        If x.parent Is Nothing Then
        Else
            If x.parent.visible = False Then
                x.parent.visible = True
            Else
                If x.parent.parent Is Nothing OrElse x.parent.parent.visible Then
                    x.parent.refresh()
                End If
            End If
        End If
        If Not (x.Container Is Nothing) Then
            x.Container.Visible = True
            x.Container.Refresh()
        End If
        x = Nothing
    End Sub

    'Fonction de calcul d'un délai
    Public Sub Tempo(ByRef DureeMs As Double)
        Dim Cp1 As Decimal
        Dim Cp2 As Decimal
        Dim l As Long

        ' FrequenceClock is read here as well, so Tempo works even if InitConst has not run.
        If FrequenceClock = 0 Then 'Correction d'erreur 13/04/2001
            l = FrequenceClock
            QueryPerformanceFrequency(l)
            FrequenceClock = l
        End If

        l = Cp1
        QueryPerformanceCounter(l)
        Cp1 = l
        ' Busy-waits until elapsed time strictly exceeds DureeMs. Example: at 10,000,000 Hz, 50 ms
        ' ends after more than 500,000 ticks.
        Do
            l = Cp2
            QueryPerformanceCounter(l)
            Cp2 = l
            If ((Cp2 - Cp1) / FrequenceClock) * 1000 > DureeMs Then _
                Exit Do
            ' Pending window events are processed during the wait, so event handlers can run
            ' before Tempo returns.
            Application.DoEvents()
        Loop
    End Sub

    'Fonction qui calcule si un contrôle est à gauche du formulaire tout
    Public Function FlgAGaucheDansTout(ByRef c As Control) As Boolean
        ' Adds the Left offsets up the parent chain to the control's centre, stopping at the
        ' control named "tout" or after 10 levels, then compares the total with half the width of
        ' the last ancestor reached. Example in twips: width 1500 gives 750, Left 3000 gives 3750,
        ' and "tout" 9000 wide gives 3750 < 4500, so True.
        Dim ctrpointeur As Control
        Dim i As Short
        Dim Pos As Integer

        ctrpointeur = c
        Pos = _PixelsToTwipsX(c.Width) / 2
        For i = 1 To 10
            Pos = Pos + _PixelsToTwipsX(ctrpointeur.Left)
            ctrpointeur = ctrpointeur.Parent
            If ctrpointeur.Name = "tout" Then
                Exit For
            End If
        Next
        FlgAGaucheDansTout = Pos < _PixelsToTwipsX(ctrpointeur.Width) / 2
    End Function

    'Fonction native du control ActiveX
    'CMMSCOMM32.OCX
    Public Function CalculTime(Optional ByRef ms As Integer = 0) As Double
        ' Returns whole seconds as a day fraction, in the same unit as ToOADate, and passes the
        ' milliseconds back through ms.
        On Error Resume Next

        Dim l As Long
        Dim cp1 As Decimal, rdo As Double, rdoAgent As Double

        rdo = 0
        l = cp1
        QueryPerformanceCounter(l)
        cp1 = l
        If FrequenceClock > 0 Then
            rdo = (cp1 / FrequenceClock) + OffsetTimer '3/9/3
        End If
        Dim ch As String
        If Err.Number <> 0 Then
            ch = ""
            StopDev(ch)
        End If

        ' Example: 3,888,043,200.4567 s rounds to ...200.457; rdoAgent is 0.457, the result is
        ' 3,888,043,200 / 86400 = 45000.5, and ms becomes 457. The +0.5 rounding absorbs float
        ' error in rdoAgent.
        rdo = Int(rdo * 1000.0 + 0.5) / 1000.0
        rdoAgent = rdo - Int(rdo)
        CalculTime = ((rdo - rdoAgent) / 86400.0)

        If Err.Number <> 0 Then
            ch = ""
            StopDev(ch)
        End If

        ms = Int(rdoAgent * 1000.0 + 0.5)
        'Condition qui sert à détecter si RunTimeboost a la possibilité
        'de substituer l'horloge
        If rdo < ac Then
            ch = ""
            StopDev(ch)
        End If
        ' ac keeps the rounded time of the previous call, so the next call can detect a decrease.
        ac = rdo
    End Function

    'Fonction de conversion d'un nombre de performance counter en Ms
    Public Function CalculTempsEnMs(ByRef TempsPerformanceCount As Decimal) As Integer
        ' Errors are ignored here: if the frequency is still 0, the result stays 0.
        On Error Resume Next

        Dim l As Long

        If FrequenceClock = 0 Then 'Correction d'erreur 13/04/2001
            l = FrequenceClock
            QueryPerformanceFrequency(l)
            FrequenceClock = l
        End If
        ' The Decimal is converted implicitly to Integer, so it is rounded. Example: 12,345 ticks
        ' at 10,000,000 Hz is 1.2345 ms, giving 1.
        CalculTempsEnMs = (TempsPerformanceCount / FrequenceClock) * 1000
    End Function


    'La forme c est elle chargée ?
    '******************************
    Public Function TestFormChargee(ByRef NomForm As String) As Boolean
        Dim ContexteI As Short

        'Boucle de recherche dans toutes les forms chargees
        TestFormChargee = False
        ' Form names are matched case-insensitively because of Option Compare Text.
        For ContexteI = System.Windows.Forms.Application.OpenForms.Count - 1 To 0 Step -1

            'Si on trouve le form de nom nomform
            If System.Windows.Forms.Application.OpenForms.Item(ContexteI).Name = NomForm Then
                'On sort
                TestFormChargee = True
                Exit For
            End If
        Next ContexteI

    End Function

    'Procedure qui ferme toutes les fenetres chargees SAUF une
    '*************************************************************
    Public Sub FermerForms(Optional ByRef NomFormNonFermee1 As String = "", Optional ByRef NomFormNonFermee2 As String = "", Optional ByRef NomFormNonFermee3 As String = "", Optional ByRef NomFormNonFermee4 As String = "", Optional ByRef NomFormNonFermee5 As String = "")

        ' Closes every open form except those named in the arguments and, in every case,
        ' frmpensebete and frmglossaire. An omitted argument is "" and only spares a form with an
        ' empty Name.
        Dim ContexteI As Short, NomForm As String
        Dim f As System.Windows.Forms.Form
        Dim flg As Boolean

        'Boucle de fermeture
        For ContexteI = System.Windows.Forms.Application.OpenForms.Count - 1 To 0 Step -1
            ' The loop runs backwards so that closing a form does not shift the indexes of forms
            ' not yet visited.
            NomForm = System.Windows.Forms.Application.OpenForms.Item(ContexteI).Name
            f = System.Windows.Forms.Application.OpenForms.Item(ContexteI)

            'Si la forme n'est pas frmglossaire et frmpensebete
            'Si on trouve le form de nom nomform
            If (NomForm <> NomFormNonFermee1) And (NomForm <> NomFormNonFermee2) And (NomForm <> NomFormNonFermee3) And (NomForm <> NomFormNonFermee4) And (NomForm <> NomFormNonFermee5) Then

                'Provoque un retour form
                'si la form appartient à un thread des le debut du form_load, c'est un passage dans le .net obligatoire
                f.Refresh()
                ' A form that needs Invoke belongs to another thread and is left open, because it
                ' cannot be closed directly from here.
                flg = f.InvokeRequired
                'raz de la forme chargement
                If Not flg Then
                    If NomForm <> "frmpensebete" Then
                        If NomForm <> "frmglossaire" Then f.Close()
                    End If
                End If

            End If
        Next ContexteI

    End Sub

    ''' <summary>
    ''' Timestamp with milliseconds, for example "05/03/2024 14:07:09 .123".
    ''' </summary>
    Public Function FormatTime() As String
        FormatTime = Format(Now(), "dd/MM/yyyy HH:mm:ss .fff")
    End Function

    ''' <summary>
    ''' Keys 107 and 187 are the keypad and main-keyboard plus keys, 109 and 189 the two minus keys;
    ''' the size changes only when bit value 2 is set in Button.
    ''' </summary>
    Public Sub GestionFontSize(ByRef c As Control, ByRef key As Short, ByRef Button As Short)
        Dim Hauteur As String
        Dim i As Short
        Dim H As Integer, taille As Double

        '- + touche sur le pavé numerique

        Select Case key
            '+
            Case 107, 187
                ' The size grows in 5% steps from the current size, at least 5, until the font
                ' really reports a different size, because some sizes snap back. Example: 8 is set
                ' again at i=0, then 8.4 at i=1, which ends the loop.
                If (Button And 2) > 0 Then
                    On Error Resume Next
                    taille = c.Font.SizeInPoints
                    taille = c.Font.Size
                    Hauteur = LectureFichierIni("Height", NomFrmControleIndex(c), _PixelsToTwipsY(c.Height), NomCompletControleIni)
                    H = Hauteur
                    If taille < 5 Then taille = 5
                    For i = 0 To 100
                        'le test se fait par rapport au sizeinpoint
                        'Et on change la bonne propriete
                        c.Font = VB6.FontChangeSize(c.Font, CSng(taille * (1 + i * 0.05)))
                        c.Font = VB6.FontChangeSize(c.Font, CSng(taille * (1 + i * 0.05)))
                        ' Each step puts back the height saved in the ini file, or the current
                        ' height as the default, so a font change does not change the control's
                        ' height.
                        c.Height = _TwipsToPixelsY(H)
                        'le test se fait par rapport au sizeinpoint
                        If c.Font.SizeInPoints <> taille Then Exit For
                        If c.Font.Size <> taille Then Exit For
                    Next i
                    taille = c.Font.SizeInPoints
                    taille = c.Font.Size
                    On Error GoTo 0
                    EcritureFichierIni(taille, "Font.Size", NomFrmControleIndex(c), NomCompletControleIni)
                    ' The final size is saved under the form-control key, and key is set to 0 so
                    ' the keystroke is consumed.
                    key = 0
                End If

                '-
            Case 109, 189
                If (Button And 2) > 0 Then
                    On Error Resume Next
                    taille = c.Font.SizeInPoints
                    taille = c.Font.Size
                    Hauteur = LectureFichierIni("Height", NomFrmControleIndex(c), _PixelsToTwipsY(c.Height), NomCompletControleIni)
                    H = Hauteur
                    ' Same search, in 5% smaller steps, with no minimum size.
                    For i = 0 To 100
                        'le test se fait par rapport au sizeinpoint
                        'Et on change la bonne propriete
                        c.Font = VB6.FontChangeSize(c.Font, CSng(taille * (1 - i * 0.05)))
                        c.Font = VB6.FontChangeSize(c.Font, CSng(taille * (1 - i * 0.05)))
                        c.Height = _TwipsToPixelsY(H)
                        'le test se fait par rapport au sizeinpoint
                        If c.Font.SizeInPoints <> taille Then Exit For
                        If c.Font.Size <> taille Then Exit For
                    Next i
                    taille = c.Font.SizeInPoints
                    taille = c.Font.Size
                    On Error GoTo 0
                    EcritureFichierIni(taille, "Font.Size", NomFrmControleIndex(c), NomCompletControleIni)
                    key = 0
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Builds "TopLevelName-ControlName" by walking up to the control that has no parent. Example:
    ''' btnOk in a panel on frmMain gives "frmMain-btnOk"; a control with no parent gives
    ''' "btnOk-btnOk".
    ''' </summary>
    Public Function NomFrmControleIndex(ByVal Controle As System.Windows.Forms.Control) As String
        On Error Resume Next
        Dim c As System.Windows.Forms.Control
        Dim Nom As String
        c = Controle
        Do
            If c.Parent Is Nothing Then
                Nom = c.Name
                Nom = Nom & "-" & Controle.Name
                NomFrmControleIndex = Nom
                Exit Function
            End If
            c = c.Parent
            ' If walking the chain raises an error, the name is taken from the parent of the last
            ' control reached.
            If Err.Number <> 0 Then Exit Do
        Loop
        Nom = c.Parent.Name
        Nom = Nom & "-" & Controle.Name
        NomFrmControleIndex = Nom
    End Function

    'Fonction d'association des sexes
    Public Function LibelleSexe(ByVal Numsexe As Short) As String
        ' 1 and 4 map to male, 2, 3 and 5 to female, 0 to unknown, and any other value to an error
        ' label.
        Select Case Numsexe
            Case 0
                LibelleSexe = "???"
            Case 1, 4
                LibelleSexe = "Masculin"
            Case 2, 3, 5
                LibelleSexe = "Féminin"
            Case Else
                LibelleSexe = "ERREUR DANS LE SEXE"
        End Select
    End Function

    ''' <summary>
    ''' mem_n(0) holds the count, and items sit in slots 1 to count. n is added only if absent, and
    ''' the array grows by one. Example: {2,7,9} with n=4 becomes {3,7,9,4}.
    ''' </summary>
    Sub ajout_n(ByRef n As Integer, ByRef mem_n() As Integer)
        Dim i As Short
        For i = 1 To mem_n(0)
            If mem_n(i) = n Then Exit For
        Next
        ' When n was found, Exit For leaves i at or below the count, so nothing is added.
        If i <= mem_n(0) Then
        Else
            mem_n(0) = mem_n(0) + 1
            ReDim Preserve mem_n(mem_n(0))
            mem_n(mem_n(0)) = n
        End If
    End Sub

    ''' <summary>
    ''' Reads a registry value through WScript.Shell; any failure is ignored and returns "".
    ''' </summary>
    Private Function LireBaseRegistre(ByRef key As String) As String
        Dim wshshell As Object
        Dim result As String
        result = ""
        On Error Resume Next
        wshshell = CreateObject("WScript.shell")
        result = wshshell.regread(key)
        LireBaseRegistre = result
    End Function


    ''' <summary>
    ''' Clears only the first matching slot to 0, without lowering the count in mem_n(0). The result
    ''' is True (-1 as Short) when a match was found and 0 otherwise.
    ''' </summary>
    Public Function delete_n(ByRef n As Integer, ByRef mem_n() As Integer) As Short
        Dim i As Short
        For i = 1 To mem_n(0)
            If mem_n(i) = n Then
                mem_n(i) = 0
                delete_n = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Shows a fixed message box only when flg_debug is set; s is not read.
    ''' </summary>
    Sub maj_texte(ByRef s As String)
        If flg_debug Then
            MsgBox(" A corriger flg debug")
        End If
    End Sub

    ''' <summary>
    ''' Parses s as hexadecimal. Example: "1F" gives 31.
    ''' </summary>
    Function conv_octet(ByRef s As String) As Byte
        conv_octet = Val("&h" & s)
    End Function

    ''' <summary>
    ''' Draws with the given colour, or with the printer's FillColor when none is passed. BF ""
    ''' draws a line, "B" a box and "BF" a filled box; because of Option Compare Text, "b" and "bf"
    ''' are accepted too.
    ''' </summary>
    Public Sub printerLine(ByRef printer As Printer, ByRef x1 As Object, ByRef y1 As Object, ByRef x2 As Object, ByRef y2 As Object, Optional ByRef color As Object = Nothing, Optional ByRef BF As String = "")
        Dim col As Integer

        If IsNothing(color) Then
            col = printer.FillColor
        Else
            col = color
        End If
        If BF = "" Then
            printer.Line(False, x1, y1, False, x2, y2, col, False, False)
        ElseIf BF = "B" Then
            printer.Line(False, x1, y1, False, x2, y2, col, True, False)
        ElseIf BF = "BF" Then
            printer.Line(False, x1, y1, False, x2, y2, col, True, True)
        Else
            ' Any other BF code stops here without drawing.
            StopDev("")
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the strings are equal, or when s1 is empty. Otherwise it prints both
    ''' strings and where they differ, then calls StopDev and returns False.
    ''' </summary>
    Public Function stopdevDifferenceString(ByRef s1 As String, ByRef s2 As String) As Boolean
        Dim i As Integer, b As Integer
        stopdevDifferenceString = True
        ' This comparison ignores case, but the character scan below uses Asc and is
        ' case-sensitive.
        If s1 = s2 Then Exit Function
        If s1 = "" Then Exit Function
        stopdevDifferenceString = False
        Debug.Print("")
        Debug.Print("len(s1):" & Len(s1))
        Debug.Print(s1)
        Debug.Print("")
        Debug.Print("len(s2):" & Len(s2))
        Debug.Print(s2)
        Debug.Print("")
        i = Len(s1)
        ' Only the common length is scanned. Example: "abcd" and "abXd" differ at position 3, and
        ' each string is printed split as "ab" and the rest.
        If Len(s2) < i Then i = Len(s2)
        For b = 1 To i
            If Asc(Mid(s1, b, 1)) <> Asc(Mid(s2, b, 1)) Then
                Debug.Print("Difference position: " & b)
                Exit For
            End If
        Next
        ' When one string is a prefix of the other, b ends at i+1 and no split is printed.
        If b <= i Then
            Debug.Print(Mid(s1, 1, b - 1))
            Debug.Print(Mid(s1, b))
            Debug.Print("")
            Debug.Print(Mid(s2, 1, b - 1))
            Debug.Print(Mid(s2, b))
        End If
        StopDev("")
    End Function

End Module
