' Declares the shared card-reading state for the application, together with the option, parameter
' and result types that travel with it; the module itself performs no processing. Block type codes
' and per-block field counts are fixed constants. The positions of fields inside a block are Short
' variables, so they only mean something once they have been assigned at run time. The global
' VITALE value groups the insured, family and work-accident blocks with 20 beneficiary slots and a
' complement record for each slot; those arrays exist only after Initialize has run. The parameter
' and result classes give most fields a default value, so a new instance already holds a usable
' starting state.
Imports System.Xml.Serialization
Public Module structures_publiques_cartevitale
    ''''''''''''''''''''''''''''''
    ' Types de blocs standards
    '
    ''''''''''''''''''''''''''''''
    Public Const BENEFICIAIRE_FIELDS_COUNT = 18
    ''' <summary>
    ''' Like the other constants in this file that have no As clause and an integer literal, these
    ''' field counts are Integer constants.
    ''' </summary>
    Public Const ASSURE_FIELDS_COUNT = 14
    Public Const PERCC_FIELDS_COUNT = 4
    Public Const AT_FIELDS_COUNT = 9
    Public Const PERMUT_FIELDS_COUNT = 2
    Public Const MUTUELLE_FIELDS_COUNT = 6
    Public Const DONNEES_COMP_FIELDS_COUNT = 12

    ''' <summary>
    ''' Block type identifiers: 101 to 109 run in sequence and RUF_TYPE is 111, so code that steps
    ''' through the range by counting would meet 110, which has no name here.
    ''' </summary>
    Public Const ASSURE_TYPE = 101
    Public Const AMO_FAMILLE_TYPE = 102
    Public Const AT_TYPE = 103
    Public Const BENEFICIAIRE_TYPE = 104
    Public Const PER_AMO_TYPE = 105
    Public Const PER_CC_TYPE = 106
    Public Const MUTUELLE_TYPE = 107
    Public Const PERIODE_MUTUELLE_TYPE = 108
    Public Const DONNEES_COMP_TYPE = 109
    Public Const RUF_TYPE = 111

    '''''''''''''''''''''''''''''''''''''
    ' Position des données de la vitale
    '
    '''''''''''''''''''''''''''''''''''''

    Public VITALE_DATE_FIN_VALIDITE As Short

    ''' <summary>
    ''' These positions are variables, not constants. Each one reads 0 until something assigns it,
    ''' so using one as a field index before assignment quietly addresses field 0 instead of
    ''' failing.
    ''' </summary>
    Public VITALE_DONNEES_RUF1 As Short
    Public VITALE_DONNEES_RUF2 As Short
    Public VITALE_DONNEES_RUF As Short

    Public VITALE_ADRESSE2 As Short
    Public VITALE_ADRESSE3 As Short
    Public VITALE_ADRESSE4 As Short
    Public VITALE_ADRESSE5 As Short

    Public VITALE_NIR_CERTIFIE As Short
    Public VITALE_CLE_NIR_CERTIFIE As Short
    Public VITALE_DATE_NIR_CERTIFIE As Short
    Public VITALE_RUF_FAMILLE As Short

    Public VITALE_SERVICE_AMO As Short
    Public VITALE_DEBUT_SERVICE_AMO As Short
    Public VITALE_FIN_SERVICE_AMO As Short
    Public VITALE_RUF_AMO As Short

    Public VITALE_MUT_IDENT As Short
    Public VITALE_MUT_GARANTIES As Short
    Public VITALE_MUT_INDICTRT As Short
    Public VITALE_MUT_TYPSERVSTS As Short
    Public VITALE_MUT_SERVICESSTS As Short
    Public VITALE_MUT_AIGUILLAGESTS As Short
    Public VITALE_MUT_DEBUTDROITS As Short
    Public VITALE_MUT_FINDROITS As Short

    Public VITALE_COMPL_COMPB2 As Short
    Public VITALE_COMPL_COMPEDI As Short
    Public VITALE_COMPL_ADHERENT As Short
    Public VITALE_COMPL_INDICTRT As Short
    Public VITALE_COMPL_DEBUTVALID As Short
    Public VITALE_COMPL_FINVALID As Short
    Public VITALE_COMPL_ROUTAGE As Short
    Public VITALE_COMPL_IDENTHOTE As Short
    Public VITALE_COMPL_DOMAINE As Short
    Public VITALE_COMPL_AIGUILLAGESTS As Short
    Public VITALE_COMPL_TYPSERVSTS As Short
    Public VITALE_COMPL_SERVICESSTS As Short

    Public VITALE_RUF_DONNEESBENEF As Short
    Public VITALE_TYPE_CARTE As Short
    Public VITALE_NUMERO_SERIE As Short
    Public VITALE_NO_BLOC_ASSURE As Short
    Public VITALE_NO_BLOC_BENEFICIAIRE As Short

    Public VITALE_TYPE_LECTURE As Short
    ''' <summary>
    ''' A Boolean flag kept among the position variables. It is not an index, and it is False until
    ''' it is set.
    ''' </summary>
    Public VITALE_MODE_TLA As Boolean

    Public VITALE_TYPE_IDENTIFICATION As Short
    Public VITALE_NUMERO_IMMAT As Short
    Public VITALE_CLE_MATRICULE As Short
    Public VITALE_CODE_REGIME As Short
    Public VITALE_CAISSE_GESTIONNAIRE As Short
    Public VITALE_CENTRE_GESTIONNAIRE As Short
    Public VITALE_CODE_GESTION As Short
    Public VITALE_NOM_PATRO As Short
    Public VITALE_NOM_USUEL As Short
    Public VITALE_PRENOM As Short
    Public VITALE_ADRESSE As Short
    Public VITALE_DATE_NAISSANCE As Short
    Public VITALE_RANG_GEMELLAIRE As Short
    Public VITALE_QUALITE As Short
    Public VITALE_OUVERTURE_DROITS As Short
    Public VITALE_ALD As Short
    Public VITALE_SITUATION As Short


    Public VITALE_COMPL_MUTUELLE As Short
    Public VITALE_COMPL_OUVERTURE_DROITS As Short
    Public VITALE_COMPL_GARANTIES As Short


    Public VITALE_NOMBRE_PERIODES_DROITS_AMO As Short
    Public VITALE_NOMBRE_PERIODES_DROITS_AMC As Short
    Public VITALE_NOMBRE_PERIODES_COUVERTURE As Short

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Informations sur la carte vitale des patients en cours
    '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Structure cartevitale
        Public assure As Structures_publiques_services.SSVBloc                    'idem, moins les infos RUF
        Public amofamille As Structures_publiques_services.SSVBloc

        Public accidenttravail As Structures_publiques_services.SSVBloc
        ''' <summary>
        ''' VBFixedArray(19) describes bounds 0 to 19 (20 elements) for Visual Basic file input and
        ''' output, but it allocates nothing: the field stays Nothing until Initialize runs.
        ''' </summary>
        <VBFixedArray(19)> Public cbenef As complementbeneficiaire140()

        ''' <summary>
        ''' Gets the same 20 slots as cbenef when Initialize runs. Both arrays are Nothing on a
        ''' freshly declared cartevitale.
        ''' </summary>
        <VBFixedArray(19)> Public benef As Structures_publiques_services.SSVBloc()               'avec en plus AMC famille et les 2 sous-blocs d'AMC benef.

        Public orgadest As String                   'id de l'organisme destinataire
        Public centreinfo As String                 'centre info pour appel STS

        ''' <summary>
        ''' Call this before indexing benef or cbenef. ReDim(19) gives indexes 0 to 19, and because
        ''' Preserve is not used, calling it again throws away any blocks already stored. The cbenef
        ''' elements are structures, so their own inner arrays are still Nothing after this call.
        ''' </summary>
        Public Sub Initialize()
            ReDim benef(19)
            ReDim cbenef(19)
        End Sub
    End Structure

    ''' <summary>
    ''' Holds the extension blocks for one beneficiary. Each nb count sits beside its array, but
    ''' nothing here allocates the arrays or keeps a count equal to its array's length, so whoever
    ''' fills one must keep the other in step.
    ''' </summary>
    Public Structure complementbeneficiaire140
        Public presencegroupe105 As Boolean

        Public nbperdamo As Short
        Public perdamo As Structures_publiques_services.SSVBloc()

        Public nbpercc As Short
        Public percc As Structures_publiques_services.SSVBloc()

        Public nbmutuelle As Short
        Public mutuelle As Structures_publiques_services.SSVBloc()
        Public nbpermutuelle As Short
        Public perdmut As Structures_publiques_services.SSVBloc()

        Public nbdonneescomp As Short
        Public donneescomp As Structures_publiques_services.SSVBloc()

        Public nbrufcomp As Short
        ''' <summary>
        ''' Unlike its neighbours this is a single block, not an array, even though it has its own
        ''' count field.
        ''' </summary>
        Public rufcomp As Structures_publiques_services.SSVBloc

    End Structure
    '''''''''''''''''''''''''''''''''''''''''''''
    '
    ' Strutures spécifiques pour la création de 
    ' patient apres la carte vitale avec le composant
    ' carte vitale
    '
    '''''''''''''''''''''''''''''''''''''''''''''
    Public Structure patientcreationxml

        ''' <summary>
        ''' Every field is a String that stays Nothing until it is set, because structure fields
        ''' cannot carry initialisers, unlike the classes below whose strings start as "".
        ''' </summary>
        Public assurenom As String
        Public assureprenom As String
        Public assureadresse As String
        Public assurecp As String
        Public assureville As String
        Public assuresecu As String
        Public assureclesecu As String
        Public assureregime As String
        Public assurecaisse As String
        Public assurecentre As String
        Public assuregestion As String

        Public assuremutuelle As String

        Public assureadherent As String
        Public assurefindroits As String

        Public beneficiairenom As String
        Public beneficiaireprenom As String
        Public beneficiaireadresse As String
        Public beneficiairecp As String
        Public beneficiaireville As String
        Public beneficiairedatenaissance As String

        Public beneficiairequalite As String
        Public beneficiairetypeimmat As String
        Public beneficiaireranggem As String
        Public beneficiairelibellevitale As String

    End Structure

    ''' <summary>
    ''' All four values are held as text, so dateAt is not checked as a date by this type.
    ''' </summary>
    Public Structure organismeAt
        Public numeroOrganisme As String
        Public cleNumeroOrganisme As String
        Public numeroAt As String
        Public dateAt As String
    End Structure

    ''' <summary>
    ''' A class-typed field, so ADR_infos is Nothing until an instance is created with New; reading
    ''' one of its members before then throws NullReferenceException.
    ''' </summary>
    Public ADR_infos As infosGeneralesPatient
    Public useDifferencesAt As Boolean
    ''' <summary>
    ''' The same applies here: ADR_infosComplementaires needs New before any of its members are read
    ''' or written.
    ''' </summary>
    Public ADR_infosComplementaires As infosComplementairesBase
    Public ADR_codePresentationSupportAmo As String = ""
    Public ADR_existenceDeclarationMedecinTraitant As Boolean = False

    Public indpat As Short
    Public benec As Short
    Public windcomp As Integer

    ''' <summary>
    ''' VITALE is a structure value, so assigning it to another variable copies its fields. Its
    ''' benef and cbenef arrays are references, though, so both copies share the same elements.
    ''' </summary>
    Public VITALE As cartevitale
    Public cbvcontratmodifie, cbvforcagecmu, cmuabandon As Boolean

    Public vitale_presente As Boolean
    Public enlecturevit As Boolean

    Public CVcompteur As Integer

    Public gestionbrouillon As Short
    Public CVetatpresence As Integer
    Public CVetattension As Integer

    ''' <summary>
    ''' patient(20) gives 21 slots, indexes 0 to 20. Each slot holds a donnpatass class reference
    ''' that is Nothing until it is created with New.
    ''' </summary>
    Public patient(20) As donnpatass
    Public currentAdrBeneficiaire As Integer = 0

