' Stand-in for the teleservice servers: what is put into them (prescriptions and their executions, identities,
' attending-doctor declarations, rights) is kept in one XML file, seeded by the file that the run makes, e.g.
'   <teleservices>
'     <identite nir="1800175123456" cle="40" nomNaissance="DUPONT" prenoms="JEAN PIERRE" sexe="M"
'               dateNaissance="1980-01-15" lieuNaissance="75056" oid="1.2.250.1.213.1.4.8" />
'     <droits nir="1800175123456" nom="DUPONT" prenom="JEAN" dateNaissance="19800115" rang="1" regime="01" caisse="751" qualite="0" />
'   </teleservices>
Public Class Magasin
    Public ReadOnly Fichier As String
    Public ReadOnly Racine As XElement

    Public Sub New(fichier As String)
        Me.Fichier = fichier
        Racine = If(File.Exists(fichier), XDocument.Load(fichier).Root, New XElement("teleservices"))
    End Sub

    Public Function Elements(nom As String) As IEnumerable(Of XElement)
        Return Racine.Elements(nom)
    End Function

    Public Sub Ajouter(element As XElement)
        Racine.Add(element)
        Enregistrer()
    End Sub

    Public Sub Enregistrer()
        Racine.Save(Fichier)
    End Sub
End Class
