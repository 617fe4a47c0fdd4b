' Collects the program's string, number and Windows helpers. The string helpers cover time-of-day
' text, blank and null trimming, and the matching core of a word, and the number helpers pack
' 16-bit halves and round divisions. A text report lists the OS, memory, environment and open
' forms. ExecFichier starts a file through the shell and can wait for the process to end; it then
' searches top-level windows through InstanceToWnd and IsActiveWindowInThread for one owned by the
' new process. The functions share no module state, and Option Strict Off lets EffaceSerreur and
' the Object parameters be used late-bound.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports Teleservices.interface_generale

Partial Module BasSysteme
	
	''' <summary>
	''' Formats d with the default format, drops the date part up to the first space, and pads each
	''' colon-separated field to two digits. For example "05/03/2020 9:07:05" leaves "9:07:05",
	''' which becomes "09:", then "07:", then a final "05". If the formatted text has no space, the
	''' result stays "". With FlgFormatReduit set, a trailing field longer than two characters keeps
	''' only its last two.
	''' </summary>
	Public Function ExtraitHeure(ByRef d As Object, Optional ByRef FlgFormatReduit As Boolean = False) As String
		Dim S, sP As String
        Dim i, ip As Short
		
		ExtraitHeure = ""
		S = VB6.Format(CDate(d), "")
		i = InStr(S, " ")
		If i = 0 Then
			
		Else
			S = VB.Mid(S, i + 1)
			
			ip = 0
			Do 
				i = InStr(S, ":")
				If i = 0 Then Exit Do
				sP = VB6.Format(VB.Left(S, i - 1), "00")
				sP = sP & ":"
				ExtraitHeure = ExtraitHeure & sP
				S = VB.Mid(S, i + 1)
				ip = i
			Loop 
			If FlgFormatReduit And Len(S) > 2 Then
				ExtraitHeure = ExtraitHeure & VB.Right(S, 2)
			Else
				ExtraitHeure = ExtraitHeure & S
			End If
			
		End If
		
	End Function
	
	
	''' <summary>
	''' If ExtraitHeure yields "", the result ends with the separating space.
	''' </summary>
	Function extraitDate(ByRef d As Object) As String
		extraitDate = ExtraitJour(d) & " " & ExtraitHeure(d)
	End Function
	
	
	''' <summary>
	''' Returns, as 1-based positions, the first and last characters whose folded code lies between
	''' KEY_NUMPAD1 and KEY_F11. The text between them goes to sRed, taken from s, and to sred1,
	''' taken from the lowercased, accent-folded copy. An empty s returns at once and leaves all
	''' ByRef outputs untouched.
	''' </summary>
	Public Sub ExtraitChaine(ByRef s As String, ByRef ptdeb As Short, ByRef ptfin As Short, Optional ByRef sRed As String = "", Optional ByRef sred1 As String = "")
		
		Dim sCopy As String
		Dim c As Short
		Dim n, np, nx As Short
		
		If Len(s) = 0 Then Exit Sub
		
		ptdeb = 0
		ptfin = -1
		sRed = ""
		sred1 = ""
		
        ' Positions found in sCopy are reused to cut s, so the two strings are expected to line up
        ' character for character.
        sCopy = LCase(s)
		SupprimeAccent(sCopy, "à", "a")
		SupprimeAccent(sCopy, "â", "a")
		SupprimeAccent(sCopy, "ä", "a")
		
		SupprimeAccent(sCopy, "é", "e")
		SupprimeAccent(sCopy, "è", "e")
		SupprimeAccent(sCopy, "ê", "e")
		SupprimeAccent(sCopy, "ë", "e")
		
		SupprimeAccent(sCopy, "î", "i")
		SupprimeAccent(sCopy, "ï", "i")
		
		SupprimeAccent(sCopy, "ô", "o")
		SupprimeAccent(sCopy, "ö", "o")
		
		SupprimeAccent(sCopy, "û", "u")
		SupprimeAccent(sCopy, "ü", "u")
		
		SupprimeAccent(sCopy, "ç", "c")
		
		
		' If no character matches, ptdeb ends at Len+1, so the backward loop never runs and ptfin
		' stays at Len. The span is then empty.
		For ptdeb = 1 To Len(sCopy)
            c = Asc(VB.Mid(sCopy, ptdeb))
            If c >= KEY_NUMPAD1 And c <= KEY_F11 Then Exit For
		Next 
		
        ' Once ptdeb has matched, this scan stops at ptdeb at the latest, because that character
        ' matches too.
        For ptfin = Len(s) To ptdeb Step -1
            c = Asc(VB.Mid(sCopy, ptfin))
            If c >= KEY_NUMPAD1 And c <= KEY_F11 Then Exit For
		Next 
		
        ' Extends the span to take in a final "." that directly follows the last match. For
        ' example, with Len(s)=6 and ptfin=5, a "." in position 6 moves ptfin to 6.
        If ptfin = Len(s) - 1 Then If VB.Mid(sCopy, ptfin + 1) = "." Then ptfin = ptfin + 1
		If Not (ptdeb > ptfin) Then
			sRed = VB.Mid(s, ptdeb, ptfin - ptdeb + 1)
			sred1 = VB.Mid(sCopy, ptdeb, ptfin - ptdeb + 1)
		End If
		
		' Clears both results when n equals nx, which includes an empty sred1.
		CalculTypeCaractere(sred1, n, np, nx)
		If n - nx = 0 Then
			sRed = ""
			sred1 = ""
		End If
		
		
	End Sub
	
	
	''' <summary>
	''' Counts characters in one pass against three independent tests rather than an ElseIf chain,
	''' so one character can add to several totals. The KEY_NUMPAD1..KEY_F11 range feeds NbLettre,
	''' OF_SHARE_DENY_READ..57 feeds NbChiffre, and the single code KEY_F9 feeds Nbx.
	''' </summary>
	Public Sub CalculTypeCaractere(ByRef s As String, Optional ByRef NbLettre As Short = 0, Optional ByRef NbChiffre As Short = 0, Optional ByRef Nbx As Short = 0)
		
		Dim n As Short
		Dim c As Short
		
		'c =48 à 57 '0 à 9
		'c =65 à 90 'A à Z
		'c =97 à 122 'a à z
		NbLettre = 0
		NbChiffre = 0
		Nbx = 0
		For n = 1 To Len(s)
            c = Asc(VB.Mid(s, n, 1))
            If c >= KEY_NUMPAD1 And c <= KEY_F11 Then NbLettre = NbLettre + 1
            If c >= OF_SHARE_DENY_READ And c <= 57 Then NbChiffre = NbChiffre + 1
            If c = KEY_F9 Then Nbx = Nbx + 1
		Next 
	End Sub
	
	
	''' <summary>
	''' Trims spaces and Chr(0) from the sides chosen by IdCote. A string of length 0 or 1 comes
	''' back unchanged. Since c and n start at the full span, a side that is not selected keeps its
	''' characters.
	''' </summary>
	Public Function SupprimeBlancOuNull(ByRef s As String, Optional ByRef IdCote As Short = IdGaucheDroite) As String
		
		Dim n, c As Short
		
		SupprimeBlancOuNull = s
		If Len(s) > 1 Then
			c = 1
			n = Len(s)
			
			If IdCote = IdGauche Or IdCote = IdGaucheDroite Then
				For c = 1 To Len(s)
					If Asc(VB.Mid(s, c)) <> 0 And Asc(VB.Mid(s, c)) <> Asc(" ") Then Exit For
				Next 
			End If
			
			If IdCote = IdDroite Or IdCote = IdGaucheDroite Then
				For n = Len(s) To 1 Step -1
					If Asc(VB.Mid(s, n)) <> 0 And Asc(VB.Mid(s, n)) <> Asc(" ") Then Exit For
				Next 
			End If
			
			' For "  ab ", c=3 and n=4, giving "ab". An all-blank string ends with c=Len+1 and
			' n=0, and a single non-blank character gives c=n; both return s unchanged.
			If c < n Then SupprimeBlancOuNull = VB.Mid(s, c, n - c + 1)
		End If
	End Function
	
	
	''' <summary>
	''' Builds a copy of s with each Chr(0) replaced by a space. An empty s gives "".
	''' </summary>
	Public Function RemplaceNullParBlanc(ByRef s As String) As String
        Dim i As Short
		RemplaceNullParBlanc = ""
		For i = 1 To Len(s)
			If Asc(VB.Mid(s, i)) = 0 Then
				RemplaceNullParBlanc = RemplaceNullParBlanc & " "
			Else
				RemplaceNullParBlanc = RemplaceNullParBlanc & VB.Mid(s, i, 1)
			End If
		Next 
	End Function
	
	
	''' <summary>
	''' Puts x1 in the high 16 bits and x2, read as unsigned, in the low 16 bits. For example x2=-1
	''' becomes 65535, so x1=1 and x2=-1 give 65536+65535=131071. x1 stays signed, so a negative x1
	''' gives a negative result.
	''' </summary>
	Public Function ConcatInteger(ByRef x1 As Short, ByRef x2 As Short) As Integer
		Dim lx2 As Integer
		If x2 < 0 Then
			lx2 = (2 ^ 16) + x2
		Else
			lx2 = x2
		End If
		
		ConcatInteger = (x1 * (2 ^ 16)) + lx2
	End Function
	
	
	Public Function FormatPourc(ByRef v1 As Object, ByRef v2 As Object) As String
		' The five spaces are returned if the computation or the formatting raises an error, such
		' as with non-numeric input. Int truncates the ratio, and the @@@ placeholders place it in
		' a three-character field before " %".
		FormatPourc = "     "
		On Error Resume Next
		FormatPourc = VB6.Format(VB.Int(v1 * KEY_NUMPAD4 / v2), "@@@ %")
	End Function
	
	
	''' <summary>
	''' Divides with halves rounded up, since (2x+pas)/(2pas) equals x/pas+0.5 before Int. For
	''' example x=5, pas=2 gives 12/4=3 for 2.5, and x=5, pas=3 gives Int(13/6)=2 for 1.67.
	''' </summary>
	Public Function DivIntArrondi(ByRef x As Object, ByRef pas As Object) As Object
		
		DivIntArrondi = VB.Int((2 * x + pas) / (2 * pas))
	End Function
	
	''' <summary>
	''' An error at any step, such as a form without Serreur, jumps to the label and skips the
	''' remaining steps without a message.
	''' </summary>
	Public Sub EffaceSerreur(ByRef f As Object)
		On Error GoTo veffaceErreur
		f.Serreur.Parent("Lerreur").Caption = "": f.Serreur.Visible = False: f.Serreur.ZOrder(0)
		f.Serreur.Refresh()
