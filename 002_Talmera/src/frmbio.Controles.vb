' Declares the controls of the frmbio form, three parallel arrays for labels, input boxes and
' units, and the form's construction and disposal. The constructor builds the controls first, then
' attaches the form as an MDI child of MDIPrincipal and shows that parent, so the form opens
' inside it.
#Region "Imports"
Imports System.Math
#End Region

Partial Class frmbio
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Vous pouvez la modifier à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents cvariable As System.Windows.Forms.ComboBox
    Public WithEvents date_preleve As System.Windows.Forms.TextBox
    Public WithEvents bio_com As System.Windows.Forms.TextBox
    Public WithEvents _y_8 As System.Windows.Forms.Label
    Public WithEvents _x_3 As System.Windows.Forms.GroupBox
    Public WithEvents cnom As System.Windows.Forms.ComboBox
    Public WithEvents bouton_doc_precedent As System.Windows.Forms.Button
    Public WithEvents bouton_doc_debut As System.Windows.Forms.Button
    Public WithEvents bouton_doc_suivant As System.Windows.Forms.Button
    Public WithEvents bouton_doc_fin As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents b As System.Windows.Forms.Button
    Public WithEvents bouton_page_debut As System.Windows.Forms.Button
    Public WithEvents bouton_page_precedente As System.Windows.Forms.Button
    Public WithEvents bouton_page_suivante As System.Windows.Forms.Button
    Public WithEvents bouton_page_fin As System.Windows.Forms.Button
    Public WithEvents Administration As System.Windows.Forms.Button
    Public WithEvents courbe As System.Windows.Forms.Button
    Public WithEvents duplic As System.Windows.Forms.Button
    Public WithEvents synthese As System.Windows.Forms.Button
    Public WithEvents b_variable As System.Windows.Forms.Button
    Public WithEvents label_page As System.Windows.Forms.Button
    Public WithEvents protection As System.Windows.Forms.CheckBox
    Public WithEvents tout As System.Windows.Forms.Panel

    'table
    Public libelle(32) As Object
    ''' <summary>
    ''' With a VB upper bound of 32, each of these three arrays has 33 slots, indices 0 to 32. Only
    ''' saisie is typed as TextBox, while libelle and unite can hold any Object.
    ''' </summary>
    Public saisie(32) As TextBox
    Public unite(32) As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le concepteur.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        MdiParent = MDIPrincipal
        ' MdiParent is assigned only after InitializeComponent, so the controls already exist when
        ' the form joins MDIPrincipal. Calling Show on the parent makes it visible for its child.
        MDIPrincipal.Show()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, when Disposing is True. The
        ' Nothing check covers the case where no designer component was ever created.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

End Class
