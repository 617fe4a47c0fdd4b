' Declares the Windows API calls and layouts used to list spooler ports, configure a port, read
' serial event masks and modem status, and set list box tab stops. EnumPorts fills a buffer with
' PORT_INFO_2 records whose string fields hold addresses, so lstrlenA and lstrcpyA measure and
' copy the text behind them.
Option Strict Off
Option Explicit On
Module ModuleEnumPorts
	'API pretty much free standing.
	Public Const SIZEOFPORT_INFO_2 As Short = 20
	Public Const LB_SETTABSTOPS As Integer = &H192
	Public Structure PORT_INFO_2
		''' <summary>
		''' These three hold addresses of strings, not text.
		''' </summary>
		Dim pPortName As Integer
		Dim pMonitorName As Integer
		Dim pDescription As Integer
		''' <summary>
		''' Holds a combination of PortTypes bits; test each one with And.
		''' </summary>
		Dim fPortType As Integer
		Dim Reserved As Integer
	End Structure

    Public Declare Function GetCommMask Lib "kernel32"  Alias "GetCommMask"(ByVal hFile As Integer, ByRef lpEvtMask As Integer) As Integer
    Public Declare Function GetCommModemStatus Lib "kernel32"  Alias "GetCommModemStatus"(ByVal hFile As Integer, ByRef lpModemStat As Integer) As Integer
	''' <summary>
	''' Bit flags that combine: a port that can be read and written reports 3.
	''' </summary>
	Public Enum PortTypes
		PORT_TYPE_WRITE = &H1
        PORT_TYPE_READ = &H2
        PORT_TYPE_REDIRECTED = &H4
		PORT_TYPE_NET_ATTACHED = &H8
	End Enum
	Public Declare Function ConfigurePort Lib "winspool.drv"  Alias "ConfigurePortA"(ByVal pName As String, ByVal hwnd As Integer, ByVal pPortName As String) As Integer
	
    ''' <summary>
    ''' Pass level 2 to get PORT_INFO_2 records; pcbNeeded gives the buffer size required and
    ''' pcReturned the record count.
    ''' </summary>
    Public Declare Function EnumPorts Lib "winspool.drv"  Alias "EnumPortsA"(ByVal pName As String, ByVal nLevel As Integer, ByRef lpbPorts As String, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer, ByRef pcReturned As Integer) As Integer
    Public Declare Function lstrlenA Lib "kernel32"  Alias "lstrlenA"(ByRef lpString As String) As Integer
    Public Declare Function lstrcpyA Lib "kernel32"  Alias "lstrcpyA"(ByRef lpString1 As String, ByRef lpString2 As String) As Integer

    ''' <summary>
    ''' With LB_SETTABSTOPS, wParam is the number of tab stops.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32"  Alias "SendMessageA"(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As String) As Integer
End Module