veffaceErreur: 
	End Sub
	
	Public Function NumCadreDroite(ByRef x As Object, ByRef n As Short, Optional ByRef nbBlancGauche As Short = 0, Optional ByRef nbBlancDroite As Short = 0) As String
		' Passes the text, the width n, a space and both blank counts to ChaineCadreDroite, with
		' False as its last argument.
		NumCadreDroite = ChaineCadreDroite(VB6.Format(x, ""), n, " ", nbBlancGauche, nbBlancDroite, False)
	End Function
	
	
	Public Function NumCadreGauche(ByRef x As Object, ByRef n As Short, Optional ByRef nbBlancGauche As Short = 0, Optional ByRef nbBlancDroite As Short = 0) As String
		NumCadreGauche = ChaineCadreGauche(VB6.Format(x, ""), n, " ", nbBlancGauche, nbBlancDroite)
	End Function
	
	
	Public Function DetailsDll(ByRef NomDll As String) As String
		DetailsDll = ""
	End Function
	
	''' <summary>
	''' Builds the report section by section, and each section is appended with a blank line after
	''' it. If an exception occurs, the Catch returns whatever sections were already appended.
	''' </summary>
	Public Function DetailsSystemeInfo() As String
		
		Dim sInfo As String
		Dim i As Short
		Dim OsV As OSVERSIONINFO
		Dim MemStatus As memoryStatus
		
		DetailsSystemeInfo = ""
		
		Try
			
			' GetVersionExA reads the size field to know how much of the structure to fill, so it
			' must be set before the call.
			OsV.dwOSVersionInfoSize = Len(OsV)
			Call GetVersionExA(OsV)
			
			sInfo = "OS: "
			Select Case OsV.dwPlatformId
				Case VER_PLATFORM_WIN32_WINDOWS
					Select Case OsV.dwMinorVersion
						Case 0 : sInfo = sInfo & "Windows 95"
						Case 10 : sInfo = sInfo & "Windows 98"
						Case 90 : sInfo = sInfo & "Windows Me"
						Case Else : sInfo = sInfo & "Windows ???"
					End Select
				Case VER_PLATFORM_WIN32_NT '2
					Select Case OsV.dwMajorVersion
						Case 3 : sInfo = sInfo & "NT 3.51"
						Case 4 : sInfo = sInfo & "NT 4.0"
						Case 5
							If OsV.dwMinorVersion = 0 Then
								sInfo = sInfo & "Windows 2000"
							ElseIf OsV.dwMinorVersion = 1 Then 
								sInfo = sInfo & "Windows XP"
							ElseIf OsV.dwMinorVersion = 2 Then 
								sInfo = sInfo & "Windows XP x64 ou Serveur 2003"
							Else
								sInfo = sInfo & "Windows ???"
							End If
						Case 6
							If OsV.dwMinorVersion = 0 Then
								sInfo = sInfo & "Windows Vista ou Serveur 2008"
							ElseIf OsV.dwMinorVersion = 1 Then 
								sInfo = sInfo & "Windows 7 ou serveur 2008 R2"
							ElseIf OsV.dwMinorVersion = 2 Then 
								sInfo = sInfo & "Windows 8 ou serveur 2012"
							ElseIf OsV.dwMinorVersion = 3 Then 
								sInfo = sInfo & "Windows 8.1 ou serveur 2012 R2"
							Else
								sInfo = sInfo & "Windows ???"
							End If
						Case 10
							If OsV.dwMinorVersion = 0 Then
								sInfo = sInfo & "Windows 10 ou Serveur 2016"
							Else
								sInfo = sInfo & "Windows ???"
							End If
						Case Else : sInfo = sInfo & "Windows ???"
					End Select
			End Select
			
			sInfo = sInfo & vbCrLf
			sInfo = sInfo & "   .dwPlatformId: " & OsV.dwPlatformId
			If OsV.dwPlatformId = VER_PLATFORM_WIN32_WINDOWS Then sInfo = sInfo & "   ( Windows )"
			If OsV.dwPlatformId = VER_PLATFORM_WIN32_NT Then sInfo = sInfo & "   ( NT )"
			sInfo = sInfo & vbCrLf
			sInfo = sInfo & "   .dwMajorVersion: " & OsV.dwMajorVersion & vbCrLf
			sInfo = sInfo & "   .dwMinorVersion: " & OsV.dwMinorVersion & vbCrLf
			
			sInfo = "OS: "
			sInfo = sInfo & WinVersionFromRegistry() & vbCrLf
			
			DetailsSystemeInfo = DetailsSystemeInfo & sInfo & vbCrLf
			
			' Load and page-file figures come from GlobalMemoryStatus, while the physical totals
			' come from My.Computer.Info.
			MemStatus.dwLength = Len(MemStatus)
			Call GlobalMemoryStatus(MemStatus)
			sInfo = "Mémoire:" & vbCrLf
			sInfo = sInfo & "   .dwMemoryLoad = " & MemStatus.dwMemoryLoad & "%" & vbCrLf
			sInfo = sInfo & "   .dwTotalPhys = " & AffichageEnGo(My.Computer.Info.TotalPhysicalMemory, 3) & "   ( " & My.Computer.Info.TotalPhysicalMemory & " )" & vbCrLf
			sInfo = sInfo & "   .dwAvailPhys = " & AffichageEnGo(My.Computer.Info.AvailablePhysicalMemory, 3) & "   ( " & My.Computer.Info.AvailablePhysicalMemory & " )" & vbCrLf
			sInfo = sInfo & "   .dwTotalPageFile = " & AffichageEnGo(MemStatus.dwTotalPageFile, 3) & "   ( " & MemStatus.dwTotalPageFile & " )" & vbCrLf
			sInfo = sInfo & "   .dwAvailPageFile = " & AffichageEnGo(MemStatus.dwAvailPageFile, 3) & "   ( " & MemStatus.dwAvailPageFile & " )" & vbCrLf
			
			DetailsSystemeInfo = DetailsSystemeInfo & sInfo & vbCrLf
			
			sInfo = "Dll:" & vbCrLf
			DetailsSystemeInfo = DetailsSystemeInfo & sInfo & vbCrLf
			
			sInfo = "Environ:" & vbCrLf
			' Environ(i) returns the i-th "NAME=value" entry, or "" past the last one, so at most
			' 255 entries are listed.
			For i = 1 To 255
				If Environ(i) <> "" Then sInfo = sInfo & "   " & Environ(i) & vbCrLf
			Next 
			
			DetailsSystemeInfo = DetailsSystemeInfo & sInfo & vbCrLf
			
			sInfo = ""
			sInfo = sInfo & System.Windows.Forms.Application.OpenForms.Count & " Form chargées : " & vbCrLf
			' Each open form contributes one line with its Name, its Tag and its window handle,
			' shown once as an Int32 and once through ToString.
			For i = 0 To System.Windows.Forms.Application.OpenForms.Count - 1
				sInfo = sInfo & "   Nom: " & System.Windows.Forms.Application.OpenForms.Item(i).Name
				sInfo = sInfo & "    Num: " & System.Windows.Forms.Application.OpenForms.Item(i).Tag
				sInfo = sInfo & "    Hwnd: " & System.Windows.Forms.Application.OpenForms.Item(i).Handle.ToInt32
				sInfo = sInfo & "    Hdc: " & System.Windows.Forms.Application.OpenForms.Item(i).Handle.ToString()
				sInfo = sInfo & vbCrLf
			Next 
			
			DetailsSystemeInfo = DetailsSystemeInfo & sInfo & vbCrLf
			
		Catch ex As Exception
			
		End Try
		
	End Function
	
	
	Function CvLongInv(ByRef ValeurLongInv As Integer) As Integer
		
		' Swaps the halves: PoidsFaibleLong of the value becomes the high 16 bits and
		' PoidsFortLong the low 16 bits.
		CvLongInv = PoidsFaibleLong(ValeurLongInv) * 2 ^ 16 + PoidsFortLong(ValeurLongInv)
		
	End Function
	
	
	Function WinVersionFromRegistry() As String
		
		Dim x As String
		
		x = LireBaseRegistre("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProductName")
		' Removes every "Microsoft" from the registry product name, then trims the leftover
		' spaces.
		x = Trim(Replace(x, "Microsoft", ""))
		WinVersionFromRegistry = x
		
	End Function
	
	
	Function GetWindowsDir() As String
		Dim lpBuffer As String
		Dim i As Integer
		lpBuffer = VB.Space(255)
		' GetWindowsDirectory returns the number of characters written, and Left keeps only those
		' from the 255-space buffer.
		i = GetWindowsDirectory(lpBuffer, 255)
		GetWindowsDir = VB.Left(lpBuffer, i)
	End Function
	
	Function GetPCName() As String
		Dim o As String
		Dim Buffer As String
		Dim n As Integer
		Buffer = VB.Space(255)
		n = Len(Buffer)
		GetComputerName(Buffer, n)
		' The name is the text before the first Chr(0) written into the buffer.
		o = InStr(Buffer, Chr(0))
		GetPCName = VB.Mid(Buffer, 1, o - 1)
	End Function
	
	''' <summary>
	''' Busy-waits until more than n seconds have passed, by summing changes in the seconds field of
	''' Now. wait(0) therefore returns at the first change. It returns at once when flg_debug is
	''' set.
	''' </summary>
	Public Sub wait(ByRef n As Integer)
		Dim dp As Integer, s As Short
		If flg_debug Then Exit Sub
		s = VB.Second(Now)
		Do Until dp > n
            Dim x As Short = VB.Second(Now)
            dp = dp + x - s
            ' Corrects the wrap from 59 to 0. For example s=58 and x=2 give -56, and adding 60
            ' makes a step of 4.
            If x < s Then dp = dp + 60
            s = x
        Loop 
    End Sub
	
	
	''' <summary>
	''' Returns -1 after showing a message when the launch fails, and otherwise the handle of the
	''' new process's active top-level window, or 0. When waiting for the process to end, the
	''' process is already signalled at the second loop, so the result is 0.
	''' </summary>
	Public Function ExecFichier(ByRef nomFichier As String, Optional ByRef bNotWait As Boolean = False, Optional ByRef Arguments As String = "") As Integer
		
		Dim CodeRetour As Integer
		Dim v As SHELLEXECUTEINFO
		
        Dim LeResultat As Integer
        Dim zwnd As Integer
        Dim lPid As Integer

        v.cbSize = Len(v)
        v.fMask = 1604

		v.hwnd = 0
		v.lpVerb = "open"
		v.lpFile = nomFichier
		If Arguments <> "" Then
			v.lpParameters = Arguments
		Else
			v.lpParameters = vbNullChar
		End If
		v.lpDirectory = vbNullChar
		v.nShow = SW_SHOWNORMAL
		v.hInstApp = 0
		v.lpIDList = 0
		v.cbSize = Len(v)
		
		CodeRetour = 0
		LeResultat = ShellExecuteEx(v)

		If LeResultat Then
			If bNotWait = False Then
				Do 
					' Pumps messages so the calling UI keeps running while the handle is polled
					' with a zero timeout.
					System.Windows.Forms.Application.DoEvents()
				Loop While WaitForSingleObject(v.hProcess, 0) = WAIT_TIMEOUT
			End If
		Else
			GoTo ERREUR
		End If

        lPid = GetProcessId(v.hProcess)

        If lPid <> 0 Then
            ' Polls every 200 ms until a window is found or the process exits.
            Do While zwnd = 0 And WaitForSingleObject(v.hProcess, 200) = WAIT_TIMEOUT
                zwnd = InstanceToWnd(lPid)
                System.Windows.Forms.Application.DoEvents()
            Loop

            If zwnd = 0 Then GoTo ARRET

            CodeRetour = zwnd
        End If

