' Stand-in for the enums of the MSComm control's type library (MSCOMM32.OCX), with the values the control uses.
Namespace Global.MSCommLib

    Public Enum HandshakeConstants
        comXOnXoff = 1
        comRTSXOnXOff = 3
    End Enum

    Public Enum OnCommConstants
        comEvSend = 1
        comEvReceive = 2
        comEvCTS = 3
        comEvDSR = 4
        comEvCD = 5
        comEvRing = 6
        comEvEOF = 7
    End Enum

End Namespace
