' These tests run two AxMSComm controls over a linked pty pair made by socat. MSCOMM_PORT_n
' environment variables map CommPort numbers to the pty paths. Data is read either from OnComm
' receive events or by polling Input, and both paths depend on Attendre, which keeps the message
' loop running for up to 10 seconds. The checks cover bytes moving both ways, emptying what a
' previous opening left on the line, and the error numbers for misuse.
Imports AxMSCommLib
Imports MSCommLib

''' <summary>
''' The MSComm stand-in carries the modem line of the lab-result reception: a pty pair from socat stands for it.
''' </summary>
Public Class MSCommTests

    ''' <summary>
    ''' Application.DoEvents runs the Windows Forms message queue between checks, so anything posted
    ''' there, such as OnComm handlers, can run while the test waits; the loop stops at the deadline
    ''' even if the condition never holds.
    ''' </summary>
    Private Shared Sub Attendre(ByVal condition As Func(Of Boolean))
        Dim fin = Date.Now.AddSeconds(10)
        Do Until condition() OrElse Date.Now > fin
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>What the line gives until n characters have come (10 seconds at most).</summary>
    Private Shared Function Lire(ByVal ligne As AxMSComm, ByVal n As Integer) As String
        Dim recu = ""
        Attendre(Function()
                     ' Input hands back what has been received since the last read, so each poll
                     ' appends to recu.
                     recu &= CStr(ligne.Input)
                     Return recu.Length >= n
                 End Function)
        Return recu
    End Function

    Private Shared Function NumeroErreur(ByVal action As Action) As Integer
        Try
            action()
        Catch ex As Exception
            Return Err.Number
        End Try
        Return 0
    End Function

    <Fact>
    Public Sub PasseDesOctetsDansLesDeuxSensSurUnePaireDePty()
        SurUnePaireDePty(Sub(dossier)
            ' Port 3 points at a path that is never created, which is used for the failed opening
            ' below.
            Environment.SetEnvironmentVariable("MSCOMM_PORT_3", dossier & "/absente")
            Using modem As New AxMSComm(), labo As New AxMSComm()
                Dim recu = ""
                AddHandler labo.OnComm, Sub()
                                            If labo.CommEvent = OnCommConstants.comEvReceive Then recu &= CStr(labo.Input)
                                        End Sub
                For Each ligne In {modem, labo}
                    ligne.Settings = "9600, N, 8, 1"
                    ligne.InputLen = 1024
                    ' An RThreshold of 1 makes the control raise OnComm with comEvReceive as soon
                    ' as one character has arrived.
                    ligne.RThreshold = 1
                    ligne.Handshaking = HandshakeConstants.comRTSXOnXOff
                    ligne.DTREnable = True
                    ligne.RTSEnable = True
                Next
                modem.CommPort = 1
                labo.CommPort = 2
                modem.PortOpen = True
                labo.PortOpen = True
                ' Opening a port that is already open raises 8005.
                Assert.Equal(8005, NumeroErreur(Sub() modem.PortOpen = True))

                ' The nine characters are R, I, N, G, CR, LF, é, Chr(1) and Chr(255). Each must
                ' arrive unchanged as one character, which the raw pty setting allows.
                modem.Output = "RING" & vbCrLf & "é" & Chr(1) & Chr(255)
                Attendre(Function() recu.Length >= 9)
                Assert.Equal("RING" & vbCrLf & "é" & Chr(1) & Chr(255), recu)

                labo.Output = "ATA" & vbCrLf
                Assert.Equal("ATA" & vbCrLf, Lire(modem, 5))

                modem.PortOpen = False
                ' Writing to a closed port raises 8018.
                Assert.Equal(8018, NumeroErreur(Sub() modem.Output = "AT"))
                modem.CommPort = 3
                Assert.Equal(8002, NumeroErreur(Sub() modem.PortOpen = True))
                ' An invalid parity letter in Settings raises 380.
                Assert.Equal(380, NumeroErreur(Sub() modem.Settings = "9600,X,8,1"))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub LOuvertureVideCeQuUneOuverturePrecedenteALaisseSurLaLigne()
        SurUnePaireDePty(Sub(dossier)
            Using modem As New AxMSComm() With {.CommPort = 1}, labo As New AxMSComm() With {.CommPort = 2}
                modem.PortOpen = True
                labo.PortOpen = True
                ' The modem probe closes the line without reading every answer to its AT commands.
                labo.Output = "OK" & vbCrLf & "OK" & vbCrLf
                ' The pauses let the two OK lines reach the modem's side unread before it closes
                ' and let the closing settle.
                Threading.Thread.Sleep(500)
                modem.PortOpen = False
                Threading.Thread.Sleep(200)
                modem.PortOpen = True
                labo.Output = "RING" & vbCrLf
                ' Lire returns once at least 6 characters have come, so any OK left from before
                ' would show at the front and fail the comparison.
                Assert.Equal("RING" & vbCrLf, Lire(modem, 6))
            End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' A socat pty pair in a folder of its own: ligneA is port 1, ligneB port 2.
    ''' </summary>
    Private Shared Sub SurUnePaireDePty(ByVal essai As Action(Of String))
        Dim dossier = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dossier)
        ' raw and echo=0 keep socat's ptys from translating or echoing bytes; link= puts stable
        ' names for them in the folder.
        Dim socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & dossier & "/ligneA pty,raw,echo=0,link=" & dossier & "/ligneB") With {.UseShellExecute = False})
        Try
            ' The links appear only after socat has started, so the ports are mapped once both
            ' exist.
            Attendre(Function() File.Exists(dossier & "/ligneA") AndAlso File.Exists(dossier & "/ligneB"))
            Environment.SetEnvironmentVariable("MSCOMM_PORT_1", dossier & "/ligneA")
            Environment.SetEnvironmentVariable("MSCOMM_PORT_2", dossier & "/ligneB")
            essai(dossier)
        Finally
            ' socat is killed and waited for before the folder holding its links is deleted.
            socat.Kill()
            socat.WaitForExit()
            Directory.Delete(dossier, True)
        End Try
    End Sub

End Class
