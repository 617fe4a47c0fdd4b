' The host's card reading: it asks the library for the readers, presents the PIN, reads the CPS and the Vitale
' card, and sets the globals that the library's card paths read (bloc1cps, situcps, VITALE and the VITALE_*
' field positions, benec, vitale_presente, CVcompteur), the way a host program sets them after its SESAM-Vitale
' reads. The cards are devices: what they hold is in the run's card file (TLSI_CARTES), which the card
' stand-ins read as well.
Public Module CartesHote
    Private Function fichierCartes() As XElement
        Dim chemin As String = Environment.GetEnvironmentVariable("TLSI_CARTES")
        If String.IsNullOrEmpty(chemin) Then chemin = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TLSI", "cartes.xml")
        Return XDocument.Load(chemin).Root
    End Function

    Private Function bloc(ParamArray valeurs() As String) As Structures_publiques_services.SSVBloc
        Dim b As New Structures_publiques_services.SSVBloc With {.Fields = New String(19) {}, .FieldsCount = 20}
        For i As Integer = 0 To valeurs.Length - 1
            b.Fields(i + 1) = valeurs(i)
        Next
        Return b
    End Function

    ''' <summary>Reads both cards with the PIN; False, with the reason in the log, when the CPS refuses.</summary>
    Public Function lireCartes(codePorteur As String) As Boolean
        getDefaultCards(G_resCPS, G_resVitale)
        Programme.journal("Lecteurs : CPS = " & G_resCPS & ", Vitale = " & G_resVitale)
        Dim cr As Integer = Fisisv32Dll.FISISV_LireCartePS(G_resCPS, G_resVitale, codePorteur)
        If cr <> 0 Then
            Programme.journal("Lecture CPS refusée, code &H" & Hex(cr))
            Return False
        End If
        lireCartePS(G_resCPS, G_resVitale, codePorteur)
        If getCPS_Status() <> TLSi_AssertionLibrary.AssertionFactory.CPS_Status.VERIFICATION_CORRECTE Then
            Programme.journal("Carte CPS : " & getCPS_Status().ToString())
            Return False
        End If

        Dim cps As XElement = fichierCartes().Element("cps")
        bloc1cps = bloc(CStr(cps.Attribute("typeId")), CStr(cps.Attribute("id")), CStr(cps.Attribute("cle")), CStr(cps.Attribute("nom")), CStr(cps.Attribute("prenom")))
        situec = 0
        situcps(0) = bloc()
        situcps(0).Fields(5) = CStr(cps.Attribute("finess"))
        situcps(0).Fields(8) = CStr(cps.Attribute("facturation"))
        situcps(0).Fields(9) = CStr(cps.Attribute("cleFacturation"))
        situcps(0).Fields(13) = CStr(cps.Attribute("specialite"))
        code_specialite = CStr(cps.Attribute("specialite"))
        Programme.journal("CPS : " & CStr(cps.Attribute("nom")) & " " & CStr(cps.Attribute("prenom")) & ", identifiant " & bloc1cps.Fields(1) & bloc1cps.Fields(2) &
                          ", certificat " & factory.getSignatureCertificate().Subject)

        Dim compteur As Integer
        If Not initialiser_carte_vitale(G_resVitale, compteur) Then
            Programme.journal("Carte Vitale absente")
            Return False
        End If
        Fisisv32Dll.LireCompteurCarte(G_resVitale, 2, CVcompteur, CVetatpresence, CVetattension)
        vitale_presente = (CVetatpresence = 1)
        Dim carteV As XElement = fichierCartes().Element("vitale")
        VITALE_NUMERO_IMMAT = 1 : VITALE_CLE_MATRICULE = 2 : VITALE_CODE_REGIME = 3 : VITALE_CAISSE_GESTIONNAIRE = 4
        VITALE_CENTRE_GESTIONNAIRE = 5 : VITALE_NUMERO_SERIE = 6
        VITALE_NOM_PATRO = 1 : VITALE_NOM_USUEL = 2 : VITALE_PRENOM = 3 : VITALE_DATE_NAISSANCE = 4 : VITALE_RANG_GEMELLAIRE = 5
        VITALE_NIR_CERTIFIE = 6 : VITALE_CLE_NIR_CERTIFIE = 7 : VITALE_DATE_NIR_CERTIFIE = 8 : VITALE_QUALITE = 9
        VITALE.Initialize()
        VITALE.assure = bloc(CStr(carteV.Attribute("nir")), CStr(carteV.Attribute("cle")), CStr(carteV.Attribute("regime")),
                             CStr(carteV.Attribute("caisse")), CStr(carteV.Attribute("centre")), CStr(carteV.Attribute("numeroSerie")))
        Dim i As Integer = 1
        For Each b As XElement In carteV.Elements("beneficiaire")
            VITALE.benef(i) = bloc(CStr(b.Attribute("nom")), CStr(b.Attribute("nom")), CStr(b.Attribute("prenom")), CStr(b.Attribute("dateNaissance")),
                                   CStr(b.Attribute("rang")), CStr(b.Attribute("nir")), CStr(b.Attribute("cle")), "", CStr(b.Attribute("qualite")))
            i += 1
        Next
        benec = 1
        Programme.journal("Vitale : assuré " & VITALE.assure.Fields(VITALE_NUMERO_IMMAT) & " " & VITALE.assure.Fields(VITALE_CLE_MATRICULE) &
                          ", bénéficiaire " & VITALE.benef(1).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(1).Fields(VITALE_PRENOM) &
                          ", compteur " & CVcompteur & ", présente " & vitale_presente)
        Return True
    End Function
End Module
