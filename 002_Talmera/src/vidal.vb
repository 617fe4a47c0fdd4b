Module vidal
    Public interface_vidal As Vidal_interface
    Public threadVidal As System.Threading.Thread
    Public VidalLibrary As Boolean = False
#If VIDAL_API Then ' the commercial drug API is not to be had: VidalOrdonnanceLibrary.vb is out of the build
    Public vapi As VidalAPI.ProductLine = Nothing
#End If
    Function minute2(ByRef vecart As Short) As Short
        Dim d As Date

        d = DateAdd(DateInterval.Second, vecart, Now)
        ' Spins while pumping window messages so the screen stays responsive; zero or negative
        ' seconds return immediately, always yielding -1.
        While Now < d
            System.Windows.Forms.Application.DoEvents()
        End While
        minute2 = -1

    End Function
    Public Sub testVidal()

        VidalLibrary = False
        interface_vidal = New VidalOrdonnanceIntegre

    End Sub
End Module
