' Stand-in for the kernel32 and wininet functions of the clock, the machine and its network connection
' (QueryPerformanceCounter/Frequency, GetTickCount, GetWindowsDirectory, GetComputerName,
' InternetGetConnectedStateEx), answered from this machine.
Public Module Systeme

    Public Function QueryPerformanceCounter(ByRef lpPerformanceCount As Long) As Integer
        lpPerformanceCount = Diagnostics.Stopwatch.GetTimestamp()
        Return 1
    End Function

    Public Function QueryPerformanceFrequency(ByRef lpFrequency As Long) As Integer
        lpFrequency = Diagnostics.Stopwatch.Frequency
        Return 1
    End Function

    ''' <summary>
    ''' Milliseconds since the system started, wrapping as the Windows count does.
    ''' </summary>
    Public Function GetTickCount() As Integer
        Return Environment.TickCount
    End Function

    Public Function GetWindowsDirectory(ByRef lpBuffer As String, ByVal nSize As Integer) As Integer
        Return Remplir(lpBuffer, RepertoireWindows(), nSize)
    End Function

    ''' <summary>
    ''' Returns 0, with nSize set to the size needed, when the buffer is too small for the name and its Chr(0).
    ''' </summary>
    Public Function GetComputerName(ByRef lpBuffer As String, ByRef nSize As Integer) As Integer
        Dim nom = Environment.MachineName
        If nom.Length + 1 > nSize Then
            nSize = nom.Length + 1
            Return 0
        End If
        nSize = Remplir(lpBuffer, nom, nSize)
        Return 1
    End Function

    ''' <summary>
    ''' Connected, as a LAN connection, when a network interface is up (the loopback counts: a server may be
    ''' this machine); the connection name is that interface's.
    ''' </summary>
    Public Function InternetGetConnectedStateEx(ByRef lpSFlags As Integer, ByRef lpszConnectionName As String, ByVal dwNameLen As Integer, ByVal dwReserved As Integer) As Integer
        Const INTERNET_CONNECTION_LAN As Integer = 2
        Dim actif = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().FirstOrDefault(Function(i) i.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up OrElse i.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.Loopback)
        lpSFlags = If(actif Is Nothing, 0, INTERNET_CONNECTION_LAN)
        If actif Is Nothing Then Return 0
        Remplir(lpszConnectionName, actif.Name, dwNameLen)
        Return 1
    End Function

End Module
