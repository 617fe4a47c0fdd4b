Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Security.Cryptography.X509Certificates
Imports TLSi_AssertionLibrary2.cps
Imports System.Drawing.Imaging
Imports QRCoder.QRCodeGenerator
Imports System.Net
Imports System.IO.Compression
Imports DMPLibrary.Tools.CDAReader
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Module ePrescription
    ''' <summary>
    ''' SOAP security header handed to every service call; initializeService replaces it with a
    ''' fresh empty instance before each request.
    ''' </summary>
    Public Security As SecurityHeaderType
    ''' <summary>
    ''' Software context sent with each request; initializeService rebuilds it with a test or
    ''' production identity depending on encoursagrement and carte_de_test.
    ''' </summary>
    Public contextLps As ContexteLPS
    ''' <summary>
    ''' Rebuilt by initializeService from the card holder's national identifier before every
    ''' request.
    ''' </summary>
    Public contextBam As ContexteBAM

    Public Const TypePrescription_TOUTES As String = "TOUTES PRESCRIPTIONS"
    ''' <summary>
    ''' Passed as a search type, this value makes ePresc_Recherche_Service run five searches in a
    ''' row, one per paramedical type below, instead of a single one.
    ''' </summary>
    Public Const TypePrescription_TOUTES_DOCUMENT As String = "TOUTES PRESCRIPTIONS DOCUMENTS"
    Public Const TypePrescription_PRODUITS_SANTE As String = "PRODUITS_SANTE"
    Public Const TypePrescription_BIO As String = "BIO"
    Public Const TypePrescription_KINE As String = "KINE"
    Public Const TypePrescription_INFIRMIER As String = "INFIRMIER"
    Public Const TypePrescription_PEDICURE As String = "PEDICURE"
    Public Const TypePrescription_ORTHOPHONISTE As String = "ORTHOPHONISTE"
    Public Const TypePrescription_ORTHOPTISTE As String = "ORTHOPTISTE"

    ''' <summary>
    ''' Sub-type codes a caller can pass to rechercherEprescription as sousTypePrescription; they
    ''' reach SE_RECHEPRESCR.SousType only when non-empty.
    ''' </summary>
    Public Const SousTypePrescriptionBizone As String = "BZN"
    Public Const SousTypePrescriptionMedicamentDException As String = "MEX"
    Public Const SousTypePrescriptionOrdonnanceSecurisee As String = "OSC"


    ''' <summary>
    ''' Prescription line kind codes, kept as two-digit text with a leading zero.
    ''' </summary>
    Public Const TypeElementPrescriptionCIP As String = "01"
    Public Const TypeElementPrescriptionDC As String = "02"
    Public Const TypeElementPrescriptionPreparationMagistrale As String = "04"

    ''' <summary>
    ''' Sent as the software version in the production context and written in the VERSION column of
    ''' every trace line; the test context sends its own fixed value instead.
    ''' </summary>
    Public Const VersionCNDATeltarexEprescription = "9.03"
    ''' <summary>
    ''' True while a chained search still has searches left, so ePrescRechercheThread_exited keeps
    ''' ePrescRechercheThread set between them.
    ''' </summary>
    Private enchainementThread As Boolean = False
    ''' <summary>
    ''' Started for 4000 ms after a creation thread is launched when the assertion check passes; its
    ''' Tick aborts that thread unless statutEPresc has reached Succès by then.
    ''' </summary>
    Private WithEvents ePrescTimeOutTimer As New Timer
    Private WithEvents ePrescRechercheTimeOutTimer As New Timer
    ''' <summary>
    ''' Set only for the span of an abort in killePrescProcess, so both exit handlers return without
    ''' touching the status, the callbacks or the thread fields.
    ''' </summary>
    Private killingProcess As Boolean = False
    Public Event ePresc_exit()
    Public Event ePresc_recherche_exit()

    ''' <summary>
    ''' Last number built by creerIdentifiantUniquePrescription; every trace line carries it in the
    ''' NUM_EP column, whichever operation wrote the line.
    ''' </summary>
    Public identifiantUniqueEPrescription As String = ""
    Public identifiantBase As Integer
    ''' <summary>
    ''' Trace timestamps: each operation first sets all three to the same moment, then
    ''' dateRequeteEPresc is taken just before the SOAP call and dateReponseEPresc just after, so a
    ''' failure before the call logs three equal values.
    ''' </summary>
    Public dateDemandeEPresc As DateTime = DateTime.Now
    Public dateRequeteEPresc As DateTime = DateTime.Now
    Public dateReponseEPresc As DateTime = DateTime.Now
    ''' <summary>
    ''' Cached trace file path; empty until the first getNomFichierEPresc call and never cleared
    ''' afterwards, so all traces of one run go to the file chosen at its first trace.
    ''' </summary>
    Private nomFichierEPresc As String = ""
    ''' <summary>
    ''' Serializes trace writes from the UI and both worker threads, which all use VB file number 1.
    ''' </summary>
    Private ReadOnly verrouTracesEPresc As New Object
    Public activerTracesEPrescription As Boolean = False
    Public envoiTracesEPrescription As Boolean = False

    ''' <summary>
    ''' Directory entries keyed by the CSV's second column; Nothing until
    ''' chargerAnnuaireAncienneVersionEPrescriptionDeStream fills it, and read only in test mode.
    ''' </summary>
    Dim listeAdressesDict As Dictionary(Of String, annuaireSante) = Nothing
    ''' <summary>
    ''' Pharmacies keyed as postal code, a hyphen and the company name, so two pharmacies with the
    ''' same name in one postal code keep only the first.
    ''' </summary>
    Public listeAdressesPharmacies As Dictionary(Of String, annuaireSante) = Nothing

    ''' <summary>
    ''' Search type for the worker thread, which is started without an argument and therefore reads
    ''' it from here.
    ''' </summary>
    Dim typeRechercheEPrescriptionAsynchrone As String
    ''' <summary>
    ''' Result of the latest search; cleared before each search, so it stays Nothing after a failed
    ''' or rejected one, and the search-exit handler calls the form back only when it holds
    ''' something.
    ''' </summary>
    Public ePrescriptionsPatientEnCours() As ePrescriptionService.ARRECHEPRESCR
    ''' <summary>
    ''' Guard that makes initializeServiceChargement run its body once per process.
    ''' </summary>
    Dim initialise As Boolean = False
    ''' <summary>
    ''' Directory database opened lazily by the lookup functions and then kept open;
    ''' compilerPsBaseDeAnnuaireSante closes it and creerBaseVidePS replaces it.
    ''' </summary>
    Dim PsBase As DAO.Database = Nothing
    ''' <summary>
    ''' Folder holding PsBase.mdb, its backup copy, the downloaded archive and the extraction
    ''' folder.
    ''' </summary>
    Public basePath As String = ""

    ''' <summary>
    ''' Creation status: AppelerCreerEPrescription sets EnCoursDExecution, ePresc_Service sets
    ''' Succès or EnErreur, the timeout sets EnErreur, and the exit handler turns a leftover
    ''' EnCoursDExecution into NonLancé.
    ''' </summary>
    Public Enum statutEPrescType
        NonLancé
        EnCoursDExecution
        EnErreur
        Succès
    End Enum

    Public statutEPresc As statutEPrescType
    ''' <summary>
    ''' Request handed to the creation thread through this field, since ePresc_Service is started
    ''' without an argument.
    ''' </summary>
    Dim SE_CREEREPRESCR_Param As ePrescriptionService.SE_CREEREPRESCR_SE_CREEREPRESCR


    ''' <summary>
    ''' A reason code's label and its optional explanation; an empty commentaire means the label
    ''' stands alone.
    ''' </summary>
    Class codeMotif
        Public libelle As String
        Public commentaire As String
        Sub New(libelle As String, commentaire As String)
            Me.libelle = libelle
            Me.commentaire = commentaire
        End Sub
    End Class

    ''' <summary>
    ''' Reason and sub-reason tables keyed by numeric code, filled by initializeMotifs; the two key
    ''' sets overlap (both hold 21, 99 and others) but live in separate dictionaries.
    ''' </summary>
    Public motifs As New Dictionary(Of Integer, codeMotif)
    Public sousMotifs As New Dictionary(Of Integer, codeMotif)


    ''' <summary>
    ''' Runs its body once thanks to initialise, so repeated calls neither re-add the search-exit
    ''' handler nor rebuild the tables; without a first call the search thread's exit event has no
    ''' handler and the form is never called back.
    ''' </summary>
    Public Sub initializeServiceChargement()
        If Not initialise Then
            ' Only the search-exit event is wired here; AppelerCreerEPrescription wires the
            ' creation-exit event itself.
            AddHandler ePresc_recherche_exit, AddressOf ePrescRechercheThread_exited
            initializeMotifs()
            initialise = True
        End If
    End Sub

    'f. Liste des codes motifs
    Private Sub initializeMotifs()
        ' Clearing first keeps a rerun from hitting Dictionary.Add's duplicate-key exception.
        motifs.Clear()
        ' There are 27 reason codes: 1 to 11 carry a label only, 21 to 35 and 99 mostly add an
        ' explanation. Labels are not unique: 8 and 35 are both Renouvellement.
        motifs.Add(1, New codeMotif("Adaptation de la posologie", ""))
        motifs.Add(2, New codeMotif("Adaptation de la forme d’administration", ""))
        motifs.Add(3, New codeMotif("Modification de la DCI", ""))
        motifs.Add(4, New codeMotif("Adaptation de la durée de traitement", ""))
        motifs.Add(5, New codeMotif("Risque de iatrogénie", ""))
        motifs.Add(6, New codeMotif("Arrêt ou refus de délivrer", ""))
        motifs.Add(7, New codeMotif("Adaptation de la quantité délivrée", ""))
        motifs.Add(8, New codeMotif("Renouvellement", ""))
        motifs.Add(9, New codeMotif("Intégration d’une ligne de prescription manuscrite", ""))
        motifs.Add(10, New codeMotif("Non substitué", ""))
        motifs.Add(11, New codeMotif("Renouvellement d’optique", ""))
        motifs.Add(21, New codeMotif("Contre-indication", "Il existe une contre-indication à l’usage de ce médicament : Par exemple, le patient présente un terrain qui contre-indique le médicament prescrit : asthme et bêtabloquant"))
        motifs.Add(22, New codeMotif("Non-conformité aux référentiels", "Non-conformité du choix du médicament aux différents consensus ou hors AMM : Un autre médicament est tout aussi efficace et moins coûteux ou moins toxique pour ce patient conformément aux consensus ou recommandations ou référentiels. Médicament prescrit en dehors de son AMM."))
        ' Multi-part explanations are joined with vbCrLf so each case shows on its own line when
        ' displayed.
        motifs.Add(23, New codeMotif("Problème de posologie", "  Sous dosage ou surdosage: le médicament est utilisé à une dose trop faible ou trop élevée pour ce patient (dose par période de temps), non concordance avec le DP " & vbCrLf &
                                                       "  La durée de traitement est anormalement raccourcie :(Ex : antibiotique prescrit sur 5 jours au lieu de 10 jours) " & vbCrLf &
                                                       "  Le rythme d’administration est trop distant ou trop rapproché (Ex : Haldol decanoas® prescrit tous les jours)."))
        motifs.Add(24, New codeMotif("Interaction médicamenteuse", "Un médicament du traitement interfère avec un autre médicament et peut induire une réponse pharmacologique exagérée ou insuffisante."))
        motifs.Add(25, New codeMotif("Effet indésirable", "Le patient présente un effet indésirable alors que le médicament est administré à la bonne posologie. Il peut s’agir d’un effet clinique ou biologique, cinétique."))
        motifs.Add(26, New codeMotif("Oubli de prescription", "  Absence de thérapeutique pour une indication médicale valide" & vbCrLf &
                                                           "  Un médicament n’a pas été renouvelé, (présence dans le dossier pharmaceutique DP, et le malade ne sait pas ce qui justifie l’absence de reconduction du traitement), un médicament n’a pas été prescrit après un transfert." & vbCrLf &
                                                            "  Le patient n’a pas bénéficié d’une prescription de prophylaxie ou de prémédication." & vbCrLf &
                                                            "  Un médicament synergique ou correcteur devrait être associé."))
        motifs.Add(27, New codeMotif("Non disponibilité de la spécialité", "Arrêt de fabrication, suspension d’AMM, rupture de stock, pénurie"))
        motifs.Add(28, New codeMotif("Traitement non reçu", "  Problème d’observance " & vbCrLf &
                                                    "  Incompatibilité physico-chimique entre plusieurs médicaments injectables, " & vbCrLf &
                                                    "  Aérosol, gouttes buvables… : risque de précipitation entre des médicaments incompatibles en cours d’administration. " & vbCrLf &
                                                    "  Refus du patient (en dispose déjà…)"))
        motifs.Add(29, New codeMotif("Prescription d’un médicament non justifié ou pour une durée non justifiée", "  Un médicament est prescrit sans indication justifiée (ex : le patient nous interpelle) " & vbCrLf &
                                                                                     "  Ce médicament n’apparaît pas dans le DP ou historique du logiciel (ex : l'équipe et le patient doutent que le médicament prescrit soit à dispenser.) " & vbCrLf &
                                                                                     "  Un médicament est prescrit sur une durée trop longue sans risque de surdosage(Ex : antibiothérapie sur 15 jours pour une pathologie courante)."))
        motifs.Add(30, New codeMotif("Redondance", "  Un même principe actif est prescrit plusieurs fois sur l’ordonnance (Ex : Doliprane® et Ixprim®) " & vbCrLf &
                                                "  Prescriptions de deux médicaments à principe actif différent mais appartenant à la même classe thérapeutique créant une redondance pharmacologique (Ex : Josir® et Xatral®)."))
        motifs.Add(31, New codeMotif("Prescription non conforme", "Le médicament choisi est correct mais : " & vbCrLf &
                                                            "  le support d’ordonnance n’est pas conforme, le libellé est incomplet (absence de dosage…) ou incorrect, ou mauvaise lisibilité de l’ordonnance " & vbCrLf &
                                                            "  le prescripteur est non habilité (médicament de prescription restreinte) " & ChrW(&HF0B7) & " plan de prise non optimal (répartition horaire et moment). " & vbCrLf &
                                                            "  la méthode d’administration n’est pas adéquate (reconstitution, dilution, manipulation, durée). " & vbCrLf &
                                                            "  mauvais choix de galénique (forme solution si difficulté à déglutir ou éviter le cp effervescent sous corticoïde ou forme non compatible avec la Nutrition entérale à domicile)"))
        motifs.Add(32, New codeMotif("Suspicion de Pharmacodépendance", "Abus de médicament (laxatifs) ou addiction suspectée ou avérée (anxiolytiques) ou usage détourné."))
        motifs.Add(33, New codeMotif("Monitorage à suivre", "Le patient ne bénéficie pas d’un suivi approprié ou suffisant pour son traitement : suivi biologique ou cinétique ou clinique (INR, Hémoglobine glyquée, clairance de la créatinine, ECG, tension artérielle, mesure de concentration d’un médicament…)"))
        motifs.Add(34, New codeMotif("Non substitué par le pharmacien", ""))
        motifs.Add(35, New codeMotif("Renouvellement", "  Situations particulières de renouvellement exceptionnel ou réglementaire " & vbCrLf &
                                                     "  Renouvellement d’optique"))
        motifs.Add(99, New codeMotif("Autre", "Autre motif à expliquer par l’exécutant."))

        ' The 42 sub-reason keys are spread over 0 to 112 and are all distinct, which Add
        ' requires; a new entry must take a free key or initializeMotifs throws. Key 0 is the
        ' explicit no-sub-reason entry.
        sousMotifs.Clear()
        sousMotifs.Add(11, New codeMotif("Sur le dosage", "Le dosage peut être aberrant en litre plutôt qu’en ml"))
        sousMotifs.Add(12, New codeMotif("Sur l'unité de prise", "Des gélules alors qu'il n'existe que des comprimés"))
        sousMotifs.Add(13, New codeMotif("Par rapport au poids, l'âge ou le sexe", ""))
        sousMotifs.Add(0, New codeMotif("(Aucun sous-motif)", ""))
        sousMotifs.Add(31, New codeMotif("Rupture de stock", ""))
        sousMotifs.Add(32, New codeMotif("Connaissance d’une contre indication", ""))
        sousMotifs.Add(33, New codeMotif("Connaissance d’une allergie ou d’une intolérance", ""))
        sousMotifs.Add(41, New codeMotif("Excessive", "Un nombre de mois au lieu d'un nombre de jours ; ex pour le traitement d’une affection aigue"))
        sousMotifs.Add(42, New codeMotif("Insuffisante", ""))
        sousMotifs.Add(51, New codeMotif("Existence d’interactions médicamenteuses", ""))
        sousMotifs.Add(52, New codeMotif("Existence de redondance d'une même molécule", ""))
        sousMotifs.Add(53, New codeMotif("Suite à consultation DP", "Cas où ce risque détecté par le pharmacien d’officine ne porterait pas sur la même prescription mais sur des médicaments prescrits sur une autre ordonnance, émanant peut-être d'un autre prescripteur et/ou délivrés par une autre officine"))
        sousMotifs.Add(61, New codeMotif("Refus du pharmacien car prescripteur non autorisé", ""))
        sousMotifs.Add(62, New codeMotif("Refus du patient car en dispose déjà", ""))
        sousMotifs.Add(63, New codeMotif("Refus du patient car montant de remboursement trop faible", ""))
        sousMotifs.Add(64, New codeMotif("Non délivré car à ne prendre qu’en cas d’aggravation", ""))
        sousMotifs.Add(71, New codeMotif("Aberrante", "Par ex : cent boites au lieu d'1 ou 2 boites"))
        sousMotifs.Add(72, New codeMotif("Non réglementaire", ""))
        sousMotifs.Add(81, New codeMotif("exceptionnel", "Par exemple, cas d’une prescription pour un traitement chronique et du patient qui n’a pas eu de RDV chez le médecin, renouvellement d’une boîte"))
        sousMotifs.Add(82, New codeMotif("Réglementaire", "Par exemple, cas du COVID"))
        sousMotifs.Add(91, New codeMotif("Ajouts manuscrits par le prescripteur", ""))
        sousMotifs.Add(101, New codeMotif("Non substituable MTE-PH", ""))
        sousMotifs.Add(111, New codeMotif("Optique/renouvellement à l’identique", ""))
        sousMotifs.Add(112, New codeMotif("Optique/renouvellement avec adaptation", ""))

        ' #1
        sousMotifs.Add(1, New codeMotif("Adaptation de la posologie d’un médicament à marge thérapeutique étroite", "Adaptation de la posologie d’un médicament à marge thérapeutique étroite en tenant compte d’un résultat de concentration de ce médicament dans un milieu biologique, de la fonction rénale (clairance de la créatinine) et/ou de la fonction hépatique ou du résultat d’un autre examen biologique."))
        sousMotifs.Add(2, New codeMotif("Adaptation de la posologie d’un médicament par ajustement des doses", "Adaptation de la posologie d’un médicament par ajustement des doses avec le poids, l’âge, l’AMM ou la situation clinique du patient."))
        sousMotifs.Add(3, New codeMotif("Allongement d'une durée de traitement", "Allongement d’une durée de traitement jugée trop courte."))
        'voie administration
        sousMotifs.Add(10, New codeMotif("Choix d'une voix d'administration plus adaptée au patient", ""))
        ' #2
        sousMotifs.Add(20, New codeMotif("Répartition des prises", "Répartition des prises par rapport au repas ou aux interactions médicamenteuses sans modification de posologie."))
        sousMotifs.Add(21, New codeMotif("Conseils de prise", "Conseils de prise optimale (Ex : Prise à jeun, à distance des repas, en position debout…)."))
        sousMotifs.Add(22, New codeMotif("Précisions des modalités d’administration", "Précisions des modalités d’administration ou du libellé (dosage, posologie…)(Ex : cp de biphosphonate à prendre debout avec un grand verre d’eau…)."))
        sousMotifs.Add(23, New codeMotif("Conformité de l’ordonnance", "Choix d’une ordonnance conforme à la réglementation"))
        ' #3
        sousMotifs.Add(30, New codeMotif("Suivi thérapeutique", "Demande du dosage d’un médicament ou d’un suivi : INR, Hémoglobine glyquée, auto mesure tensionnelle, poids, clairance de la créatinine, ECG, mesure de concentration d’un médicament…), suivi clinique, suivi cinétique…"))
        ' #4
        sousMotifs.Add(40, New codeMotif("Ajout (prescription nouvelle)", "Ajout d’un médicament au traitement d’un patient ou d’un dispositif pour l’administration du traitement : Ex : chambre d’inhalation"))
        sousMotifs.Add(43, New codeMotif("Intégration d’une ligne manuscrite", "Ajout manuscrit par le prescripteur sur l’ordonnance papier après envoi des données dans la base."))
        ' #5
        sousMotifs.Add(50, New codeMotif("Changement de médicament ou mise en place d'une alternative thérapeutique", "Mise en place d’une alternative générique ou thérapeutique à un médicament du traitement d’un patient. Il peut s’agir : " & vbCrLf &
                                                " d’un échange thérapeutique correspondant à la dispensation d’une alternative dans le cadre d’un protocole approuvé ou après accord du prescripteur. " & vbCrLf &
                                                "  d’une alternative mieux adaptée au patient."))
        ' #6
        sousMotifs.Add(60, New codeMotif("Non substituable MTE-PH", "Non substitution par le pharmacien"))
        ' #7
        sousMotifs.Add(70, New codeMotif("Arrêt ou refus de délivrer", "Arrêt d’un médicament du traitement d’un patient sans remplacement du médicament avec accord médical ou le pharmacien refuse de délivrer"))
        sousMotifs.Add(73, New codeMotif("Refus du patient", "Il en dispose déjà, ou ne souhaite pas le prendre, pour des raisons personnelles ou en raison des conditions de remboursement …"))
        ' #8
        sousMotifs.Add(80, New codeMotif("Situations particulières de renouvellement exceptionnel ou réglementaire", ""))
        ' #11
        sousMotifs.Add(83, New codeMotif("Renouvellement d’optique", ""))

        ' Sub-reason 99 pairs with reason 99; both ask the executing professional to explain in
        ' free text.
        sousMotifs.Add(99, New codeMotif("Autre", "Autre sous-motif à expliquer par l’exécutant."))

    End Sub


    ''' <summary>
    ''' Rebuilds Security, contextLps and contextBam from scratch before every request, so a change
    ''' of card identity or test mode takes effect on the next call. versionTC is major.minor with a
    ''' two-digit minor: version 3.5 gives 3.05.
    ''' </summary>
    Private Sub initializeService()
        Security = New SecurityHeaderType
        Dim versionTC As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00")
        ' Test mode (approval run or test card) sends a test software identity and a fixed version
        ' instead of VersionCNDATeltarexEprescription.
        If encoursagrement = 1 Or carte_de_test Then
            contextLps = createContexteLPS(type_Id_National & id_National, "IXRANIX", "<ID_LOGICIEL_TEST>", "9.04", versionTC)
        Else
            contextLps = createContexteLPS(type_Id_National & id_National, "TELTAREX", "<ID_LOGICIEL>", VersionCNDATeltarexEprescription, versionTC)

        End If
        contextBam = Create_Bam(type_Id_National & id_National)
    End Sub

    ''' <summary>
    ''' Searches the current patient's prescriptions of one type created in a window from 58 days
    ''' (eight weeks plus two) before today up to tomorrow, storing them in
    ''' ePrescriptionsPatientEnCours. Every exception is caught, so the search-exit event below is
    ''' raised exactly once per call.
    ''' </summary>
    Private Sub rechercherEPrescriptionLoc(typeEPrescription As String)

        Try
            Dim dateD, dateF As Date

            dateD = Date.Now
            dateD = dateD.AddDays(-(8 * 7 + 2))
            dateF = Date.Now
            dateF = dateF.AddDays(+1)

            ' The dates go as dd/MM/yyyy text into DateTime parameters, so the conversion depends
            ' on the current culture reading the day first. "CREATION" selects the
            ' prescription-date range in rechercherEprescription. The array is cleared first, so
            ' a search that throws leaves it empty.
            ePrescriptionsPatientEnCours = Nothing
            ePrescriptionsPatientEnCours = rechercherEprescription(typeEPrescription, "CREATION", dateD.ToString("dd/MM/yyyy"), dateF.ToString("dd/MM/yyyy"), True)


        Catch ex As TLSi_AssertionLibrary.AssertionException
            ' Assertion failures are appended to a log file under TLSI and traced as PR_AUT; the
            ' timestamp format itself holds a semicolon, putting date and time in separate fields.
            Dim message As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & ex.Message & " details : " & ex.ToString & vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/DalneriaADR.log", message, True)
            logEPrescription(message, typeEPrescription, "", "PR_AUT")

        Catch ex As FaultException
            Dim detail As String = ""
            ' GetMessageFault returns the readable fault text and fills detail by reference; the
            ' detail goes to the trace as PR_WS_R_SOAP with no prescription type.
            Dim message = ServiceCommon.GetMessageFault(ex, detail)
            logEPrescription(detail, "", "", "PR_WS_R_SOAP")
            message = "exception dans appeler ePrescription : " & message
            Log(message)
        Catch ex As Exception
            Dim message As String
            If ex.InnerException Is Nothing Then
                message = "exception dans appeler ePrescription : " & ex.Message & " " & ex.StackTrace
            Else
                message = "exception dans appeler ePrescription  : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
            End If

            Log(message)

        End Try
        ' Raised on the worker thread, so ePrescRechercheThread_exited runs there and must marshal
        ' through locSync before touching the form.
        RaiseEvent ePresc_recherche_exit()
    End Sub

    ''' <summary>
    ''' Worker-thread entry; args is not read because the thread is started without a parameter and
    ''' takes the type from typeRechercheEPrescriptionAsynchrone. Each inner search overwrites
    ''' ePrescriptionsPatientEnCours and raises the exit event, so in chained mode the form callback
    ''' receives each of the five result sets in turn.
    ''' </summary>
    Private Sub ePresc_Recherche_Service(args As String)
        dateDemandeEPresc = DateTime.Now
        dateRequeteEPresc = dateDemandeEPresc
        dateReponseEPresc = dateDemandeEPresc
        ' Any other type, TypePrescription_TOUTES included, runs a single search with that value.
        If Not (typeRechercheEPrescriptionAsynchrone = TypePrescription_TOUTES_DOCUMENT) Then
            rechercherEPrescriptionLoc(typeRechercheEPrescriptionAsynchrone)
        Else
            enchainementThread = True
            rechercherEPrescriptionLoc(TypePrescription_INFIRMIER)
            rechercherEPrescriptionLoc(TypePrescription_KINE)
            rechercherEPrescriptionLoc(TypePrescription_ORTHOPHONISTE)
            rechercherEPrescriptionLoc(TypePrescription_ORTHOPTISTE)

            ' Cleared before the last search so its exit event lets the handler drop
            ' ePrescRechercheThread; the four earlier exits leave it set.
            enchainementThread = False
            rechercherEPrescriptionLoc(TypePrescription_PEDICURE)
        End If

    End Sub
    ''' <summary>
    ''' Search worker; the exit handler sets it to Nothing once a single search or the last chained
    ''' one ends, and ignores later events while it is Nothing.
    ''' </summary>
    Public ePrescRechercheThread As Threading.Thread
    ''' <summary>
    ''' Form used to marshal exit callbacks to the UI thread; shared by creation and search, so
    ''' whichever was started last owns it.
    ''' </summary>
    Dim locSync As System.Windows.Forms.Form
    ''' <summary>
    ''' Starts an asynchronous search only when a professional card has been read (bloc1cps.Fields
    ''' set); otherwise it returns without effect. It records instance and version globals, honours
    ''' the activer_EPrescription switch and deletes any stale response file before launching the
    ''' worker, so results arrive later through ePrescriptionsPatientEnCours and the form callback.
    ''' </summary>
    Public Sub AppelerRechercheEPrescription(ByRef synchronizingObject As System.Windows.Forms.Form, typeRecherche As String)
        Dim result As Integer
        Dim Instance_Transcam_Partagee As String
        Dim numeroVersion, numeroderrInstance As String

        typeRechercheEPrescriptionAsynchrone = typeRecherche
        If Not bloc1cps.Fields Is Nothing Then
            'initialisation
            Instance_Transcam_Partagee = Space(255)
            ' GetPrivateProfileString returns the count of characters copied into the 255-space
            ' buffer; 0 means the key is absent or empty, so a new GUID is generated and saved,
            ' and later runs reuse it as the instance number.
            result = GetPrivateProfileString("general", "instanceTranscam", "", Instance_Transcam_Partagee, 255, tcecini)
            If result = 0 Then
                Instance_Transcam_Partagee = Guid.NewGuid.ToString
                WritePrivateProfileString("general", "instanceTranscam", Instance_Transcam_Partagee, tcecini)
            Else
                ' Left cuts the buffer's trailing spaces: with a 36-character GUID stored, result
                ' is 36 and the 255-character buffer shrinks to those 36.
                Instance_Transcam_Partagee = Left(Instance_Transcam_Partagee, result)
            End If

            'on est sur qu'on va envoyer :
            numeroVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00")
            numeroderrInstance = Instance_Transcam_Partagee

            Dim repFichier As String

            ' The TLSI folder receives the response, trace and serialized request files, so it is
            ' created before any of them is written.
            If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\TLSI\") Then
                IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\TLSI\")
            End If
            ' Only an IOException from these assignments is caught; it is logged and the search is
            ' skipped by jumping to fin.
            Try
                compteur = VB6.Format(CVcompteur, "####0")
                versiontc = numeroVersion
                numerodinstancelps = numeroderrInstance
            Catch ex As IO.IOException

                Dim message As String
                If ex.InnerException Is Nothing Then
                    message = "exception dans appeler EPrescription  : " & ex.Message & " " & ex.StackTrace
                Else
                    message = "exception dans appeler EPrescription  : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
                End If

                Log(message)
                GoTo fin
            End Try

            ' Defaults to 1 when the key is missing, so the search runs unless the ini sets
            ' another value.
            Dim activer_EPrescription As Integer = GetPrivateProfileint("general", "activer_EPrescription", 1, tcecini)

            repFichier = My.Application.Info.DirectoryPath

            If activer_EPrescription <> 1 Then
                GoTo fin
            End If
            ' Dir$ returns an empty string when the file is absent, so the delete only runs on an
            ' existing file.
            If Dir$(repFichier & "\TLSI\EPrescriptionResponse.xml") <> "" Then
                IO.File.Delete(repFichier & "\TLSI\EPrescriptionResponse.xml")
            End If
            ePrescRechercheThread = New System.Threading.Thread(AddressOf ePresc_Recherche_Service)
            ' A background thread does not keep the process alive if the application exits
            ' mid-search.
            ePrescRechercheThread.IsBackground = True
            'attention les tests sur l'assertion sont dans la ddll
            Dim verrou = isAssertionPsValide(bloc1cps.Fields(1) & bloc1cps.Fields(2))
            ' Set before Start so the exit handler, which may run as soon as the thread ends,
            ' already sees the form.
            locSync = synchronizingObject
            ePrescRechercheThread.Start()
            ' The timer is armed only when the assertion check returned True.
            If verrou Then
                ePrescRechercheTimeOutTimer.Interval = 4000
                ePrescRechercheTimeOutTimer.Start()
            End If
        End If

fin:


    End Sub

    '  Identifiant unique de la prescription
    '	- Le champ doit contenir au maximum 14 caractères alphanumériques.
    '	- La première partie du champ 'N°Prescription' doit être propre à l'éditeur. Cette partie hérite des 4 premiers caractères du numéro SIREN.
    '         Cette première partie doit être composée de 4 caractères alphanumériques `a 0-9A-Z codés suivant l’algorithme CROCKFORD (à changer par EDIFACT?)
    '	- La deuxième partie de l'identifiant unique doit coder la date et l'heure de prescription. Cette seconde partie doit être de 8 caractères
    '	- La troisième partie doit permettre l'unicité du 'N°Prescription' et doit comporter 2 caractères incrémentés par principe unicité/heure.
    '	- Le concept de 'N°Prescription" doit être unique par application, cabinet médical, plateforme technologique, mode d’exercice, établissement de santé etc. 
    '	- Les caractères aléatoires incrémentés contribuent au respect de cette unicité.
    '	- Une solution technique aléatoire doit être à l’origine de la mise à disposition de ces caractères. 

    Private ValidChars As String = "0123456789ABCDEFGHJKLMNPRSTUWXYZ"

    ''' <summary>
    ''' Encodes bytes as 5-bit digits taken least significant first across the little-endian bytes,
    ''' each mapped to ValidChars; hi is the bit position, counted from the current byte, just past
    ''' the next digit's top bit. A 4-byte integer gives 7 digits: value mod 32, then (value \ 32)
    ''' mod 32, and so on. For example 100 gives digits 4, 3, 0, 0, 0, 0, 0, i.e. the string
    ''' 4300000.
    ''' </summary>
    Private Function ToBase32String(ByVal bytes() As Byte) As String

        Dim sb As New System.Text.StringBuilder
        Dim index, hi, digit As Integer

        index = 0
        hi = 5
        While index < bytes.Length
            ' Above 8 the digit's low bits are the top bits of this byte and the rest come from
            ' the low bits of the next one; at the last byte the missing high bits stay 0.
            If (hi > 8) Then
                ' The input value straddles a byte boundary, so pick up the remainder.
                digit = (bytes(index) \ (2 ^ (hi - 5))) And &H1F
                index += 1 ' And afterwards, work with the next byte.
                If index <> bytes.Length Then
                    digit = digit Or ((bytes(index) * (2 ^ (16 - hi))) >> 3) And &H1F
                End If
                ' hi - 3 is hi - 8 for the change of byte plus 5 for the next digit: 10 becomes 7,
                ' the next digit being bits 2 to 6 of the new byte.
                hi = hi - 3
            ElseIf (hi = 8) Then
                ' The input value fits precisely into the radix of a single byte, so take the
                ' easy way out and increment the index to index the next byte as well.
                digit = (bytes(index) \ 8) And &H1F
                index += 1
                hi = hi - 3
            Else
                ' The input value fits entirely into the radix of a single byte, so just
                ' pick it up from the right place.
                digit = ((bytes(index) * (2 ^ (8 - hi))) >> 3) And &H1F
                ' The digit ended inside this byte, so only hi moves on by one digit width.
                hi = hi + 5
            End If

            sb.Append(ValidChars(digit))
        End While

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Inverse of ToBase32String: characters are read as 5-bit digits, least significant first,
    ''' into ceil(5n/8) bytes. lo counts the bits gathered in value; each emitted byte takes 8 of
    ''' them, and new digits are pulled in above the held bits until at least 8 are ready or the
    ''' string ends. ToUpper lets lower-case input decode.
    ''' </summary>
    Private Function FromBase32String(ByVal str As String) As Byte()

        Dim value, index, lo As Integer
        Dim bytes() As Byte
        Dim len As Integer
        ' Four characters, as used by getDateDeIdentifiantEPrescription, give ceil(20/8) = 3
        ' bytes; the caller pads them to 4.
        len = Math.Ceiling((str.Length * 5) / 8)
        ReDim bytes(len - 1)

        ' Build the input up one byte at a time.
        str = str.ToUpper()
        ' With two characters the single byte is the first digit plus the second shifted left by
        ' 5, modulo 256.
        If (str.Length < 3) Then
            bytes(0) = (ValidChars.IndexOf(str(0)) Or (ValidChars.IndexOf(str(1)) << 5)) Mod 256
            Return bytes
        End If

        ' The first two digits give 10 bits, enough for the first byte, which is why lo starts at
        ' 10 and index at 2.
        value = ValidChars.IndexOf(str(0)) Or (ValidChars.IndexOf(str(1)) << 5)

        lo = 10
        index = 2
        For i = 0 To bytes.Length - 1
            ' Grab the next byte.
            bytes(i) = value Mod 256
            value = value >> 8

            ' Chances are there aren't 8 suitable characters in the low numbers,
            ' so we need to check for this and bring in the next quintet of bytes
            ' when it occurs. A quintet contains 5 bytes. Keep in mind we are
            ' working in reverse here.
            lo = lo - 8
            ' Missing digits once the string is used up leave the remaining high bytes at 0.
            Do While (lo < 8 AndAlso index < str.Length)
                Dim tmp As Integer = ValidChars.IndexOf(str(index))

                value = value Or ((ValidChars.IndexOf(str(index))) << lo)
                index += 1
                lo = lo + 5
            Loop
        Next

        Return bytes
    End Function
    ''' <summary>
    ''' Returns the first taille characters in reverse order, so the least-significant-first digits
    ''' of ToBase32String read most significant first; applying it again restores the original
    ''' order. chaine must hold at least taille characters.
    ''' </summary>
    Private Function formaterChaineBase32Inverse(chaine As String, taille As Integer) As String
        Dim retour As String = ""
        For i = taille - 1 To 0 Step -1
            retour = retour & chaine(i)
        Next
        Return retour
    End Function
    ''' <summary>
    ''' Copies the bytes into an array of exactly taille bytes, zero-filling the end, so
    ''' BitConverter.ToUInt32 gets the 4 bytes it needs from a 3-byte decode; chaine must not be
    ''' longer than taille.
    ''' </summary>
    Private Function formaterByte(chaine As Byte(), taille As Integer) As Byte()
        Dim retour As Byte() = Nothing
        ReDim retour(taille - 1)
        For i = 0 To chaine.Length - 1
            retour(i) = chaine(i)
        Next
        If taille > chaine.Length Then
            For i = chaine.Length To taille - 1
                retour(i) = 0
            Next
        End If
        Return retour
    End Function

    ''' <summary>
    ''' Builds a prescription number from four base-32 pieces of 4, 4, 6 and 4 characters, each the
    ''' reversed low digits of an integer: days since the base date, tenths of a second since
    ''' midnight, milliseconds since midnight, and a random number below 1,000,000. The time and
    ''' random pieces fit their widths of 20, 30 and 20 bits, so no digit is cut. The result is also
    ''' stored in identifiantUniqueEPrescription.
    ''' </summary>
    Function creerIdentifiantUniquePrescription(datePrescription As DateTime) As String
        Dim nbJours As Integer
        Dim nbMillisecondes As Integer
        Dim nbCentiemes As Integer
        Dim strJours, strMillisecondes, strCentiemes, strAleatoire As String

        ' la date de base est le 01/01/2014
        nbJours = DateDiff(DateInterval.Day, CDate("01/01/2014"), datePrescription)
        ' For 100 days the digits are 4, 3, 0, 0, ...; taking four and reversing them gives 0034.
        strJours = formaterChaineBase32Inverse(ToBase32String(BitConverter.GetBytes(nbJours)), 4)

        ' Tenths of a second since midnight; Millisecond / 100 is a Double and the sum is rounded
        ' on assignment, so 999 ms counts as 10 tenths. The largest value, 864,000, fits the 20
        ' bits of four digits.
        nbMillisecondes = datePrescription.Hour * 60 * 60 * 10 + datePrescription.Minute * 60 * 10 + datePrescription.Second * 10 + datePrescription.Millisecond / 100
        strMillisecondes = formaterChaineBase32Inverse(ToBase32String(BitConverter.GetBytes(nbMillisecondes)), 4)

        ' Removing the tenths taken from the milliseconds and scaling by 100 gives milliseconds
        ' since midnight: at 10:00:00.250, 360002 minus 2.5 rounds to 360000, times 100 plus 250
        ' is 36,000,250, within the 30 bits of six digits.
        nbCentiemes = nbMillisecondes - datePrescription.Millisecond / 100
        nbCentiemes = nbCentiemes * 100 + datePrescription.Millisecond
        strCentiemes = formaterChaineBase32Inverse(ToBase32String(BitConverter.GetBytes(nbCentiemes)), 6)

        Dim rand As New Random
        Dim rdm As Integer = rand.Next(1000000)

        ' The random value, below 1,000,000, fits the 20 bits of four digits.
        strAleatoire = formaterChaineBase32Inverse(ToBase32String(BitConverter.GetBytes(rdm)), 4)

        ' 18 characters in all, in the order days, tenths, milliseconds, random.
        identifiantUniqueEPrescription = strJours & strMillisecondes & strCentiemes & strAleatoire
        Return identifiantUniqueEPrescription
    End Function

    ''' <summary>
    ''' Recovers date and time to the second from the first eight characters of a number built by
    ''' creerIdentifiantUniquePrescription: characters 1 to 4 give the day count, 5 to 8 the tenths
    ''' of a second, and leftover tenths are dropped. The later pieces are not read.
    ''' </summary>
    Function getDateDeIdentifiantEPrescription(identifiantEPrescription As String) As DateTime
        Dim resultDate As DateTime

        Dim baseDate As DateTime = New DateTime(2021, 3, 1, 18, 17, 32)
        Dim nbJours As Integer
        Dim nbMillisecondes As Integer
        Dim strb32 As String
        Dim nbJoursEncodesB64 As Byte()
        Dim nbJoursDecodesB64 As Byte()
        Dim nbMillisecondesEncodesB64 As Byte()
        Dim nbMillisecondesDecodesB64 As Byte()

        ' la date de base est le 01/01/2014
        nbJours = DateDiff(DateInterval.Day, CDate("01/01/2014"), baseDate)

        nbJoursEncodesB64 = BitConverter.GetBytes(nbJours)
        nbMillisecondes = baseDate.Hour * 60 * 60 * 10 + baseDate.Minute * 60 * 10 + baseDate.Second * 10 + baseDate.Millisecond / 100
        nbMillisecondesEncodesB64 = BitConverter.GetBytes(nbMillisecondes)


        ' Reversing restores least-significant-first order before decoding: 0034 becomes 4300,
        ' which decodes to bytes 100, 0, 0 and, padded to four, to 100 days.
        strb32 = formaterChaineBase32Inverse(Mid(identifiantEPrescription, 1, 4), 4)
        nbJoursDecodesB64 = FromBase32String(strb32)
        nbJoursDecodesB64 = formaterByte(nbJoursDecodesB64, 4)
        Dim nbJoursDecodes As Integer = CInt(BitConverter.ToUInt32(nbJoursDecodesB64, 0))

        strb32 = formaterChaineBase32Inverse(Mid(identifiantEPrescription, 5, 4), 4)
        nbMillisecondesDecodesB64 = FromBase32String(strb32)
        nbMillisecondesDecodesB64 = formaterByte(nbMillisecondesDecodesB64, 4)
        Dim nbMillisecondesDecodes As Integer = CInt(BitConverter.ToUInt32(nbMillisecondesDecodesB64, 0))

        resultDate = CDate("01/01/2014").AddDays(nbJoursDecodes)
        ' Tenths are split by repeated division: 360002 gives 10 hours, 0 minutes and 0 seconds,
        ' the 2 remaining tenths being discarded.
        Dim heures As Integer = Math.Floor(nbMillisecondesDecodes / (60 * 60 * 10))
        nbMillisecondesDecodes -= heures * 60 * 60 * 10
        Dim minutes As Integer = Math.Floor(nbMillisecondesDecodes / (60 * 10))
        nbMillisecondesDecodes -= minutes * 60 * 10
        Dim secondes As Integer = Math.Floor(nbMillisecondesDecodes / 10)
        nbMillisecondesDecodes -= secondes * 10
        ' Only the year, month and day of resultDate are kept; the new DateTime has no
        ' milliseconds.
        resultDate = New DateTime(resultDate.Year, resultDate.Month, resultDate.Day, heures, minutes, secondes)

        Return resultDate
    End Function


    ''' <summary>
    ''' Builds the QR payload as JSON text by concatenation: S holds version 2, and D holds the
    ''' prescription ID, the patient P (name N, first name P, birth date D) and the prescriber M
    ''' (RPPS, optional RPPS2, then F or AM).
    ''' </summary>
    Public Function creerQrCodeEPrescription(identifiantEPrescription As String, nom As String, prenom As String, dateNaissance As String) As String
        Dim qrCodeString As String

        qrCodeString = "{" & Chr(34) & "S" & Chr(34) & ":{" & Chr(34) & "V" & Chr(34) & ":2},"
        qrCodeString = qrCodeString & Chr(34) & "D" & Chr(34) & ":{"

        qrCodeString = qrCodeString & Chr(34) & "ID" & Chr(34) & ":" & Chr(34) & identifiantEPrescription & Chr(34) & ","
        qrCodeString = qrCodeString & Chr(34) & "P" & Chr(34) & ":{"

        ' In replacement mode names are padded to 90 characters, otherwise to 100; PadRight only
        ' lengthens, so a longer name is kept whole.
        If moderemplacement = 1 Then
            qrCodeString = qrCodeString & Chr(34) & "N" & Chr(34) & ":" & Chr(34) & nom.PadRight(90) & Chr(34) & ","
            qrCodeString = qrCodeString & Chr(34) & "P" & Chr(34) & ":" & Chr(34) & prenom.PadRight(90) & Chr(34) & ","
        Else
            qrCodeString = qrCodeString & Chr(34) & "N" & Chr(34) & ":" & Chr(34) & nom.PadRight(100) & Chr(34) & ","
            qrCodeString = qrCodeString & Chr(34) & "P" & Chr(34) & ":" & Chr(34) & prenom.PadRight(100) & Chr(34) & ","
        End If

        qrCodeString = qrCodeString & Chr(34) & "D" & Chr(34) & ":" & Chr(34) & dateNaissance & Chr(34)

        qrCodeString = qrCodeString & "},"
        qrCodeString = qrCodeString & Chr(34) & "M" & Chr(34) & ":{"

        ' In replacement mode RPPS is the replaced prescriber's identifier and RPPS2 the card
        ' holder's id_National.
        If moderemplacement = 1 Then
            qrCodeString = qrCodeString & Chr(34) & "RPPS" & Chr(34) & ":" & Chr(34) & identNatRemplace & Chr(34)
            qrCodeString = qrCodeString & "," & Chr(34) & "RPPS2" & Chr(34) & ":" & Chr(34) & id_National & Chr(34)
        Else
            qrCodeString = qrCodeString & Chr(34) & "RPPS" & Chr(34) & ":" & Chr(34) & id_National & Chr(34)

        End If
        ' A health-centre setup sends F with situcps(situec).Fields(5), the value
        ' rechercherEprescription labels FINESS; otherwise AM carries the identifier with its key,
        ' the replaced prescriber's in replacement mode.
        If modecentredesante Then
            qrCodeString = qrCodeString & "," & Chr(34) & "F" & Chr(34) & ":" & Chr(34) & situcps(situec).Fields(5) & Chr(34)
        Else
            If moderemplacement = 1 Then
                qrCodeString = qrCodeString & "," & Chr(34) & "AM" & Chr(34) & ":" & Chr(34) & identremplace & cleidentremplace & Chr(34)
            Else
                qrCodeString = qrCodeString & "," & Chr(34) & "AM" & Chr(34) & ":" & Chr(34) & identifiant_Type & cle_Identifiant_Type & Chr(34)
            End If
        End If
        ' Closes M, D and the outer object.
        qrCodeString = qrCodeString & "}}}"
        Return qrCodeString
    End Function


    ''' <summary>
    ''' Reads a file one byte at a time and returns its content as lowercase hex, two characters per
    ''' byte (Hex(15) is F, padded to 0F). Bytes collect in S and are moved into HexOutput every 500
    ''' bytes, keeping each concatenation short. An empty file gives an empty array and the function
    ''' returns Nothing.
    ''' </summary>
    Public Function GetBinaryData(ByVal Fichier As String) As String
        Dim contenuDuFichier() As Byte

        Dim HexOutput As String
        Dim Lg As Long
        Dim ff As Object
        Dim FileInformation As System.IO.FileInfo
        Dim S As String
        Dim i As Long
        Dim s1 As String

        FileInformation = New System.IO.FileInfo(Fichier)
        Lg = FileInformation.Length - 1
        ReDim contenuDuFichier(Lg)


        ' FreeFile picks an unused VB file number, so this read does not clash with the fixed
        ' number 1 used for traces.
        ff = FreeFile()
        FileOpen(ff, Fichier, OpenMode.Binary, OpenAccess.Read)
        S = ""
        ' Seek is 1-based in VB file I/O, so position p fills element p - 1 and the loop ends
        ' after the last byte.
        While Seek(ff) <= FileInformation.Length
            FileGet(ff, contenuDuFichier(Seek(ff) - 1))
        End While
        FileClose(ff)
        For i = 0 To UBound(contenuDuFichier, 1)
            s1 = Hex(contenuDuFichier(i))
            ' At i = 500 S holds bytes 0 to 499 and is flushed before byte 500 is added; i > 1
            ' prevents a flush at i = 0.
            If i Mod 500 = 0 And i > 1 Then
                HexOutput = HexOutput & LCase(S)
                S = ""
            End If
            If Len(s1) = 1 Then s1 = "0" & s1
            S = S & s1
        Next i
        If Not Trim(S) = "" Then
            HexOutput = HexOutput & LCase(S)
        End If
        Return HexOutput
    End Function

    ''' <summary>
    ''' Builds the RTF picture size words: picw and pich in hundredths of a millimetre (2540 per
    ''' inch), picwgoal and pichgoal in twips (1440 per inch). A 300-pixel width at 96 dpi is 3.125
    ''' inches, giving 7938 and 4500.
    ''' </summary>
    Private Function GetWidthAndHeight(ByVal widthImage As Single, ByVal heightImage As Single, ByVal dpiX As Single, ByVal dpiY As Single) As String
        Dim widthInches As Single = widthImage / dpiX
        Dim heightInches As Single = heightImage / dpiY

        Dim widthMMs As Integer = CInt(widthInches * 2540)

        Dim heightMMs As Integer = CInt(heightInches * 2540)

        Dim widthTwips As Integer = CInt(widthInches * 1440)

        Dim heightTwips As Integer = CInt(heightInches * 1440)
        Return "\picw" & widthMMs & "\pich" & heightMMs & "\picwgoal" & widthTwips & "\pichgoal" & heightTwips

    End Function

    ''' <summary>
    ''' Embeds an image as an RTF PNG picture: the PNG bytes become uppercase hex pairs with
    ''' BitConverter's dashes removed, preceded by size words from the image's own pixel size and
    ''' resolution.
    ''' </summary>
    Public Function InsertPngImage(ByVal image As Image) As String

        Dim Buffer() As Byte

        Dim value As String
        Using ms As IO.MemoryStream = New IO.MemoryStream()
            image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            Buffer = ms.ToArray()
        End Using

        value = BitConverter.ToString(Buffer, 0).Replace("-", String.Empty)

        Dim imageDimensions As String = GetWidthAndHeight(image.Width, image.Height, image.HorizontalResolution, image.VerticalResolution)
        Return "{\pict\pngblip" & imageDimensions & " " & value & "}"
    End Function

    'we need to convert our object to wmfbits so we can put it into our RTF.
    Public Declare Function GdipEmfToWmfBits Lib "gdiplus.dll" (hEmf As IntPtr, bufferSize As UInteger, buffer As Byte(), mappingMode As Integer, flags As EmfToWmfBitsFlags) As UInteger
    Private Declare Function DeleteEnhMetaFile Lib "gdi32.dll" (hemf As IntPtr) As Boolean


    Public Enum EmfToWmfBitsFlags
        EmfToWmfBitsFlagsDefault = &H0
        EmfToWmfBitsFlagsEmbedEmf = &H1
        EmfToWmfBitsFlagsIncludePlaceable = &H2
        EmfToWmfBitsFlagsNoXORClip = &H4
    End Enum

    ''' <summary>
    ''' Const Variables
    ''' </summary>
    ''' <remarks>
    ''' MM_ANISOTROPIC - One unit in the x coordinate is not necessarily equal to one unit in the y coordinate
    ''' </remarks>
    Const MM_ANISOTROPIC As Integer = 8

    ''' <summary>
    ''' Embeds an image into RTF as a Windows metafile drawn at width × height: the image is drawn
    ''' into an EMF recorded against its own device context, GDI+ converts the EMF to WMF bits, and
    ''' the bits are written as hex with size words from the requested size and the metafile's
    ''' resolution.
    ''' </summary>
    Public Function InsertWmfImage(ByVal image As Image, width As Single, height As Single) As String
        Dim metafileGraphic As System.Drawing.Imaging.Metafile

        'we want an EmfOnly metafile.
        Using g As Graphics = Graphics.FromImage(image)
            ' The metafile needs a reference device context; the handle is released right after
            ' the metafile is created, before the Graphics is disposed.
            Dim ipHdc As IntPtr = g.GetHdc()
            metafileGraphic = New System.Drawing.Imaging.Metafile(ipHdc, System.Drawing.Imaging.EmfType.EmfOnly)
            g.ReleaseHdc(ipHdc)
        End Using

        'we need a graphic context from our metafile so we can put our image into the metafile 
        Dim dpiX As Single
        Dim dpiY As Single
        Using g As Graphics = Graphics.FromImage(metafileGraphic)
            ' Scales the source image to the requested size; the resolution read here feeds the
            ' size words.
            g.DrawImage(image, 0, 0, width, height)
            dpiX = g.DpiX
            dpiY = g.DpiY
        End Using
        ' Mono's libgdiplus records nothing into a metafile (its Graphics has no resolution) and has no
        ' GdipEmfToWmfBits: there the image goes in as a PNG picture, its resolution set for width × height at 96 dpi.
        If dpiX = 0 Then
            metafileGraphic.Dispose()
            DirectCast(image, Bitmap).SetResolution(image.Width * 96 / width, image.Height * 96 / height)
            Return InsertPngImage(image)
        End If

        ' GetHenhmetafile hands over the EMF handle, which DeleteEnhMetaFile releases once the
        ' conversion is done.
        Dim enhandle As IntPtr = metafileGraphic.GetHenhmetafile()

        ' The first call, with no buffer, only returns the size needed; the second fills a buffer
        ' of that size.
        Dim bufferSize As UInteger = GdipEmfToWmfBits(enhandle, CType(0, UInteger), Nothing, MM_ANISOTROPIC, EmfToWmfBitsFlags.EmfToWmfBitsFlagsDefault)
        ' New Byte(n) {} has upper bound n, so the buffer holds bufferSize + 1 bytes.
        Dim buffer As Byte() = New Byte(CType(bufferSize, Integer)) {}
        Dim convertedSize As UInteger = GdipEmfToWmfBits(enhandle, bufferSize, buffer, MM_ANISOTROPIC, EmfToWmfBitsFlags.EmfToWmfBitsFlagsDefault)
        DeleteEnhMetaFile(enhandle)
        metafileGraphic.Dispose()

        Dim value = BitConverter.ToString(buffer, 0).Replace("-", String.Empty)

        Dim imageDimensions As String = GetWidthAndHeight(width, height, dpiX, dpiY)
        Return "{\pict\wmetafile8" & imageDimensions & " " & value & "}"
    End Function
    ''' <summary>
    ''' Returns the text as an RTF picture of a QR code 35 mm square: 0.264583333 is millimetres per
    ''' pixel at 96 dpi, so 35 / facteur is about 132.3 pixels, the size the metafile is drawn at.
    ''' Modules are 2 pixels, black on white, with no icon and the quiet zone drawn.
    ''' </summary>
    Public Function getRTFImageQrCode(eccLevel As ECCLevel, texteorigine As String) As String
        Dim facteur As Double = 0.264583333
        Dim PixelDot As Integer

        Dim widthQrcode As Single
        Dim heightQrcode As Single

        Using qrGenerator As New QRCoder.QRCodeGenerator()
            ' The text is encoded as UTF-8 bytes before the QR data is built with the caller's
            ' error-correction level.
            Using qrCodeData As QRCoder.QRCodeData = qrGenerator.CreateQrCode(System.Text.Encoding.UTF8.GetBytes(texteorigine), eccLevel)
                Using qrCode = New QRCoder.QRCode(qrCodeData)
                    Dim qrCodeImage As Bitmap
                    PixelDot = 2
                    widthQrcode = 35 / facteur
                    heightQrcode = 35 / facteur
                    qrCodeImage = qrCode.GetGraphic(PixelDot, Color.Black, Color.White, Nothing, 0, 6, True)

                    Return InsertWmfImage(qrCodeImage, widthQrcode, heightQrcode)
                End Using
            End Using
        End Using


    End Function

    ''' <summary>
    ''' Draws a QR code on a print Graphics or into a PictureBox. With no control a
    ''' 2-pixel-per-module bitmap is drawn at xPos, yPos scaled to tailleMM / 0.264583333 units a
    ''' side (35 gives about 132.3). With a control the module size is fitted to its height, the
    ''' bitmap becomes its background and is printed at its own size. optionimpression 0 skips
    ''' drawing; graphic must be supplied whenever it is not 0.
    ''' </summary>
    Public Sub RenderQrCode(eccLevel As ECCLevel, texteorigine As String, optionimpression As Integer, controle As PictureBox, xPos As Integer, yPos As Integer, tailleMM As Integer, Optional ByRef graphic As System.Drawing.Graphics = Nothing)
        Dim facteur As Double = 0.264583333
        Dim PixelDot As Integer

        Using qrGenerator As New QRCoder.QRCodeGenerator()
            Using qrCodeData As QRCoder.QRCodeData = qrGenerator.CreateQrCode(System.Text.Encoding.UTF8.GetBytes(texteorigine), eccLevel)
                Using qrCode = New QRCoder.QRCode(qrCodeData)
                    If controle Is Nothing Then
                        Dim qrCodeImage As Bitmap
                        PixelDot = 2
                        qrCodeImage = qrCode.GetGraphic(PixelDot, System.Drawing.Color.Black, System.Drawing.Color.White, Nothing, 0, 6, True)

                        If optionimpression = 0 Then
                        Else
                            graphic.DrawImage(qrCodeImage, xPos, yPos, CSng(tailleMM / facteur), CSng(tailleMM / facteur))
                        End If
                    Else
                        ' The quotient is rounded on assignment, not truncated: a 150-pixel
                        ' control with 33 modules gives 4.55, so 5 pixels per module.
                        PixelDot = controle.Height / qrCodeData.ModuleMatrix.Count
                        ' Below 2 pixels per module no image is set and the background is cleared.
                        If PixelDot > 1 Then
                            controle.BackgroundImage = qrCode.GetGraphic(PixelDot, System.Drawing.Color.Black, System.Drawing.Color.White, Nothing, 0, 6, True)
                        Else
                            controle.BackgroundImage = Nothing
                        End If

                        Dim qrCodeImage As Bitmap
                        qrCodeImage = qrCode.GetGraphic(PixelDot, System.Drawing.Color.Black, System.Drawing.Color.White, Nothing, 0, 6, True)
                        If optionimpression = 0 Then
                        Else
                            ' Prints the control's background image at its pixel size, without
                            ' scaling to tailleMM.
                            graphic.DrawImage(controle.BackgroundImage, xPos, yPos)
                        End If


                    End If

                End Using
            End Using
        End Using


    End Sub
    ''' <summary>
    ''' Creation worker; ePrescThread_exited sets it back to Nothing when the thread ends normally.
    ''' </summary>
    Public ePrescThread As Threading.Thread
    ''' <summary>
    ''' Its body is empty, so invoking it does nothing beyond waiting for the form thread to run it;
    ''' if Invoke throws, the status becomes EnErreur.
    ''' </summary>
    Private Sub ePresc_thread_exited_on_form_thread()

    End Sub

    Private ePresc_thread_exited_on_form_thread_callback As BasicCallbackMethode
    ''' <summary>
    ''' Runs on the creation thread when ePresc_Service raises ePresc_exit. It returns at once if
    ''' the thread was already handled or is being aborted; otherwise it invokes the empty callback
    ''' on the form, turns a leftover EnCoursDExecution (the case after ePresc_Service caught an
    ''' exception) into NonLancé, and drops the thread reference.
    ''' </summary>
    Private Sub ePrescThread_exited()
        If ePrescThread Is Nothing Then
            Return
        End If
        If killingProcess Then
            Return
        End If

        If Not locSync Is Nothing Then
            Try
                ePresc_thread_exited_on_form_thread_callback = New BasicCallbackMethode(AddressOf ePresc_thread_exited_on_form_thread)
                locSync.Invoke(ePresc_thread_exited_on_form_thread_callback)
            Catch ex As Exception
                statutEPresc = statutEPrescType.EnErreur
            End Try

        End If
        If statutEPresc = statutEPrescType.EnCoursDExecution Then
            statutEPresc = statutEPrescType.NonLancé
        End If
        ePrescThread = Nothing
    End Sub

    ''' <summary>
    ''' Callback the form must assign; it is invoked on the form thread each time a search returns
    ''' results.
    ''' </summary>
    Public ePresc_rechercher_thread_exited_on_form_thread_callback As BasicCallbackMethode
    ''' <summary>
    ''' Search counterpart of ePrescThread_exited: runs on the search thread, calls the form back
    ''' only when a result array exists, and keeps the thread reference while enchainementThread is
    ''' set.
    ''' </summary>
    Private Sub ePrescRechercheThread_exited()
        If ePrescRechercheThread Is Nothing Then
            Return
        End If
        If killingProcess Then
            Return
        End If

        If Not locSync Is Nothing And Not ePrescriptionsPatientEnCours Is Nothing Then
            Try
                ' Invoke blocks the worker until the form thread has run the callback, so the
                ' callback reads ePrescriptionsPatientEnCours before the next chained search
                ' clears it.
                locSync.Invoke(ePresc_rechercher_thread_exited_on_form_thread_callback)

            Catch ex As Exception
                statutEPresc = statutEPrescType.EnErreur
            End Try

        End If
        If statutEPresc = statutEPrescType.EnCoursDExecution Then
            statutEPresc = statutEPrescType.NonLancé
        End If
        If Not enchainementThread Then
            ePrescRechercheThread = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Aborts the creation thread when one exists; killingProcess stays set for the abort and a 200
    ''' ms pause so an exit event raised meanwhile is ignored. ePrescThread itself is left set.
    ''' </summary>
    Private Sub killePrescProcess()

        If Not ePrescThread Is Nothing Then
            killingProcess = True
            ePrescThread.Abort()
            System.Threading.Thread.Sleep(200)
            killingProcess = False
        End If

    End Sub

    Private Sub ePrescTimeOutTimerEventProcessor(ByVal myObject As Object, ByVal myEventArgs As System.EventArgs) Handles ePrescTimeOutTimer.Tick
        ' Stopped first so the timeout acts once per start.
        ePrescTimeOutTimer.Stop()
        ' Any status other than Succès after 4 seconds counts as a timeout, including an EnErreur
        ' already set by the thread.
        If statutEPresc <> statutEPrescType.Succès Then
            Call killePrescProcess()
            statutEPresc = statutEPrescType.EnErreur
        End If

    End Sub
    ''' <summary>
    ''' Chooses the trace file once per run. It scans TLSI for files with the prefix in ordinal name
    ''' order, which is date order since yyyyMMdd follows the fixed prefix. A file dated today is
    ''' reused; older files are mailed when envoiTracesEPrescription is set and, once sent, renamed
    ''' with a __ prefix so later scans skip them. With no file for today a new one is created with
    ''' the CSV header.
    ''' </summary>
    Private Function getNomFichierEPresc() As String
        If nomFichierEPresc.Length = 0 Then
            ' The 9.03 in the file name is written literally and does not follow
            ' VersionCNDATeltarexEprescription.
            Dim contenu As String = "e-prescription_PR_traces_" & nomEditeur & "_" & nomApplication & "_9.03_"

            For Each filename As String In IO.Directory.EnumerateFiles(My.Application.Info.DirectoryPath & "/TLSI", contenu & "*").OrderBy(Function(f) f, StringComparer.Ordinal)
                Try
                    Dim name = IO.Path.GetFileName(filename)
                    ' The text after the prefix starts with yyyyMMdd; a name that does not parse
                    ' raises an exception that is shown in a message box, and the scan goes on
                    ' with the next file.
                    Dim dateTrace As String = name.Substring(contenu.Length)
                    Dim dateCar As DateTime = New DateTime(dateTrace.Substring(0, 4), dateTrace.Substring(4, 2), dateTrace.Substring(6, 2))
                    Dim Diff As Integer = DateDiff(DateInterval.Day, dateCar, DateTime.Now)
                    ' DateDiff in days counts calendar-day boundaries, so Diff is 0 for a file
                    ' dated today, and for that date both day-of-week tests hold; an older file
                    ' gives Diff of 1 or more and falls through.
                    If dateCar.DayOfWeek <= DateTime.Now.DayOfWeek And ((dateCar.DayOfWeek > 0) Or (dateCar.DayOfWeek = DateTime.Now.DayOfWeek)) And Diff < 1 Then
                        nomFichierEPresc = filename
                        Return nomFichierEPresc
                    End If
                    If envoiTracesEPrescription Then
                        If envoyerTracesEPrescription(filename, dateCar) Then
                            ' Renaming only after a successful send keeps an unsent file in the
                            ' scan, so it is tried again on a later run.
                            IO.File.Move(filename, IO.Path.GetDirectoryName(filename) & "/__" & name)
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message & vbCrLf & ex.StackTrace)
                End Try
            Next

            ' New file name: prefix, today's yyyyMMdd, _1_, the instance number and the identifier
            ' with its key, so it matches the prefix scan on later runs.
            nomFichierEPresc = My.Application.Info.DirectoryPath & "/TLSI/" & contenu & DateTime.Now.ToString("yyyyMMdd") & "_1_" & numerodinstancelps & "_" & identifiant_Type & cle_Identifiant_Type & ".csv"
            FileOpen(1, nomFichierEPresc, OpenMode.Append)
            ' The header's 16 columns match the 16 fields written by logEPrescription.
            PrintLine(1, "DH_ACTION;VER_NORME;VER_TRACE;TYPE_EP;ACTION;NUM_PSAM;FINESS;SPE;NUM_EP;DH_DEMANDE;DH_REQUETE;DH_REPONSE;CODE;DESC;LOGICIEL;VERSION")
            FileClose(1)
        End If
        Return nomFichierEPresc
    End Function
    ''' <summary>
    ''' Appends one trace line when activerTracesEPrescription is set, under the lock because
    ''' creation, search and UI code all call it. msg is cut to 100 characters. Any failure,
    ''' including opening the file, is shown in a message box instead of reaching the caller.
    ''' </summary>
    Public Sub logEPrescription(msg As String, type_ep As String, action As String, code As String)
        If activerTracesEPrescription Then
            Try
                SyncLock verrouTracesEPresc
                    Dim nomFichier As String = getNomFichierEPresc()

                    FileOpen(1, nomFichier, OpenMode.Append)
                    Try
                        If msg.Length > 100 Then
                            msg = msg.Substring(0, 100)
                        End If
                        ' Columns follow the header: FINESS is left empty, SPE comes from
                        ' situcps(situec).Fields(13), and every timestamp uses
                        ' yyyyMMddHHmmssffffff, down to microseconds.
                        PrintLine(1, DateTime.Now.ToString("yyyyMMddHHmmssffffff") & ";03.00;03.00;" & type_ep & ";" & action & ";" & identifiant_Type & cle_Identifiant_Type & ";" & ";" & situcps(situec).Fields(13) & ";" & identifiantUniqueEPrescription & ";" & dateDemandeEPresc.ToString("yyyyMMddHHmmssffffff") & ";" & dateRequeteEPresc.ToString("yyyyMMddHHmmssffffff") & ";" & dateReponseEPresc.ToString("yyyyMMddHHmmssffffff") & ";" & code & ";" & msg & ";" & nomApplication & ";" & VersionCNDATeltarexEprescription)
                    Finally
                        FileClose(1)
                    End Try
                End SyncLock
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mails one trace file as an attachment through SMTPUtil and returns the send result, or False
    ''' for an empty path. Test mode picks the test recipient and the test PEM certificate.
    ''' </summary>
    Private Function envoyerTracesEPrescription(fichierTraces As String, dateEPresc As DateTime) As Boolean

        If fichierTraces.Length > 0 Then
            Call initialiserClientSMTPDeFISISV32_Ini()
            Dim paramMail As SMTPUtil.appelSmtpStructure = New SMTPUtil.appelSmtpStructure
            If encoursagrement = 1 Or carte_de_test Then
                paramMail.adresseDestinataire = "traces.test@eprescription.sesam-vitale.fr"
            Else
                paramMail.adresseDestinataire = "traces@eprescription.sesam-vitale.fr"
            End If
            ' The subject names the Monday-to-Sunday week of the trace date: (DayOfWeek + 6) Mod 7
            ' is days since Monday, so a Wednesday (3) steps back 2 and forward 4, and a Sunday
            ' (0) back 6 and forward 0.
            paramMail.sujetMessage = "[e-prescription_PR]  " & nomEditeur & " - Traces  période  du " & dateEPresc.AddDays(-((dateEPresc.DayOfWeek + 6) Mod 7)).ToString("yyyyMMdd") & " au " & dateEPresc.AddDays(6 - ((dateEPresc.DayOfWeek + 6) Mod 7)).ToString("yyyyMMdd") & " - " & identifiant_Type & cle_Identifiant_Type
            paramMail.typeFichier = "TRC"
            ' The file is opened here and closed in Finally even if sending throws, so the caller
            ' can rename it afterwards.
            paramMail.fluxATransmettre = System.IO.File.Open(fichierTraces, System.IO.FileMode.Open)
            paramMail.nomFichierJoint = IO.Path.GetFileName(fichierTraces)
            If encoursagrement = 1 Or carte_de_test Then
                paramMail.nomCertificat = My.Application.Info.DirectoryPath & "/TEST_Chiffrement_PreSerie.pem"
            Else
                paramMail.nomCertificat = My.Application.Info.DirectoryPath & "/Chiffrement_PreSerie.pem"
            End If
            paramMail.certificatSesamVitale = False
            paramMail.certificatPEM_local = True
            Dim cr As Boolean
            Try
                cr = SMTPUtil.envoyerSMTP(paramMail)
            Finally
                paramMail.fluxATransmettre.Close()
            End Try
            Return cr
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Creation worker entry: runs creerEprescription with the request left in
    ''' SE_CREEREPRESCR_Param and sets Succès or EnErreur from its result. The catch blocks trace
    ''' the failure but leave statutEPresc untouched, so the exit handler then turns
    ''' EnCoursDExecution into NonLancé. ePresc_exit is raised whenever the method finishes
    ''' normally.
    ''' </summary>
    Private Sub ePresc_Service(args As String)

        Try
            dateDemandeEPresc = DateTime.Now
            dateRequeteEPresc = dateDemandeEPresc
            dateReponseEPresc = dateDemandeEPresc
            If creerEprescription(SE_CREEREPRESCR_Param) Then
                statutEPresc = statutEPrescType.Succès
                ' PR_OK is traced with the type of the first prescription in the request.
                logEPrescription("", SE_CREEREPRESCR_Param.PRESCRIPTION(0).Type, "transmettre", "PR_OK")

            Else
                statutEPresc = statutEPrescType.EnErreur
            End If
        Catch ex As FaultException
            Dim detail As String = ""
            Dim message = ServiceCommon.GetMessageFault(ex, detail)
            logEPrescription(detail, SE_CREEREPRESCR_Param.PRESCRIPTION(0).Type, "transmettre", "PR_WS_E_SOAP")
            message = "exception dans appeler ePrescription : " & message
            Dim logmessage = "PR_WS_E_SOAP : " & message
            Log(logmessage)
        Catch ex As Exception
            Dim message As String
            If ex.InnerException Is Nothing Then
                message = "exception dans appeler ePrescription : " & ex.Message & " " & ex.StackTrace
            Else
                message = "exception dans appeler ePrescription  : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
            End If
            logEPrescription(message, SE_CREEREPRESCR_Param.PRESCRIPTION(0).Type, "transmettre", "PR_AUT")
            Log(message)

        End Try

        RaiseEvent ePresc_exit()
    End Sub

    ''' <summary>
    ''' Starts an asynchronous creation of presc: marks the status running, records instance and
    ''' version globals, honours the activer_EPrescription switch and removes the stale response
    ''' file, then starts ePresc_Service on a background thread. Completion shows through
    ''' statutEPresc and ePrescThread_exited; the 4-second timer is armed only when the assertion
    ''' check passes.
    ''' </summary>
    Public Sub AppelerCreerEPrescription(dateReference As DateTime, ByRef synchronizingObject As System.Windows.Forms.Form, presc As ePrescriptionService.SE_CREEREPRESCR_SE_CREEREPRESCR)
        statutEPresc = statutEPrescType.EnCoursDExecution
        Dim result As Integer
        Dim Instance_Transcam_Partagee As String
        Dim numeroVersion, dateD, numeroderrInstance As String

        'initialisation
        Instance_Transcam_Partagee = Space(255)
        result = GetPrivateProfileString("general", "instanceTranscam", "", Instance_Transcam_Partagee, 255, tcecini)
        If result = 0 Then
            Instance_Transcam_Partagee = Guid.NewGuid.ToString
            WritePrivateProfileString("general", "instanceTranscam", Instance_Transcam_Partagee, tcecini)
        Else
            Instance_Transcam_Partagee = Left(Instance_Transcam_Partagee, result)
        End If

        'on est sur qu'on va envoyer :
        numeroVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00")
        dateD = dateReference.ToString("yyyyMMdd0000")

        numeroderrInstance = Instance_Transcam_Partagee

        Dim repFichier As String

        If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\TLSI\") Then
            IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\TLSI\")
        End If
        Try
            compteur = VB6.Format(CVcompteur, "####0")
            versiontc = numeroVersion
            numerodinstancelps = numeroderrInstance
        Catch ex As IO.IOException

            Dim message As String
            If ex.InnerException Is Nothing Then
                message = "exception dans appeler EPrescription  : " & ex.Message & " " & ex.StackTrace
            Else
                message = "exception dans la appeler EPrescription  : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
            End If

            Log(message)
            GoTo fin
        End Try

        ' Same switch as for the search: a value other than 1 ends the call before any thread
        ' starts.
        Dim activer_EPrescription As Integer = GetPrivateProfileint("general", "activer_EPrescription", 1, tcecini)

        repFichier = My.Application.Info.DirectoryPath

        If activer_EPrescription <> 1 Then
            GoTo fin
        End If
        If Dir$(repFichier & "\TLSI\EPrescriptionResponse.xml") <> "" Then
            IO.File.Delete(repFichier & "\TLSI\EPrescriptionResponse.xml")
        End If
        SE_CREEREPRESCR_Param = presc
        ePrescThread = New System.Threading.Thread(AddressOf ePresc_Service)

        ePrescThread.IsBackground = True
        'attention les tests sur l'assertion sont dans la ddll
        Dim verrou = isAssertionPsValide(bloc1cps.Fields(1) & bloc1cps.Fields(2))
        ' The handler is added on each call, before Start, so the thread's exit event is never
        ' raised without it.
        AddHandler ePresc_exit, AddressOf ePrescThread_exited
        locSync = synchronizingObject
        ePrescThread.Start()

        If verrou Then
            ePrescTimeOutTimer.Interval = 4000
            ePrescTimeOutTimer.Start()
        End If

fin:

    End Sub
    ''' <summary>
    ''' Formats every error as code, severity and label, one per line, traces them under typeErreur,
    ''' shows them in a message box and returns True; returns False for Nothing or an empty array.
    ''' The array is typed Object so search, consult and create replies share this code through late
    ''' binding.
    ''' </summary>
    Private Function afficherErreurs(ERREUR() As Object, typeErreur As String, typePresc As String) As Boolean
        Dim erreurMsg As String

        If Not ERREUR Is Nothing Then
            If ERREUR.Count > 0 Then
                erreurMsg = ""
                For indiceErreur = 0 To ERREUR.Count - 1

                    erreurMsg = erreurMsg & "Erreur code = " & ERREUR(indiceErreur).Code & ", Severite = " & ERREUR(indiceErreur).Severite & " : " & ERREUR(indiceErreur).Libelle & vbCrLf
                Next
                ' Only creation errors carry the transmettre action; search and consult errors
                ' trace an empty action.
                If typeErreur = "PR_WS_E_ERR" Then
                    logEPrescription(erreurMsg, typePresc, "transmettre", typeErreur)
                Else
                    logEPrescription(erreurMsg, typePresc, "", typeErreur)
                End If
                MsgBox(erreurMsg)
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Synchronous search: builds patient and prescriber criteria, calls the service and returns
    ''' its result array, or Nothing when the service cannot be initialised, no patient number is
    ''' known, or the reply holds ER-AM06-03. Other errors are shown to the user but the array is
    ''' still returned.
    ''' </summary>
    Public Function rechercherEprescription(TypePrescription As String, TypeDateReference As String, dateDebut As DateTime, dateFin As DateTime, useVitale As Boolean, Optional toutesEPrescription As Boolean = False, Optional sousTypePrescription As String = "") As ePrescriptionService.ARRECHEPRESCR()

        dateDemandeEPresc = DateTime.Now
        dateRequeteEPresc = dateDemandeEPresc
        dateReponseEPresc = dateDemandeEPresc

        'initialisation du service
        Dim service As New ePrescriptionService.ServiceAccueilEPrescriptionPortTypeClient

        Dim vitaleEpresc As appelTeleserviceStructure
        ' useVitale takes the patient from the read card; otherwise the structure is filled from
        ' the module's NIR fields, or left empty when searching all prescriptions.
        If useVitale = True Then
            vitaleEpresc = initialiserStructureTeleservice(benec, False)
        Else
            vitaleEpresc = New appelTeleserviceStructure
            If Not toutesEPrescription Then
                vitaleEpresc.nirAssure = NIR_Assure
                vitaleEpresc.nir_beneficiaire = NIR_Beneficiaire
                vitaleEpresc.dateNaissance = date_Naissance
                vitaleEpresc.rang = rang
            End If

        End If
        Call initialiserServiceDeStructure(vitaleEpresc)

        Call initializeService()

        Dim authorID As String = identifiant_Type & cle_Identifiant_Type
        If moderemplacement = 1 Then
            authorID = identremplace & cleidentremplace
        End If
        ' Sets up the endpoint's security with the prescriber's identity, the card serial padded
        ' to 12 characters with leading zeros and the counter; False ends the search with Nothing.
        Dim init_ok As Boolean = common_service_initialization(service.Endpoint, False, authorID, code_specialite,
                                                                type_Id_National & id_National,
                                                                numserie.PadLeft(12, "0"),
                                                                compteur,
                                                                G_resCPS,
                                                                G_resVitale)
        If Not init_ok Then

            Return Nothing
        End If

        Dim ARRECHEPRESCR() As ePrescriptionService.ARRECHEPRESCR
        Dim SE_RECHEPRESCR As New ePrescriptionService.SE_RECHEPRESCR_SE_RECHEPRESCR

        SE_RECHEPRESCR.Horodatage = DateTime.Now
        SE_RECHEPRESCR.HorodatageSpecified = True
        ' Only MODIFICATION and EXECUTION are recognised; any other value, such as the CREATION
        ' passed by rechercherEPrescriptionLoc, filters on prescription dates.
        If TypeDateReference = "MODIFICATION" Then
            SE_RECHEPRESCR.DateModificationDebut = dateDebut.ToString("dd/MM/yyyy")
            SE_RECHEPRESCR.DateModificationDebutSpecified = True
            SE_RECHEPRESCR.DateModificationFin = dateFin.ToString("dd/MM/yyyy")
            SE_RECHEPRESCR.DateModificationFinSpecified = True

        ElseIf TypeDateReference = "EXECUTION" Then
            SE_RECHEPRESCR.DateExecutionDebut = dateDebut.ToString("dd/MM/yyyy")
            SE_RECHEPRESCR.DateExecutionDebutSpecified = True
            SE_RECHEPRESCR.DateExecutionFin = dateFin.ToString("dd/MM/yyyy")
            SE_RECHEPRESCR.DateExecutionFinSpecified = True

        Else
            SE_RECHEPRESCR.DatePrescriptionDebut = dateDebut.ToString("dd/MM/yyyy")
            SE_RECHEPRESCR.DatePrescriptionDebutSpecified = True
            SE_RECHEPRESCR.DatePrescriptionFin = dateFin.ToString("dd/MM/yyyy")
            SE_RECHEPRESCR.DatePrescriptionFinSpecified = True

        End If
        SE_RECHEPRESCR.TypePrescription = TypePrescription
        If sousTypePrescription.Length > 0 Then
            SE_RECHEPRESCR.SousType = sousTypePrescription
        End If

        ' Patient criteria: with both NIRs empty the search returns Nothing without calling the
        ' service. An assured NIR with a birth date is sent as NumNIROD with date and rank;
        ' otherwise NumNIR carries the beneficiary NIR, or the assured NIR when there is no
        ' beneficiary one.
        If Not toutesEPrescription Then
            If NIR_Beneficiaire.Length = 0 And NIR_Assure.Length = 0 Then

                Return Nothing
            End If
            If NIR_Assure.Length > 0 And date_Naissance.Length > 0 Then
                SE_RECHEPRESCR.NumNIROD = NIR_Assure
                SE_RECHEPRESCR.DateNai = getDateText_YYYY_MM_DD_FromXMLDate(date_Naissance)
                SE_RECHEPRESCR.Rang = rang
            Else
                If NIR_Beneficiaire.Length > 0 Then
                    SE_RECHEPRESCR.NumNIR = NIR_Beneficiaire

                Else
                    SE_RECHEPRESCR.NumNIR = NIR_Assure
                End If
            End If
        End If
        SE_RECHEPRESCR.PRESCRIPTEUR = New ePrescriptionService.PRESCRIPTEUR_SE_RECHEPRESCR
        SE_RECHEPRESCR.PRESCRIPTEUR.Identifiant = New ePrescriptionService.IdentiteString_PRESCRIPTEUR_SE_RECHEPRESCR
        ' A health centre identifies itself by FINESS from situcps(situec).Fields(5), others by AM
        ' with identifier and key, the replaced prescriber's in replacement mode; the RPPS sent is
        ' always the card holder's id_National.
        If modecentredesante Then
            SE_RECHEPRESCR.PRESCRIPTEUR.Identifiant.R = "FINESS"
            SE_RECHEPRESCR.PRESCRIPTEUR.Identifiant.Value = situcps(situec).Fields(5)
        Else
            SE_RECHEPRESCR.PRESCRIPTEUR.Identifiant.R = "AM"
            If moderemplacement = 1 Then
                SE_RECHEPRESCR.PRESCRIPTEUR.Identifiant.Value = identremplace & cleidentremplace
            Else
                SE_RECHEPRESCR.PRESCRIPTEUR.Identifiant.Value = identifiant_Type & cle_Identifiant_Type
            End If

        End If
        SE_RECHEPRESCR.PRESCRIPTEUR.IdentifiantRPPS = id_National

        Dim ERREUR(20) As ePrescriptionService.ERREUR_SE_ARRECHEPRESCR
        ReDim ARRECHEPRESCR(20)

        ' A copy of the request is serialized to TLSI before the call.
        serializeToFile(Application.StartupPath & "/TLSI/testRechercherEPrescription.xml", SE_RECHEPRESCR, "http://www.InterRegimes.fr/HR5")
        ' The request and response timestamps bracket only the service call itself.
        dateRequeteEPresc = DateTime.Now
        Dim retour As DateTime = service.rechercherEPrescription(Security, contextLps, ServiceCommon.createMessageID(), SE_RECHEPRESCR, ERREUR, ARRECHEPRESCR)
        dateReponseEPresc = DateTime.Now

        ' ER-AM06-03 makes the search return Nothing without displaying anything, so
        ' ePrescriptionsPatientEnCours stays empty and no form callback follows.
        For indiceErreur = 0 To ERREUR.Count - 1
            If ERREUR(indiceErreur).Code = "ER-AM06-03" Then
                Return Nothing
            End If
        Next

        Dim affichageErreurs As Boolean = afficherErreurs(ERREUR, "PR_WS_R_ERR", "")

        Return ARRECHEPRESCR
    End Function

    ''' <summary>
    ''' Outcome of consulterEprescription: OK, PasDeEPrescription for ER-AMTF-22, EnErreurAssertion
    ''' when the service cannot be initialised, EnErreur when errors were displayed.
    ''' </summary>
    Public Enum statutConsulterEPrescType
        OK
        PasDeEPrescription
        EnErreurAssertion
        EnErreur

    End Enum

    ''' <summary>
    ''' Synchronous lookup of one prescription by number, returning its information, modifications
    ''' and executions through the ByRef arguments. The patient structure is left empty; the request
    ''' carries the prescription number and the prescriber's identity.
    ''' </summary>
    Public Function consulterEprescription(identifiantEPrescription As String, ByRef infoPrescription As ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR, ByRef INFOMODIFICATION As ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF(), ByRef INFOEXECUTION As ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC()) As statutConsulterEPrescType

        dateDemandeEPresc = DateTime.Now
        dateRequeteEPresc = dateDemandeEPresc
        dateReponseEPresc = dateDemandeEPresc
        'initialisation du service
        Dim service As New ePrescriptionService.ServiceAccueilEPrescriptionPortTypeClient

        Call initializeService()

        Dim vitaleEpresc As appelTeleserviceStructure
        vitaleEpresc = New appelTeleserviceStructure

        Call initialiserServiceDeStructure(vitaleEpresc)

        Dim authorID As String = identifiant_Type & cle_Identifiant_Type
        If moderemplacement = 1 Then
            authorID = identremplace & cleidentremplace
        End If
        Dim init_ok As Boolean = common_service_initialization(service.Endpoint, False, authorID, code_specialite,
                                                                type_Id_National & id_National,
                                                                numserie.PadLeft(12, "0"),
                                                                compteur,
                                                                G_resCPS,
                                                                G_resVitale)
        If Not init_ok Then
            Return statutConsulterEPrescType.EnErreurAssertion
        End If

        Dim SE_CONSEPRESCR As New ePrescriptionService.SE_CONSEPRESCR_SE_CONSEPRESCR

        ' 03.00 is also the VER_NORME value written in trace lines.
        SE_CONSEPRESCR.VersionNorme = "03.00"
        SE_CONSEPRESCR.PRESCRIPTION = New ePrescriptionService.PRESCRIPTION_SE_CONSEPRESCR
        SE_CONSEPRESCR.PRESCRIPTION.Numero = identifiantEPrescription
        SE_CONSEPRESCR.ACTEURDESANTE = New ePrescriptionService.ACTEURDESANTE_SE_CONSEPRESCR
        ' Two identifier slots are allocated; only the first is filled.
        ReDim SE_CONSEPRESCR.ACTEURDESANTE.Identifiant(1)
        SE_CONSEPRESCR.ACTEURDESANTE.Identifiant(0) = New ePrescriptionService.IdentiteString_SE_CONSEPRESCR
        If modecentredesante Then
            SE_CONSEPRESCR.ACTEURDESANTE.Identifiant(0).R = "FINESS"
            SE_CONSEPRESCR.ACTEURDESANTE.Identifiant(0).Value = situcps(situec).Fields(5)
        Else
            SE_CONSEPRESCR.ACTEURDESANTE.Identifiant(0).R = "AM"
            If moderemplacement = 1 Then
                SE_CONSEPRESCR.ACTEURDESANTE.Identifiant(0).Value = identremplace & cleidentremplace
            Else
                SE_CONSEPRESCR.ACTEURDESANTE.Identifiant(0).Value = identifiant_Type & cle_Identifiant_Type
            End If

        End If
        SE_CONSEPRESCR.ACTEURDESANTE.IdentifiantRPPS = id_National

        infoPrescription = New ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR

        ReDim INFOMODIFICATION(20)
        ReDim INFOEXECUTION(20)
        Dim ERREUR(20) As ePrescriptionService.ERREUR_SE_ARCONSEPRESCR

        serializeToFile(Application.StartupPath & "/TLSI/testConsulterEPrescription.xml", SE_CONSEPRESCR, "http://www.InterRegimes.fr/HR5")
        dateRequeteEPresc = DateTime.Now
        Dim retour As DateTime = service.consulterEPrescription(Security, contextLps, ServiceCommon.createMessageID(), SE_CONSEPRESCR, infoPrescription, INFOMODIFICATION, INFOEXECUTION, ERREUR)
        dateReponseEPresc = DateTime.Now
        ' ER-AMTF-22 is checked before any display, so an unknown number yields PasDeEPrescription
        ' silently.
        For indiceErreur = 0 To ERREUR.Count - 1
            If ERREUR(indiceErreur).Code = "ER-AMTF-22" Then
                Return statutConsulterEPrescType.PasDeEPrescription
            End If
        Next

        Dim affichageErreurs As Boolean = afficherErreurs(ERREUR, "PR_WS_C_ERR", "")

        If affichageErreurs Then
            Return statutConsulterEPrescType.EnErreur
        Else
            Return statutConsulterEPrescType.OK
        End If
    End Function

    ''' <summary>
    ''' Sends one creation request and returns True when the reply holds no displayed error. It
    ''' refuses to start once the status is EnErreur (the timeout has fired), checks the signing
    ''' certificate, then calls the service or reads a stored reply. On ER-AMTF-21 it stamps the
    ''' prescription with the current time and a new number and calls itself again through the whole
    ''' sequence.
    ''' </summary>
    Private Function creerEprescription(SE_CREEREPRESCR As ePrescriptionService.SE_CREEREPRESCR_SE_CREEREPRESCR) As Boolean
        If statutEPresc = statutEPrescType.EnErreur Then
            Return False
        End If

        'initialisation du service
        Dim service As Object = New ePrescriptionService.ServiceAccueilEPrescriptionPortTypeClient
        Call initializeService()
        Dim vitaleEpresc = initialiserStructureTeleservice(benec, False)
        Call initialiserServiceDeStructure(vitaleEpresc)
        Dim authorID As String = identifiant_Type & cle_Identifiant_Type
        If moderemplacement = 1 Then
            authorID = identremplace & cleidentremplace
        End If
        Dim init_ok As Boolean = common_service_initialization(service.Endpoint, False, authorID, code_specialite,
                                                                    type_Id_National & id_National,
                                                                    numserie.PadLeft(12, "0"),
                                                                    compteur,
                                                                    G_resCPS,
                                                                    G_resVitale)
        ' The certificate checks run only when a signing certificate is found; without one
        ' creation proceeds.
        Dim cert As X509Certificate2 = factory.getSignatureCertificate()
        If cert IsNot Nothing Then
            ' The subject is split on commas and plus signs, so multi-valued parts are read as
            ' separate pairs; the last CN= part wins.
            Dim sujets = cert.Subject.Split({","c, "+"c})
            Dim DCS As String = ""
            Dim CNS As String = ""
            For Each value In sujets
                If value.Trim().StartsWith("CN=") Then
                    CNS = value.Trim().Split("=")(1)
                End If
                If value.Trim().StartsWith("OU=") Then
                    DCS = value.Trim().Split("=")(1)
                End If
            Next
            ' Only the first character of the CN is tested; 0, 8, 2 and 9 are accepted, anything
            ' else stops creation with a message.
            Dim DCSValue As String = CNS.Substring(0, 1)

            Dim estAuthorise As Boolean = False

            If DCSValue = "0" Or DCSValue = "8" Then
                estAuthorise = True
            End If
            If DCSValue = "2" Or DCSValue = "9" Then
                estAuthorise = True
            End If
            If Not estAuthorise Then
                MsgBox("Le Type de Carte de Professionel de Santé ne Permet pas la Création d'une ePrescription, vous devez Désactiver la ePrescription et Utiliser une Ordonnance Standard")
                Return False
            Else
                'On recupere l'extension correspondante
                Dim extension As X509Extension = CpsUtil.GetExtensionByOidValue(cert, "1.2.250.1.71.1.2.7")

                ' The third byte of the extension's raw data must equal 10, or creation stops with
                ' a message.
                Dim valueExtension As Integer = extension.RawData(2)

                If valueExtension <> 10 Then
                    MsgBox("Le Professionnel de Santé Selectionné ne Permet pas la Création d'une ePrescription, vous devez Désactiver la ePrescription et Utiliser une Ordonnance Standard")
                    Return False
                End If
            End If

        End If

        ' The request is serialized before init_ok is checked, so it reaches disk even when
        ' initialisation failed.
        serializeToFile(My.Application.Info.DirectoryPath & "\TLSI\testEPrescription.xml", SE_CREEREPRESCR, "http://www.InterRegimes.fr/HR5")
        If Not init_ok Then
            Return False
        End If


        Dim ARCREEREPRESCR() As ePrescriptionService.ARCREEREPRESCR_SE_ARCREEREPRESCR


        ' When injectionEPrescription.xml exists in TLSI, its content is read as the single reply
        ' and no request is sent.
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\TLSI\injectionEPrescription.xml") Then
            ReDim ARCREEREPRESCR(0)
            Dim injectionArCreerEprescription As New ePrescriptionService.ARCREEREPRESCR_SE_ARCREEREPRESCR
            injectionArCreerEprescription = deserializeFromFile(My.Application.Info.DirectoryPath & "\TLSI\injectionEPrescription.xml", injectionArCreerEprescription.GetType, "urn:ir:ar_creereprescr", "ARCREEREPRESCR_SE_ARCREEREPRESCR")
            ARCREEREPRESCR(0) = injectionArCreerEprescription
        Else
            dateRequeteEPresc = DateTime.Now
            ' dateRequeteEPresc is set only on a real call; with an injected reply it keeps its
            ' start-of-operation value.
            ARCREEREPRESCR = service.creerEPrescription(Security, contextLps, createMessageID(), SE_CREEREPRESCR)
        End If

        dateReponseEPresc = DateTime.Now
        Dim replayOK = False

        For indexAr = 0 To ARCREEREPRESCR.Count - 1
            If Not ARCREEREPRESCR(indexAr).ERREUR Is Nothing Then
                If ARCREEREPRESCR(indexAr).ERREUR.Count > 0 Then

                    For indiceErreur = 0 To ARCREEREPRESCR(indexAr).ERREUR.Count - 1
                        If ARCREEREPRESCR(indexAr).ERREUR(indiceErreur).Code = "ER-AMTF-21" Then

                            ' The number is rebuilt from the current time on ER-AMTF-21;
                            ' creerIdentifiantUniquePrescription also updates
                            ' identifiantUniqueEPrescription, so traces carry the new number. The
                            ' recursion repeats for as long as replies keep returning this code.
                            SE_CREEREPRESCR.PRESCRIPTION(0).Date = DateTime.Now
                            SE_CREEREPRESCR.PRESCRIPTION(0).Numero = creerIdentifiantUniquePrescription(SE_CREEREPRESCR.PRESCRIPTION(0).Date)
                            Return creerEprescription(SE_CREEREPRESCR)
                        End If

                    Next
                End If
            End If
            ' afficherErreurs returns True only when it showed errors; any such reply sets
            ' replayOK and makes the function return False. An empty reply array returns True.
            Dim affichageErreurs As Boolean = afficherErreurs(ARCREEREPRESCR(indexAr).ERREUR, "PR_WS_E_ERR", SE_CREEREPRESCR.PRESCRIPTION(0).Type)
            If affichageErreurs Then


                replayOK = True
            End If
        Next
        Return Not replayOK
    End Function
    ''' <summary>
    ''' Looks up one professional by national identifier in PsBase.mdb, opening the database on
    ''' first use. The parameterised query keeps the identifier out of the SQL text. Only the first
    ''' matching row is mapped; no match or any exception returns Nothing.
    ''' </summary>
    Public Function getInfosAnnuaireNouveau(rpps As String) As annuaireSante
        getInfosAnnuaireNouveau = Nothing
        Try
            Dim query As DAO.Recordset
            If PsBase Is Nothing Then
                Dim filename As String = basePath & "\PsBase.mdb"
                PsBase = DAODBEngine_definst.OpenDatabase(filename, False, False, ";pwd=<MOT_DE_PASSE>")
            End If

            Dim requete As DAO.QueryDef = PsBase.CreateQueryDef("", "PARAMETERS pIdentifiant Text ( 255 ); select * from PS_LibreAcces_Personne_activite where Identification_nationale_PP = pIdentifiant")
            requete.Parameters("pIdentifiant").Value = rpps
            query = requete.OpenRecordset()
            If Not query.EOF Then
                Dim infos As New annuaireSante
                Dim codeProfession As String = ""
                Dim cpfac As String


                cpfac = Videsinull(query.Fields("Code postal"))
                infos.nom = videsinull(query.Fields("nom_exercice"))
                infos.prenom = videsinull(query.Fields("prenom_exercice"))
                codeProfession = videsinull(query.Fields("Code_profession"))
                Dim enseigne As String = videsinull(query.Fields("Enseigne commerciale site"))
                ' The commercial sign is preferred to the company name when present.
                If (enseigne.Length > 0) Then
                    infos.raisonSociale = Enseigne
                Else
                    infos.raisonSociale = videsinull(query.Fields("Raison sociale site"))
                End If
                infos.adresse = videsinull(query.Fields("Adresse"))
                infos.tel = videsinull(query.Fields("Telephone"))
                infos.tel2 = videsinull(query.Fields("Telephone2"))
                infos.telecopie = videsinull(query.Fields("Telecopie"))
                infos.mail = videsinull(query.Fields("Email"))
                getInfosAnnuaireNouveau = infos
            End If
            query.Close()
            query = Nothing
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Test mode answers from the CSV-loaded dictionary, loading it on first need; production
    ''' queries the database. encoursagrement is used as an integer here, so any non-zero value
    ''' selects test mode, while other methods compare it with 1.
    ''' </summary>
    Public Function getInfosAnnuaire(rpps As String) As annuaireSante
        If rpps Is Nothing Then
            Return Nothing
        End If

        If encoursagrement Or carte_de_test Then
            If listeAdressesDict Is Nothing Then
                chargerAnnuaireAncienneVersionEPrescription()
            End If

            If listeAdressesDict Is Nothing Then
                Return Nothing
            End If

            If Not listeAdressesDict.ContainsKey(rpps) Then
                Return Nothing
            End If
            Return listeAdressesDict(rpps)
        Else
            Return getInfosAnnuaireNouveau(rpps)
        End If
    End Function

    ''' <summary>
    ''' Turns a DAO field's null into an empty string; other values come through the late-bound
    ''' Value and are converted to String.
    ''' </summary>
    Private Function videsinull(champbdd As Object) As String
        If IsDBNull(champbdd.value) Then
            Return ""
        End If

        Return champbdd.value

    End Function
    ''' <summary>
    ''' Returns pharmacies keyed by postal code and name. Test mode returns the CSV-loaded
    ''' dictionary, which stays Nothing if loading failed. Production reads every profession-21 row
    ''' from PsBase.mdb into a new dictionary, keeping the first row per key; an exception ends the
    ''' read and returns what was gathered.
    ''' </summary>
    Public Function chargerPharmacies() As Dictionary(Of String, annuaireSante)
        Dim cheminAnnuaire As String = ""
        If encoursagrement Or carte_de_test Then
            If listeAdressesPharmacies Is Nothing Then
                chargerAnnuaireAncienneVersionEPrescription()
            End If
            Return listeAdressesPharmacies
        End If
        chargerPharmacies = New Dictionary(Of String, annuaireSante)
        cheminAnnuaire = basePath & "\PsBase.mdb"

        Try
            Dim query As DAO.Recordset
            If PsBase Is Nothing Then
                PsBase = DAODBEngine_definst.OpenDatabase(cheminAnnuaire, False, False, ";pwd=<MOT_DE_PASSE>")
            End If

            query = PsBase.OpenRecordset("select * from PS_LibreAcces_Personne_activite where Code_profession = 21")
            While Not query.EOF
                Dim infos As New annuaireSante
                Dim codeProfession As String = ""
                Dim cpfac As String


                cpfac = Videsinull(query.Fields("Code postal"))
                infos.nom = videsinull(query.Fields("nom_exercice"))
                infos.prenom = videsinull(query.Fields("prenom_exercice"))
                codeProfession = videsinull(query.Fields("Code_profession"))
                Dim enseigne As String = videsinull(query.Fields("Enseigne commerciale site"))
                If (enseigne.Length > 0) Then
                    infos.raisonSociale = Enseigne
                Else
                    infos.raisonSociale = videsinull(query.Fields("Raison sociale site"))
                End If
                infos.adresse = videsinull(query.Fields("Adresse"))
                infos.tel = videsinull(query.Fields("Telephone"))
                If codeProfession = "21" Then
                    If Not chargerPharmacies.ContainsKey(cpfac & "-" & infos.raisonSociale) Then
                        chargerPharmacies.Add(cpfac & "-" & infos.raisonSociale, infos)
                    End If
                End If

                query.MoveNext()
            End While
            query.Close()
            query = Nothing
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Creates a new Access database at cheminAnnuaire with the single table the lookups read, and
    ''' leaves PsBase pointing to it. Optional text fields allow zero-length values with an empty
    ''' default, so blank CSV columns can be stored; Numéro, the identifier and Code_profession do
    ''' not. CreateDatabase needs the path to be free, which compilerPsBaseDeAnnuaireSante ensures.
    ''' </summary>
    Public Sub creerBaseVidePS(cheminAnnuaire As String)
        Dim table0 As DAO.TableDef
        PsBase = DAODBEngine_definst.CreateDatabase(cheminAnnuaire, ";LANGID=0x0409;CP=1252;COUNTRY=0;pwd=<MOT_DE_PASSE>")

        table0 = PsBase.CreateTableDef("PS_LibreAcces_Personne_activite")

        Dim champ As DAO.Field
        champ = table0.CreateField("Numéro", DAO.DataTypeEnum.dbInteger)
        table0.Fields.Append(champ)

        table0.Fields.Append(table0.CreateField("Identification_nationale_PP", DAO.DataTypeEnum.dbText, 20))

        champ = table0.CreateField("Code_civilite_exercice", DAO.DataTypeEnum.dbText, 4)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Code_civilite", DAO.DataTypeEnum.dbText, 5)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Nom_exercice", DAO.DataTypeEnum.dbText, 100)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Prenom_exercice", DAO.DataTypeEnum.dbText, 100)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        table0.Fields.Append(table0.CreateField("Code_profession", DAO.DataTypeEnum.dbInteger))

        champ = table0.CreateField("Code_categorie_professionnelle", DAO.DataTypeEnum.dbText, 4)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Code_type_savoir_faire", DAO.DataTypeEnum.dbText, 4)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Code_savoir_faire", DAO.DataTypeEnum.dbText, 5)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Code_mode_exercice", DAO.DataTypeEnum.dbText, 2)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Numero_SIRET_site", DAO.DataTypeEnum.dbText, 14)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Numero_FINESS_site", DAO.DataTypeEnum.dbText, 9)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Numero_FINESS_etablissement_juridique", DAO.DataTypeEnum.dbText, 9)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Raison sociale site", DAO.DataTypeEnum.dbText, 255)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Enseigne commerciale site", DAO.DataTypeEnum.dbText, 255)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        ' ===> adresse aggrégation des lignes d'adresse physique,voie , complement géographique et mention particulière de la distribution
        champ = table0.CreateField("Adresse", DAO.DataTypeEnum.dbText, 255)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)


        champ = table0.CreateField("Code Postal", DAO.DataTypeEnum.dbText, 5)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Code Commune", DAO.DataTypeEnum.dbText, 5)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Libelle Commune", DAO.DataTypeEnum.dbText, 100)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Libelle pays", DAO.DataTypeEnum.dbText, 50)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Telephone", DAO.DataTypeEnum.dbText, 20)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Telephone2", DAO.DataTypeEnum.dbText, 20)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Telecopie", DAO.DataTypeEnum.dbText, 20)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Email", DAO.DataTypeEnum.dbText, 100)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Code Departement", DAO.DataTypeEnum.dbText, 5)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        champ = table0.CreateField("Code secteur d'activite", DAO.DataTypeEnum.dbText, 6)
        champ.AllowZeroLength = True ' facultatif ==> chaîne vide
        champ.DefaultValue = ""
        table0.Fields.Append(champ)

        ' The table exists in the file only once appended to TableDefs.
        PsBase.TableDefs.Append(table0)


    End Sub

    ''' <summary>
    ''' Downloads the directory extraction archive to TmpAnnuaire.zip, unpacks it into
    ''' PS_LibreAcces, rebuilds PsBase.mdb from the first file whose name contains
    ''' PS_LibreAcces_Personne_activite, then deletes the archive.
    ''' </summary>
    Public Sub chargerFichierAnnuaire()
        Dim downloadPathFichierAnnuaire = basePath & "\TmpAnnuaire.zip"
        Dim URL_Annuaire_LIBRE_PS = "https://service.annuaire.sante.fr/annuaire-sante-webservices/V300/services/extraction/PS_LibreAcces"
        ' general/urlAnnuaireSante, when set in the ini, names the extraction to read instead.
        Dim urlReglage As String = Space(255), lu As Integer = GetPrivateProfileString("general", "urlAnnuaireSante", "", urlReglage, 255, tcecini)
        ' Left keeps only the characters GetPrivateProfileString copied; an absent or empty key
        ' keeps the built-in address.
        If lu > 0 Then URL_Annuaire_LIBRE_PS = Left(urlReglage, lu)

        Dim verifWebClient As New WebClient
        verifWebClient.DownloadFile(URL_Annuaire_LIBRE_PS, downloadPathFichierAnnuaire)

        ' ZipFile.ExtractToDirectory throws when a file it writes already exists, so the previous
        ' extraction is removed first.
        If IO.Directory.Exists(basePath & "\PS_LibreAcces") Then
            IO.Directory.Delete(basePath & "\PS_LibreAcces", True)
        End If

        ZipFile.ExtractToDirectory(downloadPathFichierAnnuaire, basePath & "\PS_LibreAcces")
        For Each filename As String In IO.Directory.EnumerateFiles(basePath & "\PS_LibreAcces")
            If filename.Contains("PS_LibreAcces_Personne_activite") Then
                Dim str = IO.File.Open(filename, IO.FileMode.Open)
                compilerPsBaseDeAnnuaireSante(str)
                str.Close()
                Exit For
            End If
        Next
        IO.File.Delete(downloadPathFichierAnnuaire)
    End Sub
    ''' <summary>
    ''' Rebuilds PsBase.mdb from the pipe-separated extraction: the current database is closed and
    ''' renamed to Tmp_PsBase.mdb as a backup, an empty base is created, and each line is read byte
    ''' by byte up to LF, decoded as UTF-8 and mapped by column index. The header line and lines
    ''' with fewer than 5 fields are skipped. A failing line is reported in a message box and the
    ''' load continues; the backup is deleted at the end.
    ''' </summary>
    Public Sub compilerPsBaseDeAnnuaireSante(ByRef str As System.IO.Stream)
        Dim cheminAnnuaire As String = basePath & "\PsBase.mdb"
        Dim cheminTmpAnnuaire As String = basePath & "\Tmp_PsBase.mdb"
        ' The database must be closed before its file can be renamed.
        If Not PsBase Is Nothing Then
            PsBase.Close()
            PsBase = Nothing
        End If
        If IO.File.Exists(cheminAnnuaire) Then
            If IO.File.Exists(cheminTmpAnnuaire) Then
                IO.File.Delete(cheminTmpAnnuaire)
            End If
            IO.File.Move(cheminAnnuaire, cheminTmpAnnuaire)
        End If

        creerBaseVidePS(cheminAnnuaire)
        ' A single line must fit in these 5001 bytes.
        Dim ligneFichier As Byte() = New Byte(5000) {}
        Dim lineDecode As String = ""
        Dim indiceCaractere As Integer
        Dim nombreLigneFichierAnnuaire As Integer = 0

        Dim query = PsBase.OpenRecordset("PS_LibreAcces_Personne_activite")

        Do
            Try
                nombreLigneFichierAnnuaire = nombreLigneFichierAnnuaire + 1
                indiceCaractere = 0
                ' Reads until the byte just stored is a line feed; the first pass always reads
                ' because indiceCaractere is 0.
                While ((indiceCaractere = 0) OrElse (ligneFichier(indiceCaractere - 1) <> &HA))
                    ligneFichier(indiceCaractere) = CByte(str.ReadByte())
                    indiceCaractere = indiceCaractere + 1
                End While
                ' Decoding the whole line at once keeps multi-byte UTF-8 characters intact.
                lineDecode = System.Text.Encoding.UTF8.GetString(ligneFichier, 0, indiceCaractere)
                ' Continue Do still evaluates the Loop While test, so a stream ending after its
                ' header stops here.
                If nombreLigneFichierAnnuaire = 1 Then
                    Continue Do
                End If
                lineDecode = lineDecode.Replace(vbCr, "")
                lineDecode = lineDecode.Replace(vbLf, "")


                Dim caractereSeparation As Char
                caractereSeparation = "|"

                Dim champs() As String = lineDecode.Split(caractereSeparation)
                If champs.Length < 5 Then
                    Continue Do
                End If

                query.AddNew()
                query.Fields("Identification_nationale_PP").Value = champs(2)
                query.Fields("Code_civilite_exercice").Value = champs(3)
                query.Fields("Code_civilite").Value = champs(5)
                query.Fields("nom_exercice").Value = champs(7)
                query.Fields("prenom_exercice").Value = champs(8)
                query.Fields("Code_profession").Value = champs(9)
                query.Fields("Code_categorie_professionnelle").Value = champs(11)
                query.Fields("Code_type_savoir_faire").Value = champs(13)
                query.Fields("Code_savoir_faire").Value = champs(15)
                query.Fields("Code_mode_exercice").Value = champs(17)
                ' When column 19 is empty the SIRET comes from column 20.
                If champs(19).Length = 0 Then
                    query.Fields("Numero_SIRET_site").Value = champs(20)
                Else
                    query.Fields("Numero_SIRET_site").Value = champs(19)

                End If
                query.Fields("Numero_FINESS_site").Value = champs(21)
                query.Fields("Numero_FINESS_etablissement_juridique").Value = champs(22)
                query.Fields("Raison sociale site").Value = champs(24)
                query.Fields("Enseigne commerciale site").Value = champs(25)
                query.Fields("Adresse").Value = champs(28)
                If champs(29).Length > 0 Then
                    query.Fields("Adresse").Value = query.Fields("Adresse").Value & " " & champs(29)
                End If
                ' Address is column 28, then 29 if not empty, then 31, 32 and 34, joined by
                ' spaces: a, (empty), b, c, d gives a b c d.
                query.Fields("Adresse").Value = query.Fields("Adresse").Value & " " & champs(31) & " " & champs(32) & " " & champs(34)
                query.Fields("Code Postal").Value = champs(35)
                query.Fields("Code Commune").Value = champs(36)
                query.Fields("Libelle Commune").Value = champs(37)
                query.Fields("Libelle pays").Value = champs(39)
                query.Fields("Telephone").Value = champs(40)
                query.Fields("Telephone2").Value = champs(41)
                query.Fields("Telecopie").Value = champs(42)
                query.Fields("Email").Value = champs(43)
                query.Fields("Code Departement").Value = champs(44)
                query.Fields("Code secteur d'activite").Value = champs(48)
                query.Update(1, False)

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Loop While (str.Position < str.Length)


        ' The backup is removed only once the whole stream has been read.
        IO.File.Delete(cheminTmpAnnuaire)
    End Sub
    ''' <summary>
    ''' Fills the in-memory directory and pharmacy dictionaries from a CSV stream, replacing any
    ''' previous content. Test mode reads semicolon-separated lines in one column layout, production
    ''' pipe-separated lines in the extraction layout. The header and lines with fewer than 5 fields
    ''' are skipped; entries are keyed by column 1, first occurrence kept. There is no per-line
    ''' catch, so a bad line ends the load with the dictionaries partly filled.
    ''' </summary>
    Public Sub chargerAnnuaireAncienneVersionEPrescriptionDeStream(ByRef str As System.IO.Stream)

        listeAdressesDict = New Dictionary(Of String, annuaireSante)
        listeAdressesPharmacies = New Dictionary(Of String, annuaireSante)


        Dim ligneFichier As Byte() = New Byte(5000) {}
        Dim lineDecode As String = ""
        Dim indiceCaractere As Integer
        Dim nombreLigneFichierAnnuaire As Integer = 0
        Do
            nombreLigneFichierAnnuaire = nombreLigneFichierAnnuaire + 1
            indiceCaractere = 0
            While ((indiceCaractere = 0) OrElse (ligneFichier(indiceCaractere - 1) <> &HA))
                ligneFichier(indiceCaractere) = CByte(str.ReadByte())
                indiceCaractere = indiceCaractere + 1
            End While
            lineDecode = System.Text.Encoding.UTF8.GetString(ligneFichier, 0, indiceCaractere)
            If nombreLigneFichierAnnuaire = 1 Then
                Continue Do
            End If
            lineDecode = lineDecode.Replace(vbCr, "")
            lineDecode = lineDecode.Replace(vbLf, "")

            Dim caractereSeparation As Char
            If encoursagrement Or carte_de_test Then
                caractereSeparation = ";"
            Else
                caractereSeparation = "|"
            End If
            Dim champs() As String = lineDecode.Split(caractereSeparation)
            If champs.Length < 5 Then
                Continue Do
            End If
            Dim infos As New annuaireSante
            Dim codeProfession As String = ""

            If encoursagrement Or carte_de_test Then
                infos.nom = champs(5)
                infos.prenom = champs(6)
                codeProfession = champs(7)
                infos.raisonSociale = champs(19)
                infos.adresse = champs(24)
                If champs(25).Length > 0 Then
                    infos.adresse = infos.adresse & " " & champs(25)
                End If
                infos.adresse = infos.adresse & " " & champs(27) & " " & champs(28) & " " & champs(30)
                infos.tel = ""
            Else
                infos.nom = champs(7)
                infos.prenom = champs(8)
                codeProfession = champs(9)
                If champs(25).Length > 0 Then
                    infos.raisonSociale = champs(25)
                Else
                    infos.raisonSociale = champs(24)
                End If

                infos.adresse = champs(28)
                If champs(29).Length > 0 Then
                    infos.adresse = infos.adresse & " " & champs(29)
                End If
                infos.adresse = infos.adresse & " " & champs(31) & " " & champs(32) & " " & champs(34)
                infos.tel = champs(40)
            End If

            ' Profession 21 rows also go to the pharmacy list, keyed by column 35 and the name in
            ' both layouts.
            If codeProfession = "21" Then
                If Not listeAdressesPharmacies.ContainsKey(champs(35) & "-" & infos.raisonSociale) Then
                    listeAdressesPharmacies.Add(champs(35) & "-" & infos.raisonSociale, infos)
                End If
            End If

            If Not listeAdressesDict.ContainsKey(champs(1)) Then
                listeAdressesDict.Add(champs(1), infos)
            End If
        Loop While (str.Position < str.Length)
    End Sub

    ''' <summary>
    ''' Loads the test directory CSV from a fixed path, read-only, closing it in Finally. Any
    ''' failure, a missing file included, is swallowed, leaving the dictionaries Nothing or partly
    ''' filled.
    ''' </summary>
    Public Sub chargerAnnuaireAncienneVersionEPrescription()
        Try


            Dim filename As String = ""

            If encoursagrement Or carte_de_test Then
                filename = "O:\SV\Agrement 1.4\ePrescription\Dossier Agrement ePrescription Teltarex\Package_Prescripteur_e-prescription_01.00.00\SEL-GCONFORM_e-prescription_AnnuaireSanteTest-v1.00.csv"
            Else
                filename = "O:\SV\Agrement 1.4\ePrescription\Dossier Agrement ePrescription Teltarex\Package_Prescripteur_e-prescription_01.00.00\SEL-GCONFORM_e-prescription_AnnuaireSanteTest-v1.00.csv"
            End If
            Dim str = IO.File.Open(filename, IO.FileMode.Open, IO.FileAccess.Read)
            Try
                chargerAnnuaireAncienneVersionEPrescriptionDeStream(str)
            Finally
                str.Close()
            End Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same lookup as getInfosAnnuaireNouveau but mapped through getInfosPSRecordset, which also
    ''' fills the identifier, and without a catch, so database errors reach the caller. No match
    ''' returns Nothing.
    ''' </summary>
    Public Function getInfosPSIdent(identifiant As String) As annuaireSante

        Dim query As DAO.Recordset
        If PsBase Is Nothing Then
            Dim filename As String = basePath & "\PsBase.mdb"


            PsBase = DAODBEngine_definst.OpenDatabase(filename, False, False, ";pwd=<MOT_DE_PASSE>")
        End If

        Dim requete As DAO.QueryDef = PsBase.CreateQueryDef("", "PARAMETERS pIdentifiant Text ( 255 ); select * from PS_LibreAcces_Personne_activite where Identification_nationale_PP = pIdentifiant")
        requete.Parameters("pIdentifiant").Value = identifiant
        query = requete.OpenRecordset()
        If query.EOF Then
            query.Close()
            Return Nothing
        End If
        getInfosPSIdent = getInfosPSRecordset(query)
        query.Close()
        query = Nothing

    End Function

    ''' <summary>
    ''' Maps the current record to an annuaireSante, preferring the commercial sign over the company
    ''' name; the recordset position is not moved.
    ''' </summary>
    Private Function getInfosPSRecordset(ByRef recPharma As DAO.Recordset) As annuaireSante

        Dim infos As New annuaireSante
        Dim codeProfession As String = ""
        Dim cpfac As String


        cpfac = Videsinull(recPharma.Fields("Code postal"))
        infos.nom = videsinull(recPharma.Fields("nom_exercice"))
        infos.prenom = videsinull(recPharma.Fields("prenom_exercice"))
        codeProfession = videsinull(recPharma.Fields("Code_profession"))
        Dim enseigne As String = videsinull(recPharma.Fields("Enseigne commerciale site"))
        If (enseigne.Length > 0) Then
            infos.raisonSociale = enseigne
        Else
            infos.raisonSociale = videsinull(recPharma.Fields("Raison sociale site"))
        End If
        infos.adresse = videsinull(recPharma.Fields("Adresse"))
        infos.tel = videsinull(recPharma.Fields("Telephone"))
        infos.tel2 = videsinull(recPharma.Fields("Telephone2"))
        infos.telecopie = videsinull(recPharma.Fields("Telecopie"))
        infos.mail = videsinull(recPharma.Fields("Email"))
        infos.IdentificationNationalePP = videsinull(recPharma.Fields("Identification_nationale_PP"))
        Return infos


    End Function
    ''' <summary>
    ''' Prefix search on name and first name, returning every match. Names shorter than 3 characters
    ''' return an empty list without a query. The parameters are joined to the * wildcard inside the
    ''' SQL, so DUP with an empty first name matches every name starting with DUP. An exception ends
    ''' the read and returns the matches gathered so far.
    ''' </summary>
    Public Function getInfosPS(nomPS As String, prenomPS As String) As List(Of annuaireSante)

        getInfosPS = New List(Of annuaireSante)
        If nomPS.Length < 3 Then
            Return getInfosPS
        End If

        Try


            If PsBase Is Nothing Then
                Dim filename As String = basePath & "\PsBase.mdb"


                PsBase = DAODBEngine_definst.OpenDatabase(filename, False, False, ";pwd=<MOT_DE_PASSE>")
            End If

            Dim requete As DAO.QueryDef = PsBase.CreateQueryDef("", "PARAMETERS pNom Text ( 255 ), pPrenom Text ( 255 ); select * from PS_LibreAcces_Personne_activite where nom_exercice LIKE pNom & '*' and prenom_exercice LIKE pPrenom & '*'")
            requete.Parameters("pNom").Value = nomPS
            requete.Parameters("pPrenom").Value = prenomPS
            Dim query As DAO.Recordset = requete.OpenRecordset()
            While Not query.EOF
                Dim infos As annuaireSante = getInfosPSRecordset(query)
                getInfosPS.Add(infos)

                query.MoveNext()
            End While
            query.Close()
            query = Nothing
        Catch ex As Exception

        End Try

    End Function

End Module
