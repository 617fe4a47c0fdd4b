' Holds application-wide settings and provides a lookup from a COG code to a town name over
' liste_villes. While that list is Nothing the lookup returns "", so it must be loaded before the
' lookup can find anything.
Imports System.Xml.Serialization

Public Module structures_publiques_generales
	Public encoursagrement As Integer
	
	Public tcecini As String
    Public fisisv32ini As String
    Public G_modedemonstration As Boolean
	Public G_resCPS As String
    Public G_resVitale As String
    Public G_resCPSGalss As String
    Public iprotocole As Short

    Public autoComplete As Boolean = False

    Public nomEditeur As String = "DALNERIA"
    Public nomApplication As String = "TRANSCAM"

    Public dico_cog As Dictionary(Of String, String)
    Public dico_villes As Dictionary(Of String, String)
    Public liste_villes As List(Of COGville)
    ''' <summary>
    ''' Does a linear search with List.Find. If no entry matches, Find returns a default COGville
    ''' whose nom is Nothing, so the caller gets Nothing rather than "".
    ''' </summary>
    Public Function getVilleFromCode(ByVal codeCOG As String) As String

        If liste_villes Is Nothing Then
            Return ""
        Else
            Dim a = liste_villes.Find(Function(v) v.codeCOG = codeCOG)

            Return a.nom
        End If
    End Function

    Public Structure COGville
        Public nom As String
        Public code_postal As String
        Public codeCOG As String

        ''' <summary>
        ''' Joins the name and the postcode with "~", for example nom "Ville" and code_postal
        ''' "75001" give "Ville~75001". ToStringCP puts the same two parts in the reverse order.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.nom & "~" & Me.code_postal
        End Function
        Public Function ToStringCP() As String
            Return Me.code_postal & "~" & Me.nom
        End Function
    End Structure


End Module
