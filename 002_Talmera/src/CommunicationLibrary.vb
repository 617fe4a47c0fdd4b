' Bibliothèque de communication du programme : l'interface de rappel que le programme lui donne
' (Interface_Communication_Entree), le chemin de l'ini principal, la lecture de l'entête d'un
' message reçu et du document CDA en cours de traitement. ApiCrypt est dans apicrypt.vb.

Namespace Global.CommunicationLibrary

    ''' <summary>
    ''' Ce que le programme offre à la bibliothèque pendant la réception et l'import des messages.
    ''' </summary>
    Public Interface Communication_Interface
        Sub fermerApplication()
        Sub showParam()
        Sub addLog(chaine As String)
        Sub infoTransmission(chaine As String)
        Sub importationPatientDebut(nombreDePatients As Integer)
        Sub importationPatientNum(numeroDuPatient As Integer)
        Sub importationPatientFin()
        Function ajouterPiecesJointesDossierPatient(avecCDA As Boolean, cheminFichier As String, num_medecin_entete As String, titre As String, nompatient As String, prenomPatient As String, datePatient As String) As Boolean
        Sub majHistoriqueDocument(identifiantDocumentDansBase As String)
        Sub ajouteHistoriqueCDAPatientInconnu(cheminDossier As String, splEntete As String())
        Sub setMedecin(identMedecin As String)
    End Interface

    Public Module Outils
        ''' <summary>Le programme hôte, donné au démarrage (MDIPrincipal).</summary>
        Public Communication_librairie As Communication_Interface
    End Module

    Public Module ModuleIni
        ''' <summary>Chemin complet de l'ini principal du programme (Talmera.ini).</summary>
        Public cheminMainIni As String = ""
    End Module

    ''' <summary>
    ''' L'entête (entete.txt) d'un message reçu rangé dans son dossier, une valeur par ligne :
    ''' 0 les types des pièces jointes (XDM/1.0/DDM, HNET.1/MSG), 1 l'adresse de l'émetteur,
    ''' 2 le nom de l'émetteur (laboratoire), 3 le nom de naissance du patient, 4 son prénom,
    ''' 5 sa date de naissance (jj/mm/aaaa), 6 son NIR, 7 son sexe.
    ''' </summary>
    Public Module OutilsCDA
        Private Const LIGNE_NOM_PATIENT As Integer = 3

        ''' <summary>
        ''' Le patient de l'entête, lignes coupées sur CR (le LF restant est ôté). Une ligne absente
        ''' donne une chaîne vide.
        ''' </summary>
        Public Function getInformationsPatient(lignesEntete As String()) As Teleservices.Structures_publiques_services.INDIVIDU_INS
            Dim patient As New Teleservices.Structures_publiques_services.INDIVIDU_INS
            patient.nom_naissance = ligneEntete(lignesEntete, LIGNE_NOM_PATIENT)
            patient.prenom = ligneEntete(lignesEntete, LIGNE_NOM_PATIENT + 1)
            patient.prenoms = patient.prenom
            patient.DateNaissance = ligneEntete(lignesEntete, LIGNE_NOM_PATIENT + 2)
            patient.NirIndividu = ligneEntete(lignesEntete, LIGNE_NOM_PATIENT + 3)
            patient.sexe = ligneEntete(lignesEntete, LIGNE_NOM_PATIENT + 4)
            Return patient
        End Function

        Private Function ligneEntete(lignesEntete As String(), index As Integer) As String
            If lignesEntete Is Nothing OrElse index >= lignesEntete.Length Then Return ""
            Return lignesEntete(index).Replace(ControlChars.Lf, "").Trim()
        End Function
    End Module

    ''' <summary>
    ''' Le document CDA reçu en cours d'import, lu par le lecteur CDA de DMPLibrary.
    ''' </summary>
    Public Module traiterMessage
        Public CDAEnCours As DMPLibrary.Tools.CDAReader.CDAFile

        ''' <summary>
        ''' Lit une pièce jointe reçue dans CDAEnCours quand c'est un document CDA (racine
        ''' ClinicalDocument) ; Faux pour tout autre contenu (texte HPRIM, PDF…), CDAEnCours restant
        ''' alors tel quel.
        ''' </summary>
        Public Function lireCDA(contenu As Byte()) As Boolean
            Dim doc As New Xml.XmlDocument
            Try
                doc.Load(New IO.MemoryStream(contenu))
            Catch ex As Xml.XmlException
                Return False
            End Try
            If doc.DocumentElement.LocalName <> "ClinicalDocument" Then Return False
            CDAEnCours = DMPLibrary.Tools.CDAReader.CDAFile.lireCDA(doc)
            Return True
        End Function
    End Module

End Namespace