#Region "Types publics"

    ''' <summary>
    ''' Non_defini = 0 is what any unassigned variable of this enum holds, so a new
    ''' parametresVitaleStructure reports its etat_accident as Non_defini.
    ''' </summary>
    Public Enum etatAccident As Integer
        Non_defini = 0
        Non_accident = 1
        En_accident = 2
    End Enum

    ''' <summary>
    ''' Same pattern as etatAccident: an unset etat_ald reads as Non_defini.
    ''' </summary>
    Public Enum etatAld As Integer
        Non_defini = 0
        Non_ald = 1
        En_ald = 2
    End Enum

    Public Enum etatCarteVitale As Integer
        CarteVitale_Ok = 0
        CarteVitale_NonPresente = 1
        CarteVitale_Relue = 2
    End Enum

    Public Enum typeCarteVitaleEnum As Integer
        typeCarteVitale_Normal = 0
        typeCarteVitale_Demo = 1
        typeCarteVitale_Test = 2
    End Enum

    ''' <summary>
    ''' Every member has an explicit value from 0 to 11, so reordering the lines does not change any
    ''' member's number. Aucune = 0 is both the enum default and the value that
    ''' infosComplementaireStr starts with.
    ''' </summary>
    Public Enum typeComplementaireEnum As Integer
        Aucune = 0
        CMU_Non140 = 1
        CMU_Caisse = 2
        CMU_Complementaire = 3
        SortantDeCMU = 4
        CMU_Complementaire_Autre = 5
        CMU_Complementaire_TiersPayantCoordonne = 6
        BeneficiaireACS = 7
        ACS_A = 8
        ACS_B = 9
        ACS_C = 10
        AME = 11
    End Enum

