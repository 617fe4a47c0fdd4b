' Declares user32 and kernel32 window functions plus window constants, and lists the desktop's
' visible, titled top-level windows. recherche_fenetres gets the desktop's first child with
' GetWindow, then follows the GW_HWNDNEXT chain to its end. It stores each kept window's title,
' handle and thread in the shared array liste_handles, with nb_fen as the count. Callers read
' these two globals after the call, and each call rebuilds them from scratch.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility

Module moduleFenetres

    Public Declare Function IsChild Lib "user32.dll" (ByVal hWndParent As Integer, ByVal hwnd As Integer) As Integer
    Public Declare Function GetParent Lib "user32.dll" (ByVal hwnd As Integer) As Integer

    Public Declare Function BringWindowToTop Lib "user32.dll" (ByVal hwnd As Integer) As Integer
    Public Declare Function SetFocusAPI Lib "user32.dll" Alias "SetFocus" (ByVal hwnd As Integer) As Integer


    ''' <summary>
    ''' Command values for ShowWindow. SW_MAXIMIZE and SW_SHOWMAXIMIZED share the value 3.
    ''' </summary>
    Public Const SW_HIDE As Short = 0
    Public Const SW_SHOWNORMAL As Short = 1
    Public Const SW_SHOWMINIMIZED As Short = 2
    Public Const SW_SHOWMAXIMIZED As Short = 3
    Public Const SW_MAXIMIZE As Short = 3
    Public Const SW_SHOWNOACTIVATE As Short = 4
    Public Const SW_SHOW As Short = 5
    Public Const SW_MINIMIZE As Short = 6
    Public Const SW_SHOWMINNOACTIVE As Short = 7
    Public Const SW_SHOWNA As Short = 8
    Public Const SW_RESTORE As Short = 9

    ''' <summary>
    ''' Bit flags for SetWindowPos, combined with Or. SWP_DRAWFRAME and SWP_FRAMECHANGED are the
    ''' same bit, &amp;H20.
    ''' </summary>
    Public Const SWP_DRAWFRAME = &H20
    Public Const SWP_FRAMECHANGED = &H20
    Public Const SWP_HIDEWINDOW = &H80
    Public Const SWP_NOACTIVATE = &H10
    Public Const SWP_NOCOPYBITS = &H100
    Public Const SWP_NOMOVE = &H2
    Public Const SWP_NOSIZE = &H1
    Public Const SWP_NOREDRAW = &H8
    Public Const SWP_NOZORDER = &H4
    Public Const SWP_SHOWWINDOW = &H40

    ''' <summary>
    ''' Relations passed to GetWindow. Only GW_CHILD and GW_HWNDNEXT are used here.
    ''' </summary>
    Public Const GW_HWNDFIRST As Short = 0
    Public Const GW_HWNDLAST As Short = 1
    Public Const GW_HWNDNEXT As Short = 2
    Public Const GW_HWNDPREV As Short = 3
    Public Const GW_OWNER As Short = 4
    Public Const GW_CHILD As Short = 5

    Public Declare Function GetHandleInformation Lib "kernel32" (ByVal hObject As Integer, ByRef lpdwFlags As Integer) As Integer
    Public Declare Function EnumDesktopWindows Lib "user32" (ByVal hDesktop As Integer, ByVal lpfn As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function EnumDesktops Lib "user32" Alias "EnumDesktopsA" (ByVal hwinsta As Integer, ByVal lpEnumFunc As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function EnumThreadWindows Lib "user32" (ByVal dwThreadId As Integer, ByVal lpfn As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As Integer, ByVal lParam As Integer) As Integer

    Public nb_fen As Integer
    ''' <summary>
    ''' num_thread takes the return value of GetWindowThreadProcessId, the id of the thread that
    ''' created the window.
    ''' </summary>
    Public Structure type_handle
        Dim titre_fen As String
        Dim no_hdl As Integer
        Dim num_thread As Integer
    End Structure

    ''' <summary>
    ''' Entries run from 1 to nb_fen, and slot 0 is always left empty. For example, three kept
    ''' windows give nb_fen = 3 and an upper bound of 3.
    ''' </summary>
    Public liste_handles() As type_handle
    Public Sub recherche_fenetres()

        ' boucle pour retourner toutes les fenetres
        Dim longueur, Handle_F As Integer
        Dim chaine As New VB6.FixedLengthString(255)
        Dim titre As String
        Dim compteur As Integer
        ' Wipes the results of any earlier call.
        ReDim liste_handles(0)
        nb_fen = 0

        ' on commence par analyser le parent du desktop
        Handle_F = GetWindow(GetDesktopWindow(), GW_CHILD)

        ' GetWindow returns 0 after the last sibling, which ends the walk.
        Do While Not IsDBNull(Handle_F) And Handle_F <> 0

            chaine.Value = New String(vbNullChar, 255)

            longueur = GetWindowText(Handle_F, chaine.Value, 255)
            ' A buffer that is still all nulls means the window has no title, so it is skipped.
            If chaine.Value <> New String(vbNullChar, 255) Then
                If IsWindowVisible(Handle_F) = 1 Then

                    titre = chaine.Value
                    ' longueur is the number of characters copied, so the trailing nulls are cut off.
                    titre = Left(titre, longueur)
                    compteur = compteur + 1
                    If Val(CStr(compteur)) < 10 Then compteur = CInt("0" & CStr(compteur))
                    nb_fen = nb_fen + 1
                    ' Grows the array by one slot per kept window, keeping earlier entries.
                    ReDim Preserve liste_handles(nb_fen)
                    liste_handles(nb_fen).titre_fen = titre
                    liste_handles(nb_fen).no_hdl = Handle_F
                    liste_handles(nb_fen).num_thread = GetWindowThreadProcessId(Handle_F, liste_handles(nb_fen).num_thread)

                End If
            End If
            Handle_F = GetWindow(Handle_F, GW_HWNDNEXT)
        Loop
    End Sub

    Public Sub temp()

    End Sub


End Module
