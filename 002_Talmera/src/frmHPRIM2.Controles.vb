' Declares the designer-side part of the frmHPRIM2 form: its constructor, its disposal logic and
' the control fields its other parts work with. The constructor builds the controls first, then
' makes the form a child window of MDIPrincipal and shows that parent. Dispose releases the
' component container and the brush brLoc, which is the only non-control resource this part
' creates. Every control field is declared WithEvents, so event handlers with Handles clauses on
' these fields attach automatically whenever a field is assigned.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.CompilerServices

Imports VELVANO_API
Imports VELVANO_DMP

Partial Friend Class frmHPRIM2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Solid brush in the current system window-text colour, created with the form; the form owns
    ''' it and releases it in Dispose.
    ''' </summary>
    Private brLoc As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.SystemColors.WindowText)

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Control setup must come before the MDI link, because the form is shown inside its parent
    ''' only once its controls exist.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' Setting MdiParent requires MDIPrincipal to be an MDI container; WinForms throws
		' ArgumentException otherwise, so the constructor fails if that parent is not configured
		' that way.
		Me.MdiParent = MDIPrincipal
		' Showing the parent makes sure the child has a visible container even when this form is
		' opened before the main window has appeared.
		MDIPrincipal.Show()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed resources are released only on an explicit Dispose call; on the finalizer path
		' (Disposing False) only the base class cleanup runs.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
			' Clearing brLoc after disposing it keeps a second Dispose call from disposing the
			' brush twice.
			If Not brLoc Is Nothing Then
				brLoc.Dispose()
				brLoc = Nothing
			End If
		End If
		' The base call runs on both paths, so the window handle is released whether or not
		' managed cleanup ran.
		MyBase.Dispose(Disposing)
	End Sub
	''' <summary>
	''' Being WithEvents, each field detaches its old handlers and attaches them to the new control
	''' whenever it is reassigned.
	''' </summary>
	Public WithEvents menuInfos As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu0 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents SSPb As System.Windows.Forms.ProgressBar
	Public WithEvents im_attente As System.Windows.Forms.PictureBox
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents t_message As System.Windows.Forms.Label
	Public WithEvents lmessage As System.Windows.Forms.GroupBox
	Public WithEvents _pict_timer_1 As System.Windows.Forms.PictureBox
	Public WithEvents _pict_timer_0 As System.Windows.Forms.PictureBox
	Public WithEvents ImageSortList As System.Windows.Forms.ImageList
	Public WithEvents _PictureSort_1 As System.Windows.Forms.PictureBox
	Public WithEvents _PictureSort_0 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_7 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_6 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_5 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_4 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_3 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_2 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_1 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_0 As System.Windows.Forms.PictureBox
	Public WithEvents timer_attente As System.Windows.Forms.Timer
	Public WithEvents SSP2 As System.Windows.Forms.Button
	Public WithEvents TimerHPRIM As System.Windows.Forms.Timer
	Public WithEvents SSP As System.Windows.Forms.Button
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents modifHPRIM As System.Windows.Forms.Button
	Public WithEvents recepHPRIM As System.Windows.Forms.Button
	Public WithEvents _SSResulSelect_0 As System.Windows.Forms.RadioButton
	Public WithEvents SSPanelInfoResul As System.Windows.Forms.GroupBox
	Public WithEvents ListViewResult As System.Windows.Forms.ListView
	Public WithEvents ImListeSmIcons As System.Windows.Forms.ImageList
	Public WithEvents ImListeIcons As System.Windows.Forms.ImageList
	Public WithEvents traiteResult As System.Windows.Forms.Button
	Public WithEvents traiteResultGlob As System.Windows.Forms.Button
	Public WithEvents _SSResulSelect_1 As System.Windows.Forms.RadioButton
	Public WithEvents _SSResulSelect_2 As System.Windows.Forms.RadioButton
	Public WithEvents _SSResulSelect_3 As System.Windows.Forms.RadioButton
	Public WithEvents _SSResulSelect_4 As System.Windows.Forms.RadioButton
	Public WithEvents _SSResulSelect_5 As System.Windows.Forms.RadioButton
	Public WithEvents _SSResulSelect_6 As System.Windows.Forms.RadioButton
	Public WithEvents boutonConsult As System.Windows.Forms.Button
	Public WithEvents boutonEffacer As System.Windows.Forms.Button
	Public WithEvents SSFrameListResult As System.Windows.Forms.GroupBox
	Public WithEvents _SSTabHPRIM_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents ListVarLabo As System.Windows.Forms.ListBox
	Public WithEvents SSPanelUniteVarHPRIM As System.Windows.Forms.GroupBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents SSFrame5 As System.Windows.Forms.GroupBox
	Public WithEvents ListVarTeltarex As System.Windows.Forms.ListBox
	Public WithEvents SSPanelUniteVarTeltarex As System.Windows.Forms.GroupBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents SSFramevaraltyse As System.Windows.Forms.GroupBox
	Public WithEvents annule_var As System.Windows.Forms.Button
	Public WithEvents supprime_var As System.Windows.Forms.Button
	Public WithEvents modif_var As System.Windows.Forms.Button
	Public WithEvents enr_var As System.Windows.Forms.Button
	Public WithEvents SSFrameListVarHPRIM As System.Windows.Forms.GroupBox
	Public WithEvents _SSTabHPRIM_TabPage1 As System.Windows.Forms.TabPage
#End Region

End Class