#End Region

#Region "Structures privées"

    ''' <summary>
    ''' Nearly every String starts as "", so callers can concatenate or trim without null checks.
    ''' nomUsuel has no initialiser and starts as Nothing; VB's = operator still treats Nothing and
    ''' "" as equal, but .NET string methods called on it throw.
    ''' </summary>
    Public Class infosGeneralesPatient
        Public nomFamille As String = ""
        Public nomUsuel As String
        Public prenom As String = ""
        Public adresse_ligne1 As String = ""
        Public intituleAdresse As String = ""
        Public rue As String = ""
        Public adresse_ligne4 As String = ""
        Public adresse_ligne5 As String = ""
        Public codePostal As String = ""
        Public ville As String = ""
        Public dateDeNaissance As String = ""
        Public rang As String = ""
        Public qualite As String = ""
        Public regime As String = ""
        Public caisse As String = ""
        Public centre As String = ""
        Public code_gestion As String = ""
        Public type_identification As String = ""
        Public num_ss As String = ""
        Public codeAld As String = ""
        Public codeSituation As String = ""
        Public type_carte_vitale As String = ""
        Public numeroSerieVitale As String = ""
        Public codeSituationParticuliere As String = ""
        Public DroitsAMO As Boolean = False
        Public dateFinDroitsAMO As String = ""
    End Class

    ''' <summary>
    ''' mutuelles and permuts are Nothing until they are assigned, and nbPerMutuelle starts at 0
    ''' with nothing here tying it to their length. The trailing String fields from numAdherent
    ''' onward start as Nothing.
    ''' </summary>
    Public Class infosComplementairesBase
        Public Num_OrganismeComplementaire As String = ""
        Public ServiceSTS As String = ""
        Public Mode_AMC As String = ""
        Public PieceJustificative As String = ""
        Public Garanties As String = ""
        Public Type_AMC As String = ""
        Public IndicateurDeTraitement As String = ""
        Public AiguillageSTS As String = ""
        Public Debut As String = ""
        Public Fin As String = ""

        Public nbPerMutuelle As Integer = 0
        Public mutuelles() As Structures_publiques_services.SSVBloc
        Public permuts() As Structures_publiques_services.SSVBloc

        Public numAdherent As String

        Public noAssureAMC As String
        Public domaineAMC As String
        Public routageAMC As String
        Public hotegestionnaireAMC As String
        Public conventionreferent As String
        Public num_complementaire_EDI As String

    End Class

    ''' <summary>
    ''' No field has an initialiser: the strings start as Nothing, identPatient as 0 and patient_tla
    ''' as False.
    ''' </summary>
    Public Class donnpatass
        Public identPatient As Integer

        Public nom As String

        Public prenom As String

        Public nomass As String

        Public prenomass As String

        Public adresse As String

        Public cp As String

        Public ville As String

        Public datenais As String

        Public numeroimm As String

        Public qualite As String

        Public typident As String

        Public datefindroits As String

        Public datefincentpcent As String

        Public libellecv As String

        Public regime As String

        Public patient_tla As Boolean

        Public medecinReferent As String
    End Class


