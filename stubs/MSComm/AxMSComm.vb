' Stand-in for the MSComm serial-port control (MSCOMM32.OCX, through its AxMSCommLib wrapper), over
' System.IO.Ports.SerialPort. Port n is the device that the setting MSCOMM_PORT_<n> (an environment variable)
' names, else /dev/ttyS<n-1>. A line whose modem-control signals can't be set, such as a pty from socat,
' which Mono's SerialPort can't open, is read and written through its file descriptor, where the line
' settings have no meaning. A timer watching the line raises OnComm (comEvReceive) on the UI thread once
' RThreshold characters wait. Errors carry MSComm's numbers: 380 invalid property value, 8002 invalid port
' number, 8005 port already open, 8018 operation valid only when the port is open.
Imports System.Runtime.InteropServices
Imports Mono.Unix.Native

Namespace Global.AxMSCommLib

    Public Class AxMSComm
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        ''' <summary>
        ''' Raised after CommEvent is set.
        ''' </summary>
        Public Event OnComm(ByVal sender As Object, ByVal e As EventArgs)

        Private Shared ReadOnly Ansi As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
        Private WithEvents Veille As New Timer() With {.Interval = 10}
        Private Port As IO.Ports.SerialPort
        Private Descripteur As Integer = -1
        Private ReadOnly Recus As New List(Of Byte)
        ''' <summary>
        ''' Characters come in since the last OnComm.
        ''' </summary>
        Private Nouveaux As Integer
        Private mCommPort As Short = 1
        Private mSettings As String = "9600,N,8,1"
        Private mCommEvent As Short

        Public Sub New()
            ' The control has no face at run time.
            Visible = False
        End Sub

        Public Property OcxState As AxHost.State
        Public Property Handshaking As MSCommLib.HandshakeConstants
        Public Property DTREnable As Boolean
        Public Property RTSEnable As Boolean
        Public Property InBufferSize As Short = 1024
        Public ReadOnly Property OutBufferSize As Short = 512
        ''' <summary>
        ''' How many characters Input takes at most; 0 takes all.
        ''' </summary>
        Public Property InputLen As Short
        Public Property RThreshold As Short
        Public Property SThreshold As Short

        Public ReadOnly Property CommEvent As Short
            Get
                Return mCommEvent
            End Get
        End Property

        Public Property CommPort As Short
            Get
                Return mCommPort
            End Get
            Set(ByVal value As Short)
                If PortOpen Then Erreur(8005, "Port already open")
                If value < 1 Then Erreur(8002, "Invalid port number")
                mCommPort = value
            End Set
        End Property

        ''' <summary>
        ''' "baud,parity,data bits,stop bits", e.g. "9600,N,8,1"; spaces are allowed around the commas.
        ''' </summary>
        Public Property Settings As String
            Get
                Return mSettings
            End Get
            Set(ByVal value As String)
                Dim p = value.Split(","c).Select(Function(s) s.Trim().ToUpperInvariant()).ToArray()
                If p.Length <> 4 OrElse Not IsNumeric(p(0)) OrElse p(1).Length <> 1 OrElse "NOEMS".IndexOf(p(1)) < 0 OrElse
                   Not {"4", "5", "6", "7", "8"}.Contains(p(2)) OrElse Not {"1", "1.5", "2"}.Contains(p(3)) Then
                    Erreur(380, "Invalid property value")
                End If
                mSettings = value
            End Set
        End Property

        Public Property PortOpen As Boolean
            Get
                Return Port IsNot Nothing OrElse Descripteur >= 0
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso PortOpen Then Erreur(8005, "Port already open")
                If value Then Ouvrir() Else Fermer()
            End Set
        End Property

        ''' <summary>
        ''' Takes the waiting characters (at most InputLen) out of the receive buffer.
        ''' </summary>
        Public ReadOnly Property Input As Object
            Get
                If Not PortOpen Then Erreur(8018, "Operation valid only when the port is open")
                Aspirer()
                Dim n = If(InputLen = 0, Recus.Count, Math.Min(InputLen, Recus.Count))
                Dim texte = Ansi.GetString(Recus.GetRange(0, n).ToArray())
                Recus.RemoveRange(0, n)
                Return texte
            End Get
        End Property

        Public WriteOnly Property Output As Object
            Set(ByVal value As Object)
                If Not PortOpen Then Erreur(8018, "Operation valid only when the port is open")
                Dim octets = If(TypeOf value Is Byte(), DirectCast(value, Byte()), Ansi.GetBytes(CStr(value)))
                If Port IsNot Nothing Then Port.Write(octets, 0, octets.Length) Else EcrireDescripteur(octets)
            End Set
        End Property

        ''' <summary>
        ''' Characters written and not yet sent.
        ''' </summary>
        Public ReadOnly Property OutBufferCount As Short
            Get
                Return If(Port Is Nothing, 0, Port.BytesToWrite)
            End Get
        End Property

        Private Const TIOCMGET As ULong = &H5415UL

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function ioctl(ByVal fd As Integer, ByVal requete As ULong, ByRef signaux As Integer) As Integer
        End Function

        Private Const TCIFLUSH As Integer = 0

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function tcflush(ByVal fd As Integer, ByVal file As Integer) As Integer
        End Function

        Private Shared Sub Erreur(ByVal numero As Integer, ByVal texte As String)
            Err.Raise(numero, "MSComm", texte)
        End Sub

        Private Sub Ouvrir()
            Dim nom = Environment.GetEnvironmentVariable("MSCOMM_PORT_" & mCommPort)
            If String.IsNullOrEmpty(nom) Then nom = "/dev/ttyS" & (mCommPort - 1)
            If Not File.Exists(nom) Then Erreur(8002, "Invalid port number")
            Dim p = mSettings.Split(","c).Select(Function(s) s.Trim().ToUpperInvariant()).ToArray()
            Dim ligne As New IO.Ports.SerialPort(nom, CInt(p(0)), CType("NOEMS".IndexOf(p(1)), IO.Ports.Parity), CInt(p(2)),
                                                 If(p(3) = "1", IO.Ports.StopBits.One, If(p(3) = "2", IO.Ports.StopBits.Two, IO.Ports.StopBits.OnePointFive)))
            ligne.Handshake = CType(Handshaking, IO.Ports.Handshake)
            ligne.DtrEnable = DTREnable
            If ligne.Handshake = IO.Ports.Handshake.None OrElse ligne.Handshake = IO.Ports.Handshake.XOnXOff Then ligne.RtsEnable = RTSEnable
            ligne.ReadBufferSize = InBufferSize
            ' A line without modem-control signals (a pty) is not handed to SerialPort: Mono's opens it, sets it, fails on
            ' the signals and leaves that descriptor open until a GC finalizes it on its own thread.
            Descripteur = Syscall.open(nom, OpenFlags.O_RDWR Or OpenFlags.O_NOCTTY Or OpenFlags.O_NONBLOCK)
            Dim signaux As Integer
            If Descripteur >= 0 AndAlso ioctl(Descripteur, TIOCMGET, signaux) = 0 Then Syscall.close(Descripteur) : Descripteur = -1
            Try
                If Descripteur < 0 Then ligne.Open() : Port = ligne
            Catch ex As UnauthorizedAccessException
                Erreur(8005, "Port already open")
            Catch ex As IOException
                Descripteur = Syscall.open(nom, OpenFlags.O_RDWR Or OpenFlags.O_NOCTTY Or OpenFlags.O_NONBLOCK)
                If Descripteur < 0 Then Erreur(8002, "Invalid port number")
            End Try
            ' Like the control, opening empties the input queue: a pty keeps what was left unread.
            If Port IsNot Nothing Then Port.DiscardInBuffer() Else tcflush(Descripteur, TCIFLUSH)
            Recus.Clear()
            Nouveaux = 0
            Veille.Enabled = True
        End Sub

        Private Sub Fermer()
            Veille.Enabled = False
            If Port IsNot Nothing Then Port.Close()
            Port = Nothing
            If Descripteur >= 0 Then Syscall.close(Descripteur)
            Descripteur = -1
            Recus.Clear()
        End Sub

        ''' <summary>
        ''' Moves what the line has received into the receive buffer.
        ''' </summary>
        Private Sub Aspirer()
            Dim octets As Byte() = Nothing
            If Port IsNot Nothing AndAlso Port.BytesToRead > 0 Then
                ReDim octets(Port.BytesToRead - 1)
                ReDim Preserve octets(Port.Read(octets, 0, octets.Length) - 1)
            ElseIf Descripteur >= 0 Then
                Dim tampon = Marshal.AllocHGlobal(4096)
                Try
                    Dim n = Syscall.read(Descripteur, tampon, 4096)
                    If n > 0 Then
                        ReDim octets(CInt(n) - 1)
                        Marshal.Copy(tampon, octets, 0, CInt(n))
                    End If
                Finally
                    Marshal.FreeHGlobal(tampon)
                End Try
            End If
            If octets Is Nothing OrElse octets.Length = 0 Then Return
            Recus.AddRange(octets)
            Nouveaux += octets.Length
        End Sub

        Private Sub EcrireDescripteur(ByVal octets As Byte())
            Dim tampon = Marshal.AllocHGlobal(octets.Length)
            Try
                Marshal.Copy(octets, 0, tampon, octets.Length)
                Dim ecrits = 0
                While ecrits < octets.Length
                    Dim n = Syscall.write(Descripteur, IntPtr.Add(tampon, ecrits), CULng(octets.Length - ecrits))
                    If n > 0 Then
                        ecrits += CInt(n)
                    ElseIf Stdlib.GetLastError() = Errno.EAGAIN Then
                        ' The line is full: let it drain.
                        Threading.Thread.Sleep(1)
                    Else
                        Exit While
                    End If
                End While
            Finally
                Marshal.FreeHGlobal(tampon)
            End Try
        End Sub

        Private Sub Veille_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Veille.Tick
            If Not PortOpen Then Return
            Aspirer()
            If RThreshold > 0 AndAlso Nouveaux > 0 AndAlso Recus.Count >= RThreshold Then
                Nouveaux = 0
                mCommEvent = MSCommLib.OnCommConstants.comEvReceive
                RaiseEvent OnComm(Me, EventArgs.Empty)
            End If
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Fermer()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
