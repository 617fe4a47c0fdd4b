Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmbio
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As ToolTip

    Public n_data As Integer 'numero affichage date en bas
    Public f_tampon As Short

    ''' <summary>
    ''' Being a constant, it is always True and cannot record a state change.
    ''' </summary>
    Private Const frm_efface As Boolean = True 'témoin que saisie effacée
    ''' <summary>
    ''' Only 13 and 0 carry a meaning, so any test on it should compare with those two values.
    ''' </summary>
    Private frm_retour As Short 'si la saisie est perdue, 13 si validée avant retour, sinon 0
    Private mem_session As Short 'mémoire n°de session
    Private impri As bascommun.def_imprimante

    ''' <summary>
    ''' Fields are laid out in columns of 11, and 3 columns of 11 give the 33 input boxes of one
    ''' page, _saisie_0 to _saisie_32.
    ''' </summary>
    Private Const nb_var_colonne As Short = 11
    ''' <summary>
    ''' Must stay equal to nb_var_colonne times the number of columns, because only 33 input boxes
    ''' exist and they serve every page.
    ''' </summary>
    Private Const nb_var_page As Short = 33
    ''' <summary>
    ''' 3 pages of 33 fields give 99 values, which matches nb_var_total; changing this or
    ''' nb_var_page without the other breaks that match.
    ''' </summary>
    Private Const nb_page_max As Short = 3
    ''' <summary>
    ''' Kept equal to nb_page_max times nb_var_page (3 x 33 = 99).
    ''' </summary>
    Public Const nb_var_total As Double = 99
    Private Const longcombo_bio As Short = 20

    Public ts As List(Of Teleservices.CommunBiologie.type_biologie)
    Public num_page As Short
    Private id_courbe As Short
    ''' <summary>
    ''' Can be lower than nb_page_max when fewer pages are in use.
    ''' </summary>
    Private nb_page_util As Short
    Public numResul As Short
    Public numEnvoi As Short

    'pour utilisation Dao
    Private bio_var As DAO.Recordset

    Public tb_bio As DAO.Recordset
End Class
