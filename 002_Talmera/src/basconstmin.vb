' Gathers shared constants and Win32 entry points for the rest of the program: mouse-button bit
' masks, data type codes, window message identifiers, raster and file-open flags, and Declare
' statements into shell32, kernel32, user32 and gdi32. The constants feed the matching API
' parameters: WM_ values go to SendMessage or PostMessage, OF_ flags to OpenFile's wStyle,
' rooll_SRCCOPY to StretchBlt's dwRop and SW_HIDE to a show-command argument. POINTAPI and
' OFSTRUCT are the records those calls fill by reference, and OFSTRUCT needs Initialize called
' first so that its byte buffer exists.
Option Strict Off
Option Explicit On
Module basconstmin
	'progiciel : GESTION DES MESURES
	'fichier : basconstmin
	'Description : Constantes
	
	'Elles servent à identifier les boutons sur lesquels on clique : gauche, droit
	'ou central, en agissant sur les bits de poids faible de la variable button
	'correspondant à la numérotation binaire
	Public Const LEFT_BUTTON As Short = 1
	''' <summary>
	''' Each value is a distinct power of two, so a button value can be tested with And: a value of
	''' 5 And MIDDLE_BUTTON gives 4, which is nonzero, while 5 And RIGHT_BUTTON gives 0.
	''' </summary>
	Public Const RIGHT_BUTTON As Short = 2
	Public Const MIDDLE_BUTTON As Short = 4
	'Données
	Public Const DB_BOOLEAN As Short = 1
	''' <summary>
	''' These type codes run from 1 to 12 with 9 absent, so any code that compares against them must
	''' use the same numbering.
	''' </summary>
	Public Const DB_BYTE As Short = 2
	Public Const DB_INTEGER As Short = 3
	Public Const DB_LONG As Short = 4
	Public Const DB_CURRENCY As Short = 5
	Public Const DB_SINGLE As Short = 6
	Public Const DB_DOUBLE As Short = 7
	Public Const DB_DATE As Short = 8
	Public Const DB_TEXT As Short = 10
	Public Const DB_LONGBINARY As Short = 11
	Public Const DB_MEMO As Short = 12
	'Constantes pour les différents items de l'envoi d'un message
	Public Const WM_NULL As Integer = &H0
	Public Const WM_CREATE As Integer = &H1
	Public Const WM_DESTROY As Integer = &H2
	Public Const WM_MOVE As Integer = &H3
	Public Const WM_SIZE As Integer = &H5
	Public Const WM_ACTIVATE As Integer = &H6
	'       WParam is one of the following:
	Public Const WA_INACTIVE As Short = 0
	Public Const WA_ACTIVE As Short = 1
	Public Const WA_CLICKACTIVE As Short = 2
	Public Const WM_SETFOCUS As Integer = &H7
	Public Const WM_KILLFOCUS As Integer = &H8
	Public Const WM_ENABLE As Integer = &HA
	Public Const WM_SETREDRAW As Integer = &HB
	Public Const WM_SETTEXT As Integer = &HC
	Public Const WM_GETTEXT As Integer = &HD
	Public Const WM_GETTEXTLENGTH As Integer = &HE
	Public Const WM_PAINT As Integer = &HF
	Public Const WM_CLOSE As Integer = &H10
	Public Const WM_QUERYENDSESSION As Integer = &H11
	Public Const WM_QUIT As Integer = &H12
	Public Const WM_QUERYOPEN As Integer = &H13
	Public Const WM_ERASEBKGND As Integer = &H14
	Public Const WM_SYSCOLORCHANGE As Integer = &H15
	Public Const WM_ENDSESSION As Integer = &H16
	Public Const WM_SHOWWINDOW As Integer = &H18
	Public Const WM_WININICHANGE As Integer = &H1A
	Public Const WM_DEVMODECHANGE As Integer = &H1B
	Public Const WM_ACTIVATEAPP As Integer = &H1C
	Public Const WM_FONTCHANGE As Integer = &H1D
	Public Const WM_TIMECHANGE As Integer = &H1E
	Public Const WM_CANCELMODE As Integer = &H1F
	Public Const WM_SETCURSOR As Integer = &H20
	Public Const WM_MOUSEACTIVATE As Integer = &H21
	Public Const WM_CHILDACTIVATE As Integer = &H22
	Public Const WM_QUEUESYNC As Integer = &H23
	''' <summary>
	''' Passed as the dwRop argument of StretchBlt.
	''' </summary>
	Public Const rooll_SRCCOPY As Integer = &HCC0020 'copie la source directement sur la destination
	''' <summary>
	''' The OpenFile style is built with Or: one access mode from the low bits combined with one
	''' share mode from &amp;H10 to &amp;H40, for example OF_READWRITE Or OF_SHARE_DENY_NONE gives
	''' &amp;H42. OF_READ and OF_SHARE_COMPAT are zero, so they are what OpenFile gets when no other
	''' bit of their group is set.
	''' </summary>
	Public Const OF_READ As Integer = &H0
	Public Const OF_WRITE As Integer = &H1
	Public Const OF_READWRITE As Integer = &H2
	Public Const OF_SHARE_COMPAT As Integer = &H0
	Public Const OF_SHARE_EXCLUSIVE As Integer = &H10
	Public Const OF_SHARE_DENY_WRITE As Integer = &H20
	Public Const OF_SHARE_DENY_READ As Integer = &H30
	Public Const OF_SHARE_DENY_NONE As Integer = &H40
	Public Const OF_PARSE As Integer = &H100
	Public Const OF_DELETE As Integer = &H200
	Public Const OF_VERIFY As Integer = &H400
	Public Const OF_CANCEL As Integer = &H800
	Public Const OF_CREATE As Integer = &H1000
	Public Const OF_PROMPT As Integer = &H2000
	Public Const OF_EXIST As Integer = &H4000
	Public Const OF_REOPEN As Integer = &H8000
	''' <summary>
	''' Used as the upper bound of the OFSTRUCT path buffer, both in its VBFixedArray attribute and
	''' in Initialize.
	''' </summary>
	Public Const OFS_MAXPATHNAME As Short = 128
	''' <summary>
	''' Suitable for the nShowCmd of ShellExecute or the nCmdShow of WinExec.
	''' </summary>
	Public Const SW_HIDE As Short = 0
	
    ''' <summary>
    ''' The aliases ending in A are the ANSI entry points, so String arguments are marshalled as
    ''' ANSI text; window and device handles are carried as 32-bit Integer.
    ''' </summary>
    Public Declare Function ShellExecute Lib "SHELL32.DLL"  Alias "ShellExecuteA"(ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Public Declare Function WinExec Lib "KERNEL32.DLL"  Alias "WinExec"(ByVal lpCmdLine As String, ByVal nCmdShow As Integer) As Integer
    Public Declare Function OpenFile Lib "KERNEL32.DLL"  Alias "OpenFile"(ByVal lpFileName As String, ByRef lpReOpenBuff As OFSTRUCT, ByVal wStyle As Integer) As Integer
    Public Declare Function ClientToScreen Lib "USER32.DLL"  Alias "ClientToScreen"(ByVal hWnd As Integer, ByRef lpPoint As POINTAPI) As Integer
    Public Declare Function ScreenToClient Lib "USER32.DLL"  Alias "ScreenToClient"(ByVal hWnd As Integer, ByRef lpPoint As POINTAPI) As Integer
    Public Declare Function SetParent Lib "USER32.DLL"  Alias "SetParent"(ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer
    Public Declare Function GetParent Lib "USER32.DLL"  Alias "GetParent"(ByVal hWndChild As Integer) As Integer
    Public Declare Function StretchBlt Lib "GDI32.DLL"  Alias "StretchBlt"(ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer) As Integer
    Public Declare Function SetCapture Lib "USER32.DLL"  Alias "SetCapture"(ByVal hWnd As Integer) As Integer
    Public Declare Function GetCapture Lib "USER32.DLL"  Alias "GetCapture"() As Integer
    Public Declare Function ReleaseCapture Lib "USER32.DLL"  Alias "ReleaseCapture"() As Integer
    Public Declare Function GetCursorPos Lib "USER32.DLL"  Alias "GetCursorPos"(ByRef lpPoint As POINTAPI) As Integer
    Public Declare Function WindowFromPoint Lib "USER32.DLL"  Alias "WindowFromPoint"(ByVal xPoint As Integer, ByVal yPoint As Integer) As Integer
    ''' <summary>
    ''' lParam is ByRef here, so the callee receives the address of the Integer, whereas PostMessage
    ''' below passes lParam by value.
    ''' </summary>
    Public Declare Function SendMessage Lib "USER32.DLL"  Alias "SendMessageA"(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    Public Declare Function PostMessage Lib "USER32.DLL"  Alias "PostMessageA"(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function GetSystemMetrics Lib "USER32.DLL"  Alias "GetSystemMetrics"(ByVal nIndex As Integer) As Integer
    Public Declare Function GetFocus Lib "USER32.DLL"  Alias "GetFocus"() As Integer
    Public Declare Function GetKeyState Lib "USER32.DLL"  Alias "GetKeyState"(ByVal nVirtKey As Integer) As Short
    Public Declare Function WriteProfileString Lib "KERNEL32.DLL"  Alias "WriteProfileStringA"(ByVal lpszSection As String, ByVal lpszKeyName As String, ByVal lpszString As String) As Integer
    ''' <summary>
    ''' lpReturnedString must already hold nSize characters, for example from Space(nSize), because
    ''' the API writes into that buffer and returns the number of characters copied.
    ''' </summary>
    Public Declare Function GetProfileSection Lib "KERNEL32.DLL"  Alias "GetProfileSectionA"(ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer) As Integer
    Public Declare Function WriteProfileSection Lib "KERNEL32.DLL"  Alias "WriteProfileSectionA"(ByVal lpAppName As String, ByVal lpString As String) As Integer
    Public Declare Function GetPrivateProfileSection Lib "KERNEL32.DLL"  Alias "GetPrivateProfileSectionA"(ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileSection Lib "KERNEL32.DLL"  Alias "WritePrivateProfileSectionA"(ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' The array goes to the API as a pointer to its first byte, and GetKeyboardState fills 256
    ''' entries, so the caller must size it to at least 256.
    ''' </summary>
    Public Declare Function GetKeyboardState Lib "USER32.DLL"  Alias "GetKeyboardState"(ByVal pbKeyState() As Byte) As Integer
    Public Declare Sub GlobalMemoryStatus Lib "KERNEL32.DLL"  Alias "GlobalMemoryStatus"(ByRef lpbuffer As  BasSysteme.memoryStatus)

	''' <summary>
	''' Mirrors the Win32 POINT layout of two 32-bit values; the calls that take it ByRef read and
	''' rewrite it in place, so ClientToScreen converts the caller's own variable.
	''' </summary>
	Public Structure POINTAPI
		Dim x As Integer
		Dim y As Integer
	End Structure
	
	''' <summary>
	''' Follows the Win32 OFSTRUCT field order; since an array inside a Structure starts as Nothing,
	''' Initialize must run before the structure is passed to OpenFile.
	''' </summary>
	Public Structure OFSTRUCT
		Dim cBytes As Byte
		Dim fFixedDisk As Byte
		Dim nErrCode As Short
		Dim Reserved1 As Short
		Dim Reserved2 As Short
		<VBFixedArray(OFS_MAXPATHNAME)> 	Public szPathName() As Byte
		Public Sub Initialize()
			' Uses the same upper bound as the VBFixedArray attribute, so the allocated buffer
			' agrees with the declared fixed size.
			ReDim szPathName(OFS_MAXPATHNAME)
		End Sub
	End Structure
End Module
