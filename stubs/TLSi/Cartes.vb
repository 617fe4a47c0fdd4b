' Stand-in for the TLSi assertion libraries: the cards and readers are devices. What a run puts in
' them comes from an XML file that the run makes, named by the environment variable TLSI_CARTES
' (default: TLSI\cartes.xml in the program folder), for example:
'   <cartes>
'     <lecteur>Lecteur CPS</lecteur> <lecteur>Lecteur Vitale</lecteur>
'     <cps codePorteur="1234" certificat="cps_test.p12" motDePasse="test" />
'     <vitale compteur="3" />
'   </cartes>
' The certificate path is relative to the file's folder. A missing element is a card not inserted.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates

Namespace TLSi_AssertionLibrary2
    Friend Module Cartes
        Friend Function cheminFichier() As String
            Dim chemin As String = Environment.GetEnvironmentVariable("TLSI_CARTES")
            If String.IsNullOrEmpty(chemin) Then chemin = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TLSI", "cartes.xml")
            Return chemin
        End Function

        Friend Function lire() As XElement
            Dim chemin As String = cheminFichier()
            If Not File.Exists(chemin) Then Return New XElement("cartes")
            Return XDocument.Load(chemin).Root
        End Function

        Friend Function lecteurs() As List(Of String)
            Return lire().Elements("lecteur").Select(Function(l) l.Value.Trim()).ToList()
        End Function

        Friend Function carteCps() As XElement
            Return lire().Element("cps")
        End Function

        Friend Function carteVitale() As XElement
            Return lire().Element("vitale")
        End Function

        Friend Function certificatCps(cps As XElement) As X509Certificate2
            Dim fichier As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(cheminFichier())), CStr(cps.Attribute("certificat")))
            Return New X509Certificate2(fichier, CStr(cps.Attribute("motDePasse")), X509KeyStorageFlags.Exportable)
        End Function
    End Module
End Namespace