#End Region

#Region "Structures de paramétrages publics"

    ''' <summary>
    ''' index_beneficiaire is a Short here but an Integer in parametresComplementaireStructure.
    ''' acte_en_serie and forcageFinMut start False even though they are not initialised explicitly.
    ''' </summary>
    Public Class parametresMiseAJourBeneficiaire
        Public index_beneficiaire As Short
        Public tpAmc As Boolean = False
        Public DRE As Boolean = False
        Public acte_en_serie As Boolean
        Public AME As Boolean = False
        Public forcageFinMut As Boolean
    End Class

    Public Class parametresComplementaireStructure
        ''' <summary>
        ''' A Date with no initialiser starts at Date.MinValue (1 January of year 1) until it is
        ''' assigned.
        ''' </summary>
        Public dateDeReference As Date

        Public forcageTopM As Boolean = False

        ''' <summary>
        ''' Starts at 1, not 0, unlike the index fields in the other parameter classes, which start
        ''' at 0.
        ''' </summary>
        Public index_beneficiaire As Integer = 1
        Public noAdherent As String = ""
        Public contrat As String = ""
        Public routage As String = ""
        Public domaine As String = ""
        Public indicateurDeTraitement As String = ""
        Public hote As String = ""
        Public codeSTS As String = ""
        Public noAssureAMC As String = ""
        Public numeroAMC As String = ""
        Public type As String = ""
        Public critSec As String = ""

        Public debutValidite As String = ""
        Public finValidite As String = ""

        Public tagDonneesFiches As Boolean = False

        Public attestationPresentee As Boolean = False
        Public priseEnCharge As Boolean = False
        Public referencePriseEnChargeAmc As String = ""
        Public reponseDevaforableAccordAMO As Boolean = False
        Public mutuelleAnnulee As Boolean = False
        Public modifAutoContrat As Boolean
    End Class

    ''' <summary>
    ''' enErreur starts False, and the three String fields start as Nothing.
    ''' </summary>
    Public Class retour_valider_parametres_complementaires_manuels_str
        Public enErreur As Boolean = False
        Public indicateurDeTraitement As String
        Public routage As String
        Public codeSTS As String
        Public miseAJourContratComplementaire As Boolean = False
        Public forcageDRE As Boolean = False
    End Class

    Public Class infosComplementaireStr
        Public typeComplementaire As typeComplementaireEnum = typeComplementaireEnum.Aucune

        Public possedeDesDroitsComplementairesADateRefAMCb As Boolean = False

        Public parametres As parametresComplementaireStructure
    End Class

    Public Class retourMiseAJourBeneficiaireStr
        Public enfant As Boolean = False
        ''' <summary>
        ''' immatriculationNIR starts True, as does referencehorsdroitsAMO below, while every other
        ''' flag in the class starts False.
        ''' </summary>
        Public immatriculationNIR As Boolean = True
        Public carteEnOppositon As Boolean = False
        Public typeCarteVitale As typeCarteVitaleEnum = typeCarteVitaleEnum.typeCarteVitale_Normal
        Public referencehorsdroitsAMO As Boolean = True
        Public dateDebutDroits As String = ""
        Public dateFinDroits As String = ""
        ''' <summary>
        ''' Starts as Nothing, so a caller must create an infosComplementaireStr before writing into
        ''' it.
        ''' </summary>
        Public infosComplementaire As infosComplementaireStr
        ''' <summary>
        ''' Date.MinValue until it is assigned, like dateDeReference in
        ''' parametresComplementaireStructure.
        ''' </summary>
        Public dateDeReferenceAMO As Date
        Public estContratCMU_140 As Boolean = False
    End Class

    Public Class parametresPositionnementTiersPayant
        Public avecVitale As Boolean
        Public index_beneficiaire As Short

        Public wdref As Date
        ''' <summary>
        ''' Holds a reference to a DAO recordset, not a copy of it. This class neither opens nor
        ''' closes the recordset.
        ''' </summary>
        Public wsnapmut As DAO.Recordset

        Public complementaire_indiquee As Boolean
        Public pas_de_tiers_payant_complementaire As Boolean

        Public ald As Boolean
        Public medecin_referent As Boolean
        Public mutuelleAnnulee As Boolean
        Public accidentDeTravail As Boolean
    End Class

    Public Class parametresDifferencesADRStructure
        Public recupereDonnnesDeCarteVitale As Boolean = False
        Public forcerComparaisonOk As Boolean = False

        Public nomDeFamille As String = ""
        Public nomUsuel As String = ""
        Public prenom As String = ""
        Public qualite As String = ""
        ''' <summary>
        ''' Starts True, whereas the other Booleans in this class start False.
        ''' </summary>
        Public ancienMedecinTraitant As Boolean = True
        Public regime As String = ""
        Public caisse As String = ""
        Public centre As String = ""
        Public codeGestion As String = ""
        Public situationParticuliere As String = ""
        Public identAncienneMut As String = ""
        ''' <summary>
        ''' -1 sits below every array index, so the default can never be mistaken for a real earlier
        ''' AMO index.
        ''' </summary>
        Public ancienIndexAmo As Integer = -1
        Public ancienAld As String = ""
        Public ancienneSituation As String = ""

    End Class
    Public Class parametresADRStructure
        Public nomDeFamille As String = ""
        Public nomUsuel As String = ""
        Public prenom As String = ""
        Public qualite As String = ""
        Public regime As String = ""
        Public caisse As String = ""
        Public centre As String = ""
        Public adresseLigne1 As String = ""
        Public adresseLigne2 As String = ""
        Public contratMutuelle As String = ""
        Public garantiesMutuelle As String = ""
        Public indicateur_de_traitement_mutuelle As String = ""
        Public aiguillageSTS As String = ""
        Public debutMutuelle As String = ""
        Public finMutuelle As String = ""
        Public finDroits As String = ""
        Public libelleVitale As String = ""
    End Class

    ''' <summary>
    ''' No field is initialised explicitly except those set to False, so every flag starts False and
    ''' etat_accident and etat_ald start at Non_defini.
    ''' </summary>
    Public Class parametresVitaleStructure
        Public utiliseAdrPourMutuelle As Boolean
        Public contratACS_TP_SOCIAL_AMO As Boolean
        Public pas_de_tiers_payant_part_complementaire As Boolean
        Public contrat_ald As Boolean
        Public complementaire_indiquee As Boolean
        Public conventionMedecinReferent As Boolean

        Public creationPatient As Boolean
        Public miseAJourPatient As Boolean
        Public etat_accident As etatAccident

        Public etat_ald As etatAld
        Public aldParActe As Boolean = False

        Public tpAmo As Boolean = False
        Public tpAmc As Boolean = False
        Public AME As Boolean = False
        Public DRE As Boolean = False

        Public accident_de_travail As Boolean = False
        Public regimeAt08 As Boolean
    End Class

    Public Class parametresDegradeStructure
        Public conventionMedecinReferent As Boolean
        Public etat_accident As etatAccident = etatAccident.Non_defini
        Public useDifferencesGenerales As Boolean

        Public useDifferencesMutuelle As Boolean
        ''' <summary>
        ''' Explicitly Nothing, which is the same as the default for a recordset reference.
        ''' </summary>
        Public droits_mutuelle As DAO.Recordset = Nothing

        Public tpAmo As Boolean = False
        Public tpAmc As Boolean = False
        Public AME As Boolean = False
        Public DRE As Boolean = False
        Public TLA As Boolean = False
        Public SMG As Boolean = False

        Public dechargement_TLA_fait As Boolean = False
    End Class

#End Region


End Module
