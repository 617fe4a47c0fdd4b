' Stand-in for the user32 window functions the program calls (GetDesktopWindow, GetWindow, GetWindowText,
' IsWindowVisible, GetWindowThreadProcessId, ShowWindow, SetWindowPos, SetForegroundWindow, LockWindowUpdate).
' They answer as a desktop where no other program runs: the only windows are this program's own forms and
' controls, found from their handles.
Public Module Fenetres

    ''' <summary>
    ''' The desktop is no control of this program: it gets a handle of its own, which no form has.
    ''' </summary>
    Private Const Bureau As Integer = &H10010
    Private Verrouillee As Control

    Private Function Fenetre(ByVal hwnd As Integer) As Control
        Return If(hwnd = 0 OrElse hwnd = Bureau, Nothing, Control.FromHandle(New IntPtr(hwnd)))
    End Function

    Public Function GetDesktopWindow() As Integer
        Return Bureau
    End Function

    ''' <summary>
    ''' GW_CHILD (5) gives the first top-level form for the desktop, else the first child control;
    ''' GW_HWNDNEXT (2) the next window at the same level. 0 when there is none.
    ''' </summary>
    Public Function GetWindow(ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer
        Const GW_HWNDNEXT As Integer = 2, GW_CHILD As Integer = 5
        Dim formes = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.TopLevel).Select(Function(f) f.Handle.ToInt32()).ToList()
        Dim c = Fenetre(hwnd)
        Dim liste As List(Of Integer)
        If wCmd = GW_CHILD Then
            liste = If(hwnd = Bureau, formes, If(c Is Nothing, New List(Of Integer), c.Controls.Cast(Of Control)().Select(Function(e) e.Handle.ToInt32()).ToList()))
            Return liste.FirstOrDefault()
        ElseIf wCmd = GW_HWNDNEXT AndAlso c IsNot Nothing Then
            liste = If(c.Parent Is Nothing, formes, c.Parent.Controls.Cast(Of Control)().Select(Function(e) e.Handle.ToInt32()).ToList())
            Return liste.SkipWhile(Function(h) h <> hwnd).Skip(1).FirstOrDefault()
        End If
        Return 0
    End Function

    Public Function GetWindowText(ByVal hwnd As Integer, ByRef lpString As String, ByVal cch As Integer) As Integer
        Dim c = Fenetre(hwnd)
        Return Remplir(lpString, If(c Is Nothing, "", c.Text), cch)
    End Function

    Public Function IsWindowVisible(ByVal hwnd As Integer) As Integer
        Dim c = Fenetre(hwnd)
        Return If(c IsNot Nothing AndAlso c.Visible, 1, 0)
    End Function

    ''' <summary>
    ''' Returns the id of the thread that made the window, and puts this process's id into lpdwProcessId.
    ''' </summary>
    Public Function GetWindowThreadProcessId(ByVal hwnd As Integer, ByRef lpdwProcessId As Integer) As Integer
        If Fenetre(hwnd) Is Nothing Then Return 0
        lpdwProcessId = Process.GetCurrentProcess().Id
        Return AppDomain.GetCurrentThreadId()
    End Function

    ''' <summary>
    ''' 0 hides; 2, 6, 7 minimize; 3 maximizes; 1 and 9 restore; the others show. Returns 1 when the window was visible.
    ''' </summary>
    Public Function ShowWindow(ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
        Dim c = Fenetre(hwnd)
        If c Is Nothing Then Return 0
        Dim avant = If(c.Visible, 1, 0)
        Dim f = TryCast(c, Form)
        If f IsNot Nothing Then
            Select Case nCmdShow
                Case 2, 6, 7 : f.WindowState = FormWindowState.Minimized
                Case 3 : f.WindowState = FormWindowState.Maximized
                Case 1, 9 : f.WindowState = FormWindowState.Normal
            End Select
        End If
        c.Visible = (nCmdShow <> 0)
        Return avant
    End Function

    ''' <summary>
    ''' Moves and sizes the window unless SWP_NOMOVE (2) / SWP_NOSIZE (1); brings it to the front unless
    ''' SWP_NOZORDER (4); SWP_SHOWWINDOW (&amp;H40) and SWP_HIDEWINDOW (&amp;H80) show and hide it.
    ''' </summary>
    Public Function SetWindowPos(ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
        Dim c = Fenetre(hwnd)
        If c Is Nothing Then Return 0
        If (wFlags And 2) = 0 Then c.Location = New Drawing.Point(x, y)
        If (wFlags And 1) = 0 Then c.Size = New Drawing.Size(cx, cy)
        If (wFlags And 4) = 0 AndAlso hWndInsertAfter = 0 Then c.BringToFront()
        If (wFlags And &H40) <> 0 Then c.Visible = True
        If (wFlags And &H80) <> 0 Then c.Visible = False
        Return 1
    End Function

    Public Function SetForegroundWindow(ByVal hwnd As Integer) As Integer
        Dim c = Fenetre(hwnd)
        If c Is Nothing OrElse c.FindForm() Is Nothing Then Return 0
        c.FindForm().Activate()
        Return 1
    End Function

    ''' <summary>
    ''' Stops the window redrawing until LockWindowUpdate(0); one window at a time, as on Windows.
    ''' </summary>
    Public Function LockWindowUpdate(ByVal hwndLock As Integer) As Integer
        If hwndLock = 0 Then
            If Verrouillee Is Nothing Then Return 0
            If TypeOf Verrouillee Is ListView Then DirectCast(Verrouillee, ListView).EndUpdate() Else Verrouillee.ResumeLayout()
            Verrouillee = Nothing
            Return 1
        End If
        If Verrouillee IsNot Nothing Then Return 0
        Verrouillee = Fenetre(hwndLock)
        If Verrouillee Is Nothing Then Return 0
        If TypeOf Verrouillee Is ListView Then DirectCast(Verrouillee, ListView).BeginUpdate() Else Verrouillee.SuspendLayout()
        Return 1
    End Function

End Module
