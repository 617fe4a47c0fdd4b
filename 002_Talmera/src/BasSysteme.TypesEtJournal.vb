' Shared record types, Win32 interop layouts and an append-only log. AjouteJournal appends
' timestamped text to journal.txt under RepertoireLoocal when FlgJournal is set or the caller
' forces it. AjouteJournalDebug and StopDev both force the write. If a write fails, AjouteJournal
' calls StopDev once, and a static flag stops that from recursing. test_taille_journal moves the
' log aside once it reaches 10,000,000 bytes, so the next append starts a new file.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.runtime.InteropServices
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D



Partial Module BasSysteme


	Function RemplaceNullStr(ByRef x As Object, ByRef ValeurSiNull As Object) As String
		' Returns RemplaceNull's result; with Option Strict Off it is converted to String
		' implicitly.
		Return RemplaceNull(x, ValeurSiNull)
	End Function

	Function TestPasNull(ByRef Valeur As Object) As Boolean

		' Only DBNull gives False; Nothing is not DBNull, so a Nothing argument returns True.
		Return Not IsDBNull(Valeur)

	End Function


	Structure TypeEcran
		Dim Rapport As Double
		Dim k As Double
		Dim K1 As Double
		Dim K2 As Double
		Dim MdiWidth As Integer
		Dim MdiHeight As Integer
		Dim NamePolice As String
		Dim NamePoliceChasseFixe As String
		Dim FlgForceQuartTiersPourTest As Boolean
	End Structure

	Structure TypeImpri
		Dim NamePolice As String
		Dim NamePoliceChasseFixe As String
	End Structure

	''' <summary>
	''' Groups the screen and printer settings so they can be passed around as one value.
	''' </summary>
	Structure TypeParametres
		Dim Ecran As TypeEcran
		Dim Imprimante As TypeImpri
		Dim KLoupe As Double
		Dim FlgSurveillance As Boolean
		Dim FlgDev As Boolean
	End Structure

	Structure TypeMemControl
		Dim Caption As String
		Dim text As String
		Dim Visible As Boolean
		Dim Enabled As Boolean
		Dim tag As String
		Dim BackColor As Integer
		Dim ForeColor As Integer
	End Structure

	''' <summary>
	''' Shell special-folder identifiers plus flag bits that are Or-ed onto them. For example,
	''' CSIDL_APPDATA Or CSIDL_FLAG_CREATE gives &amp;H801A, and masking that with CSIDL_FLAG_MASK
	''' (&amp;HFF00) leaves &amp;H8000, the flag part alone.
	''' </summary>
	Enum SpecialFoldersConstants
		CSIDL_ADMINTOOLS = &H30&
		CSIDL_ALTSTARTUP = 29&
		CSIDL_APPDATA = &H1A&
		CSIDL_BITBUCKET = 10&
		CSIDL_COMMON_ADMINTOOLS = &H2F&
		CSIDL_COMMON_ALTSTARTUP = &H1E&
		CSIDL_COMMON_APPDATA = &H23&
		CSIDL_COMMON_DESKTOPDIRECTORY = &H19&
		CSIDL_COMMON_DOCUMENTS = &H2E&
		CSIDL_COMMON_FAVORITES = &H1F&
		CSIDL_COMMON_PROGRAMS = &H17&
		CSIDL_COMMON_STARTMENU = &H16&
		CSIDL_COMMON_STARTUP = &H18&
		CSIDL_COMMON_TEMPLATES = &H2D&
		CSIDL_CONTROLS = 3&
		CSIDL_COOKIES = &H21&
		CSIDL_DESKTOP = 0&
		CSIDL_DESKTOPDIRECTORY = &H10&
		CSIDL_DRIVES = &H11&
		CSIDL_FAVORITES = 6&
		'--Or at the end of the CSIDL to specify that a folder should be created if it does not already exist --
		CSIDL_FLAG_CREATE = &H8000&
		'--OR at end of CSIDL to specify that folder paths should not be verified --
		CSIDL_FLAG_DONT_VERIFY = &H4000&
		CSIDL_FLAG_MASK = &HFF00&
		CSIDL_FONTS = &H14&
		CSIDL_HISTORY = &H22&
		CSIDL_INTERNET = 1&
		CSIDL_INTERNET_CACHE = &H20&
		CSIDL_LOCAL_APPDATA = &H1C&
		CSIDL_MYPICTURES = &H27&
		CSIDL_NETHOOD = &H13&
		CSIDL_NETWORK = &H12&
		CSIDL_PERSONAL = 5&
		CSIDL_PRINTERS = 4&
		CSIDL_PRINTHOOD = &H1B&
		CSIDL_PROFILE = &H28&
		CSIDL_PROGRAM_FILES = &H26&
		CSIDL_PROGRAM_FILES_COMMON = &H2B&
		CSIDL_PROGRAM_FILES_COMMONX86 = &H2C&
		CSIDL_PROGRAM_FILESX86 = &H2A&
		CSIDL_PROGRAMS = 2&
		CSIDL_RECENT = 8&
		CSIDL_SENDTO = 9&
		CSIDL_STARTMENU = 11&
		CSIDL_STARTUP = 7&
		CSIDL_SYSTEM = &H25&
		CSIDL_SYSTEMX86 = &H29&
		CSIDL_TEMPLATES = &H15&
		CSIDL_WINDOWS = &H24&
	End Enum

	Structure ST_POINT_Long
		Dim x As Integer
		Dim y As Integer
	End Structure

	''' <summary>
	''' Every field is a 32-bit Integer in declaration order, so the layout is eight consecutive
	''' 32-bit values.
	''' </summary>
	Structure memoryStatus
		Dim dwLength As Integer
		Dim dwMemoryLoad As Integer
		Dim dwTotalPhys As Integer
		Dim dwAvailPhys As Integer
		Dim dwTotalPageFile As Integer
		Dim dwAvailPageFile As Integer
		Dim dwTotalVirtual As Integer
		Dim dwAvailVirtual As Integer
	End Structure

	Private Structure WSADATA
		Dim wVersion As Short
		Dim wHighVersion As Short
		<VBFixedArray(256)> Dim szdescription() As Byte
		<VBFixedArray(128)> Dim szSystemStatus() As Byte
		Dim wMaxSockets As Integer
		Dim wMaxUDPDG As Integer
		Dim dwVendorInfo As Integer

		''' <summary>
		''' ReDim with upper bound 256 gives indices 0 to 256, which matches the VBFixedArray(256)
		''' bounds; callers must run this before passing the structure out.
		''' </summary>
		Public Sub Initialize()
			ReDim szdescription(256)
			ReDim szSystemStatus(128)
		End Sub
	End Structure

	'-------------------------------------------------------------------------
	' API FUNCTIONS DECLARATIONS
	'-------------------------------------------------------------------------

	'************************************************
	'*         Structures pour utilisation API      *
	'************************************************

	Private Structure GUITHREADINFO
		Dim cbSize As Integer
		Dim flags As Integer
		Dim hwndActive As Integer
		Dim hwndFocus As Integer
		Dim hwndCapture As Integer
		Dim hwndMenuOwner As Integer
		Dim hwndMoveSize As Integer
		Dim hwndCaret As Integer
		''' <summary>
		''' RECT is a value type, so the caret rectangle is stored inline after the handle fields
		''' rather than as a reference.
		''' </summary>
		Dim rcCaret As RECT
	End Structure

	Structure ICMP_OPTIONS
		Dim Ttl As Byte
		Dim Tos As Byte
		Dim flags As Byte
		Dim OptionsSize As Byte
		Dim OptionsData As Integer
	End Structure

	Structure ICMP_ECHO_REPLY
		Dim Address As Integer
		Dim Status As Integer
		Dim RoundTripTime As Integer
		Dim DataSize As Integer
		Dim DataPointer As Integer
		Dim Options As ICMP_OPTIONS
		''' <summary>
		''' Marshalled as a fixed inline block of 250 characters, so the native layout has a
		''' constant size whatever Data holds.
		''' </summary>
		<VBFixedString(250), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=250)> Dim Data() As Char
	End Structure

	Structure SHELLEXECUTEINFO
		Dim cbSize As Integer
		Dim fMask As Integer
		Dim hwnd As Integer
		Dim lpVerb As String
		Dim lpFile As String
		Dim lpParameters As String
		Dim lpDirectory As String
		Dim nShow As Integer
		Dim hInstApp As Integer
		Dim lpIDList As Integer 'Absolutely, positively needed! May be set to 0.
		Dim lpClass As String
		Dim hkeyClass As Integer
		Dim dwHotKey As Integer
		Dim hIcon As Integer
		Dim hProcess As Integer
	End Structure

	Structure SYSTEMTIME
		Dim wYear As Short
		Dim wMonth As Short
		Dim wDayOfWeek As Short
		Dim wDay As Short
		Dim wHour As Short
		Dim wMinute As Short
		Dim wSecond As Short
		Dim wMillisecs As Short
	End Structure

	Private Structure TIME_ZONE_INFORMATION
		Dim Bias As Integer
		''' <summary>
		''' Both name arrays are marshalled inline at a fixed 64 elements, with a SYSTEMTIME and a
		''' bias following each one.
		''' </summary>
		<VBFixedString(64), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=64)> Dim StandardName() As Char
		Dim StandardDate As SYSTEMTIME
		Dim StandardBias As Integer
		<VBFixedString(64), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=64)> Dim DaylightName() As Char
		Dim DaylightDate As SYSTEMTIME
		Dim DaylightBias As Integer
	End Structure

	Private Structure ITEMIDLIST
		Dim mkid As SHITEMID
	End Structure

	Private Structure OSVERSIONINFO
		Dim dwOSVersionInfoSize As Integer
		Dim dwMajorVersion As Integer
		Dim dwMinorVersion As Integer
		Dim dwBuildNumber As Integer
		Dim dwPlatformId As Integer
		<VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Dim szCSDVersion() As Char
		Dim wServicePackMajor As Short
		Dim wServicePackMinor As Short
		Dim wSuiteMask As Short
		Dim wProductType As Byte
		Dim wReserved As Byte
	End Structure

	Structure OFSTRUCT
		Dim cBytes As Byte
		Dim fFixedDisk As Byte
		Dim nErrCode As Short
		Dim Reserved1 As Short
		Dim Reserved2 As Short
		<VBFixedArray(128)> Dim szPathName() As Byte

		Public Sub Initialize()
			' Gives indices 0 to 128, matching VBFixedArray(128); this must run before the buffer
			' is used.
			ReDim szPathName(128)
		End Sub 'Initialize
	End Structure

	Structure POINTAPI
		Dim x As Integer
		Dim y As Integer
	End Structure

	Private Structure RECT
		Dim Left_Renamed As Integer
		Dim Top As Integer
		Dim Right_Renamed As Integer
		Dim Bottom As Integer
	End Structure

	Private Structure tableau
		''' <summary>
		''' Wraps a dynamic array so that arrays of arrays can be held; Ele stays Nothing until it
		''' is ReDim'd.
		''' </summary>
		Dim Ele() As Integer
	End Structure

	Enum TypeInfo
		CompanyName = 0
		FileDescription = 1
		Fileversion = 2
		InternalName = 3
		LegalCopyright = 4
		OriginalFileName = 5
		productName = 6
		ProductVersion = 7
	End Enum

	Private Structure SHITEMID
		Dim cb As Integer
		Dim abID As Byte
	End Structure

    Structure TypeSerreur
        Dim libelle As String
        Dim couleur As Integer
        Dim Duree As Double
    End Structure


	''' <summary>
	''' Logs the active form and control through a forced journal write, and writes nothing when
	''' there is no active form. For example, with form F1, no active control and an empty
	''' TexteJournal, the entry is "stopdev - Form active: F1 - Control actif:  - Libelle: ???"
	''' followed by a line break.
	''' </summary>
	Sub StopDev(Optional ByRef TexteJournal As String = "")
		Dim Nom As String
		Dim Texte As String = "stopdev - "
		' Any failure while reading form or control names is skipped, so the entry is still
		' attempted.
		On Error Resume Next
		Nom = "???"
		If Not Form.ActiveForm Is Nothing Then
			Nom = Form.ActiveForm.Name
			Dim NomControle As String = ""
			If Not Form.ActiveForm.ActiveControl Is Nothing Then
				NomControle = Form.ActiveForm.ActiveControl.Name
			End If
			Texte = Texte & "Form active: " & Nom & " - "
			Nom = "???"
			' Overwrites the placeholder, so a missing control leaves an empty name rather than
			' "???".
			Nom = NomControle
			Texte = Texte & "Control actif: " & Nom & " - "
			If TexteJournal = "" Then
				Nom = "???"
			Else
				Nom = TexteJournal
			End If
			Texte = Texte & "Libelle: " & Nom
			Texte = Texte & vbCrLf
			AjouteJournal(Texte, True)
		End If
		If FlgDev Then
		End If
	End Sub

	Sub sp_beep()
		Beep()
	End Sub
	Sub AjouteJournalDebug(ByRef s As String)
		Dim buf_ As String
  ' Adds a line break, then forces the write regardless of FlgJournal.
  buf_ = s & vbCrLf
  AjouteJournal(buf_, True)
	End Sub
	Function zzzErr(ByRef s As Object) As String
		zzzErr = ""
        Stop
	End Function
	Sub AjouteJournal(ByRef s As String, Optional ByRef FlgForceEcritureJournal As Boolean = False)

		Dim cFich As Short
		Static EnErreur As Boolean

		On Error Resume Next

        If FlgJournal Or FlgForceEcritureJournal Then

            ' Fixed file number 2: if other code holds number 2 open, FileOpen fails, and the
            ' error is swallowed here and reported below.
            cFich = 2
			FileOpen(cFich, RepertoireLoocal & "journal.txt", OpenMode.Append)
			If s = "" Then
				' An empty message still gets a timestamped line ended by PrintLine.
				PrintLine(cFich, FormatTime() & "   -   ")
			Else
				' Print adds no line end of its own, so any line break comes from the text
				' returned by BasChaine.AjouteCrLf.
				Print(cFich, FormatTime() & "   -   " & BasChaine.AjouteCrLf(s))
			End If
			FileClose(cFich)

			' StopDev logs through AjouteJournal with a forced write. EnErreur stays True during
			' that call, so a second failure inside it does not call StopDev again and cannot
			' recurse.
			If Err.Number <> 0 And Not EnErreur Then
				EnErreur = True
				StopDev()
				EnErreur = False
			End If

		End If

	End Sub


	Private Sub test_taille_journal()

		Dim TailleFich As Integer

		If TestPresenceFichier(RepertoireLoocal & "journal.txt") Then

			TailleFich = FileLen(RepertoireLoocal & "journal.txt")

			' A size of exactly 10,000,000 bytes triggers the move, while 9,999,999 does not. The
			' copy goes to RepertoireTemp, and the original is then deleted so that the next
			' Append opens a fresh file.
			If TailleFich >= 10000000 Then
				CopieFichier(RepertoireLoocal & "journal.txt", RepertoireTemp + "journal.old", True)
				EffaceFichier(RepertoireLoocal & "journal.txt")
			End If
		End If

	End Sub

End Module