ARRET: 
        If v.hProcess > 0 Then Call CloseHandle(v.hProcess)
        ExecFichier = CodeRetour
        Exit Function

ERREUR:
        ' After a failed ShellExecuteEx, hInstApp holds the error code that picks the message.
        Select Case v.hInstApp 'suite à la commande goto
            Case ERROR_FILE_NOT_FOUND
                MsgBox("Fichier " & nomFichier & " introuvable !", MsgBoxStyle.Critical)
            Case ERROR_NO_ASSOC
                MsgBox("No program is associated with *.txt files.", MsgBoxStyle.Critical)
            Case Else
                MsgBox("An unexpected error occured.", MsgBoxStyle.Critical)
        End Select
        CodeRetour = -1
        ExecFichier = CodeRetour

    End Function

    ''' <summary>
    ''' Walks the top-level windows from FindWindow onward with GetWindow. It accepts the first
    ''' window that has no parent, belongs to lTarget_pid, and is its thread's active window. If
    ''' none qualifies, it returns 0.
    ''' </summary>
    Private Function InstanceToWnd(ByVal lTarget_pid As Integer) As Integer
        Dim hwin As Integer
        Dim ltmphwnd As Integer
        Dim lpid As Integer
        Dim lTharead As Integer

        hwin = FindWindow(vbNullString, vbNullString)
        Do While hwin
            If GetParent(hwin) = 0 Then
                lTharead = GetWindowThreadProcessId(hwin, lpid)
                If lpid = lTarget_pid Then
                    If IsActiveWindowInThread(lTharead, hwin) Then
                        ltmphwnd = hwin
                        Exit Do
                    End If
                End If
            End If
            System.Windows.Forms.Application.DoEvents()
            hwin = GetWindow(hwin, 2) 'GW_HWNDNEXT = 2
        Loop
        InstanceToWnd = ltmphwnd
    End Function

    ''' <summary>
    ''' Returns True only when GetGUIThreadInfo succeeds and the thread's active window equals
    ''' lHandleToCompare; any other case leaves the default False.
    ''' </summary>
    Private Function IsActiveWindowInThread(ByRef lThreadId As Integer, ByRef lHandleToCompare As Object) As Boolean
        Dim tGUITHREADINFO As GUITHREADINFO
        tGUITHREADINFO.cbSize = Len(tGUITHREADINFO)
        If GetGUIThreadInfo(lThreadId, tGUITHREADINFO) Then
            If tGUITHREADINFO.hwndActive = lHandleToCompare Then
                IsActiveWindowInThread = True
            End If
        End If
    End Function

    Public Sub ImprimeEcran(ByRef flg As Byte)
        ' Clearing the clipboard first leaves only the new capture on it once the KEY_SNAPSHOT key
        ' event has been processed.
        My.Computer.Clipboard.Clear()
        keybd_event(KEY_SNAPSHOT, flg, 0, 0)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Removes the text from the first "Bloc n°111", matched case-insensitively, up to the next
    ''' "Bloc" after it. For example "Bloc n°110 A Bloc n°111 B Bloc n°112 C" becomes "Bloc n°110 A
    ''' Bloc n°112 C". With no later "Bloc", everything from the marker to the end is dropped.
    ''' </summary>
    Public Function outil_efface_bloc111(ByRef sContenuCV As String) As String

        Dim pdeb, pfin As Integer

        pdeb = InStr(1, sContenuCV, "Bloc n°111", CompareMethod.Text)

        If pdeb > 0 Then
            pfin = InStr(pdeb + Len("Bloc n°111"), sContenuCV, "Bloc", CompareMethod.Text)
            If pfin = 0 Then
                outil_efface_bloc111 = Mid(sContenuCV, 1, pdeb - 1)
            Else
                outil_efface_bloc111 = Mid(sContenuCV, 1, pdeb - 1) & Mid(sContenuCV, pfin)
            End If
        Else
            outil_efface_bloc111 = sContenuCV
        End If

    End Function

End Module
