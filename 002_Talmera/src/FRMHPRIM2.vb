Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmHPRIM2
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The dialogs are not declared WithEvents, so Handles clauses cannot reference them. Their
    ''' events can only be wired with AddHandler.
    ''' </summary>
    Public DialDirHPRIMOpen As System.Windows.Forms.OpenFileDialog
    Public DialDirHPRIMSave As System.Windows.Forms.SaveFileDialog
    Public DialDirHPRIMFont As System.Windows.Forms.FontDialog
    Public DialDirHPRIMColor As System.Windows.Forms.ColorDialog
    Public DialDirHPRIMPrint As System.Windows.Forms.PrintDialog
    Public DialSaveFichSave As System.Windows.Forms.SaveFileDialog
    Public DialSaveFichPrint As System.Windows.Forms.PrintDialog
    Friend WithEvents Panellegende As System.Windows.Forms.Button

#Region "Déclarations"
    ''' <summary>
    ''' Counts held as Double stay exact for whole numbers up to 2^53. They must be converted before
    ''' use as an array index or loop bound of Integer type.
    ''' </summary>
    Public nbTotalLabo As Double 'Nombre total de labo
    Public laboSelect As Double 'Labo sélectionné
    Public continueProcedure As Boolean  'Variable pour continuer l'import des fichiers
    ''' <summary>
    ''' Both flags start at False when the form is created.
    ''' </summary>
    Private debut, bloque As Boolean
    Private colonneDeTri As Double
    Private nbTotMessGlob As Double
    Private nbTotFich As Double
    ''' <summary>
    ''' Also Nothing until a ReDim, so the same check applies.
    ''' </summary>
    Private liste_des_medecins() As String 'Liste des médecins destinataires des résultats issus de HPRIM
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until a ReDim. Code that reads it before
    ''' any ReDim must test for Nothing first.
    ''' </summary>
    Private liste_des_patients() As struct_pat 'Les infos de cette structure seront enregistrées dans les tables PAT_BRILALIN et MED_BRILALIN afin de créer les comptes patients et médecins (priorité à ce qui existe dans le dossier)
    Private nombre_total_de_messages As Integer 'Nombre total de messages dans tous les fichiers ouverts
    Private num_medecin_temp As Integer 'Numéro temporaire du médecin
    ''' <summary>
    ''' Same rule as the other unsized arrays: Nothing until sized.
    ''' </summary>
    Private liste_num_bio() As Integer 'Liste des numéros de prélèvements dans un message d'un labo n°? (ramenés à la structure existante frmHPRIM2.struct_labo(n°labo).array_messages(n°message).num_prelevement)
    Private num_var_liees As Integer 'Permet de suivre le numéros du message pour lequel la partie 'variables liées est lue
    ''' <summary>
    ''' Base value of the Win32 ListView message range. Each ListView message is an offset from it,
    ''' e.g. LVM_FIRST + 30 gives &amp;H101E.
    ''' </summary>
    Const LVM_FIRST As Integer = &H1000
    ''' <summary>
    ''' Win32 value that asks a ListView column to size itself to its widest item. It has to stay
    ''' -1, because the control reads any other value as a width in pixels.
    ''' </summary>
    Const LVSCW_AUTOSIZE As Short = -1
    Dim ftLoc As System.Drawing.Font
    ''' <summary>
    ''' ANSI entry point of the Win32 call. A String passed ByRef as lParam is marshalled as an ANSI
    ''' buffer, so only messages that expect a char pointer, or that ignore lParam, fit this
    ''' signature.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As String) As Integer
#End Region
    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Private light_on As Boolean
End Class
