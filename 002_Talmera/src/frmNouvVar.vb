' Dialog that lets the user either give a new label to the current entry of resultats, chosen by
' indexResult, or skip it, and the shared flag a_ignorer tells the caller which one happened. Load
' resets the flag and builds the prompt from the current label. Ignore sets the flag after
' confirmation. Validate writes the label back only when it matches no active bio_base name.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmNouvVar
	Inherits System.Windows.Forms.Form
	
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	Private Sub boutonIgnore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonIgnore.Click
		Dim Rep As Short
		' Cancel keeps the dialog open, and only OK marks the variable as skipped.
		Rep = MsgBox("Le fait d'ignorer cette variable vous obligera peut-être à la saisir manuellement dans Teltarex. Confirmez-vous votre choix?", VB.MsgBoxStyle.Exclamation + VB.MsgBoxStyle.OKCancel)
		If Rep = VB.MsgBoxResult.Cancel Then
			Exit Sub
		End If
		a_ignorer = True
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Me.Close()
	End Sub

    Private Sub boutonValide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonValide.Click
        Dim rst As DAO.Recordset
        Dim existe As Boolean
        existe = False
        ' Only rows not flagged annule are compared, so a name held only by cancelled rows is
        ' accepted.
        rst = db_com.OpenRecordset("select * from bio_base where annule = false")
        rst.MoveFirst()
        While Not rst.EOF And Not existe
            ' The comparison ignores case, so "Poids" matches "POIDS", and the loop stops at the
            ' first match.
            If VB.UCase(rst.Fields("nom").Value) = VB.UCase(Me.nouveau_nom.Text) Then
                existe = True
            End If
            rst.MoveNext()
        End While
        rst.Close()
        rst = Nothing
        If existe Then
            VB.MsgBox("Cette variable est déjà une variable d'Teltarex. Veuillez entrer un autre libellé.", VB.MsgBoxStyle.Exclamation)
        Else
            resultats(indexResult).libelleAnalyse = Me.nouveau_nom.Text
            Me.Close()
        End If
    End Sub
	
	Private Sub frmNouvVar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo frmNouvVar_Load_Error
		
		
		Call CentrerFiche(Me)
		a_ignorer = False
		
		Info.Text = "La variable """ & resultats(indexResult).libelleAnalyse & """ existe dans Teltarex mais sous forme de variable liste. " & "Veuillez entrer un nouveau nom pour cette variable (une nouvelle variable va être créée dans Teltarex et va être utilisée à la place de """ & resultats(indexResult).libelleAnalyse & """) :"
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub

frmNouvVar_Load_Error: 
		' Only these error numbers resume at the next statement, and any other error ends Load
		' silently.
		If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
			Resume Next
		End If
	End Sub
	
End Class
