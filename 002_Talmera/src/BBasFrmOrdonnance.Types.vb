Option Compare Text
Option Strict Off
Option Explicit On
Imports DAO
Partial Module BBasFrmOrdonnance
	
	Public Delegate Sub ChargeOrdoCallbackMethode(ByVal ident As Integer, ByVal total As Integer)
	
	''' <summary>
	''' Aucun (-1) marks that no special type is set; Normal is 0.
	''' </summary>
	Public Enum eTypeMedicamentSpecial
		Aucun = -1
		Normal = 0
		horsAMM = 1
		RTU = 2
		MEX = 3
		ANTIBIO = 4
	End Enum
	
	''' <summary>
	''' Aucun (-1) marks that no non-substitution type is set.
	''' </summary>
	Public Enum eTypeNS
		Aucun = -1
		MTE = 0
		EFG = 1
		CIF = 2
	End Enum
	
	Public Structure TypeVoie
		Dim NumVoie As Integer
		Dim CodeVoie As String
		Dim LibelleVoie As String
		Dim FlgValideCritere As Boolean
		Dim LibelleErreurVoieSemp As String
	End Structure
	Public Structure TypeTerrainInterdit
		Dim num As Integer
		Dim niveau As Short
		Dim NumInteraction As Integer
		Dim sexe As Short
		Dim NumRmo As Integer
		Dim libelle As String
	End Structure
	Public Structure TypeEpp
		Dim [Type] As Integer
		Dim BorneInf As Integer
		Dim BorneSup As Integer
		Dim CodeUniteBorne As Integer
		Dim TypeDescripteur As String
		Dim LibelleTypeDescripteur As String 'Borne de type COND_REFERENCE, COND_INTERDITE, etc
		Dim LibelleUniteBorne As String
		Dim LibelleType As String
		Dim LibelleEppSemp As String
		Dim FlgValideCritere As Boolean 'si le critère est vérifié, 0 sinon
		Dim LibelleErreurEppSemp As String 'libellé de l'erreur si le critère est violé, vide sinon
	End Structure
	Public Structure TypePrise
		Dim QuantitePrise As Single
		Dim LibelleQuantitePriseSaisie As String
		Dim NumUniteQuantite As Integer
		Dim FrequencePrise As Short
		Dim NumUniteFrequence As Integer
		
		Dim UniteQuantite As TypeUnite
		Dim LibelleQuantite As String '--> Qp * Up
		Dim UniteFrequence As TypeUnite
		Dim LibelleFrequence As String '--> Fp * Uf
		Dim FrequencePriseEnJours As Single
		
		Dim QuantiteTotalePrise As Single
		Dim QuantiteTotalePriseParHeure As Single
		
		Dim LibellePrise As String 'affichage des prises
		Dim FlgPriseCompatibleHas As Boolean
	End Structure
	Public Structure TypePoso
		Dim NbPrise As Short
		Dim Prise() As TypePrise
		Dim Duree As TypeDuree
		Dim ComPatient As String
		Dim DateDebutModifie As String
		Dim DateFinModifie As String
		Dim FlgValide As Boolean
		Dim QuantiteTotalePrises As Single
		Dim QuantiteTotalePrisesParHeure As Single
		Dim QuantiteTotalPoso As Single
		Dim QuantiteTotaleAbsolu As Single
		Dim LibellePoso As String 'affichage de la poso classique
		Dim FlgPosoCompatibleHas As Boolean
		'variables utilisées lors de l'impression
		Dim DateDebut As Date
		Dim DateFin As Date
	End Structure
	Public Structure TypePosoSemp
		Dim QuantitePosoSemp As Single
		Dim NumUniteQuantite As Integer
		Dim FrequencePosoSemp As Single
		Dim NumUniteFrequence As Integer
		Dim LibelleFrequenceSemp As String
		Dim DureePosoSemp As Single
		Dim NumUniteDuree As Integer
		Dim IdPosoSemp As Short
		Dim FlgValide As Boolean
		
		Dim UniteQuantite As TypeUnite
		Dim UniteQuantitePatient As TypeUnite
		Dim LibelleQuantitePatient As String
		Dim LibelleQuantitePatientPluriel As String
		
        Dim DebutLibelleUniteQuantite As String
        Dim FinLibelleUniteQuantite As String
		Dim UniteFrequence As TypeUnite
		Dim FrequenceSempEnJours As Single
		Dim UniteDuree As TypeUnite
		Dim DureeSempEnJours As Single
		Dim FlgControlable As Boolean
		Dim LibelleNonControlable As String
		
		Dim QuantitePatient As Single
		Dim QuantitePatientAbsolu As Single
		Dim QuantitePatientEnJours As Single
		Dim QuantitePatientParHeure As Single
		Dim LibellePosoSemp As String
		Dim LibellePosoSempPourMed As String 'représente le libellé de chaque posologie pour un médicamentsans le type et l'indication
	End Structure
	
	Public Structure TypePosologieSemp
		Dim FlgValide As Boolean
		Dim NumPosologieSemp As Integer
		Dim NbEpp As Integer
		Dim Epp() As TypeEpp
		Dim NbVoieSEmp As Integer
		Dim VoieSemp() As TypeVoie
		<VBFixedArray(11)> Dim PosoSemp() As TypePosoSemp
		Dim FlgPosoFixe As Boolean 'indique qu'il y a une posologie semp fixe non-paramétrée pour ce médicament et ce patient (si le poids et la taille ne sont pas fixes et que le patient n'est pas renseigné)
		Dim TypePosoSemp_Renamed As String
		Dim FlgControlable As Boolean 'booléen indiquant que ces posologies semps peuvent être controlées car elles sont paramétrées
		Dim FlgValideCritere As Boolean 'si le critère des epp semp est vérifié, 0 sinon
		Dim LibellePosologieSemp As String 'libellé regroupant l'ensemble des posologies sempfixes possibles pour ce médicament
		
		''' <summary>
		''' Gives PosoSemp its 12 elements, indexes 0 to 11. They stay Nothing until this is called.
		''' </summary>
		Sub Initialize()
			ReDim PosoSemp(11)
		End Sub
	End Structure
	
	Public Structure TypePosologie
		Dim NumPosologie As Integer 'Numéro unique de la posologie
		Dim LibelleNumPosologie As String 'en cas de changement de num avec le reclassement de la base
		Dim NbPoso As Short 'Nb de postologie
		Dim poso() As TypePoso
		Dim NbBoite As Integer 'Nombre de boites (unite de conditionnement)
		Dim ComMed As String 'Commentaire medecin
		Dim ComContexte As String
		Dim Dosage As String 'ancien champ Dose peut être utilisé pour la dextro
		Dim FlgNr As Boolean 'Flag Non Remplacable
		Dim FlgNs As Boolean 'Flag Non Substituable
		Dim typeNS As eTypeNS 'Non Remplacale ou Non Substituable
		
		Dim NbRenouvellement As Short
		Dim NuumVoie As Integer
		Dim LibelleVoie As String
		Dim ComPatient As String 'Commentaire/instructions pour le patient (remis à l'initialisation de la posologie)
		Dim FlgValide As Boolean
		Dim FlgPosologieCompatibleHas As Boolean
		Dim LibellePosologie As String
		Dim QuantiteTotalPosologie As Single
		Dim DureeEnJours As Single
		Dim UniteQuantitePrescription As TypeUnite
		
		Dim DateDebut As Date
		Dim DateFin As Date
		Dim FlgsStupefiant As Boolean 'Indique dis le SMR est stupéfiant
		Dim FlgTSO As Boolean ' indique s le SMR est TSO
	End Structure
	Public Structure TypeProduit
		Dim CodeProduit As String 'CodeProduitSUbstance
		Dim LibelleProduit As String
		Dim NbSection As Short
		Dim Section() As TypeSection
	End Structure
	
	Public Structure TypeSection
		Dim CodeNature As Byte
		Dim CodeSection As Integer 'dans la table COMPOSITION
		Dim CodeLibelleSection As Integer
		Dim LibelleSection As String 'dans la table TEXTE
		Dim FlgUniteprise As Boolean 'Présence de l'unité de la prise
		Dim FlgQuantite As Boolean 'Presence de la quantite
		Dim Quantite As Single 'ca correspond aussi à la quantite specifique
        Dim NumUniteQuantite As Integer 'ca correspond aussi NumUniteQuantiteSpecifique
        Dim QuantiteSpecifique As Single
        Dim NumUniteQuantiteSpecifique As Integer
		Dim ValeurCalorique As Single
		Dim numUniteValeurCalorique As Integer
		Dim NbSubstance As Short
		Dim substance() As TypeSubstance
		Dim UniteQuantite As TypeUnite 'ca correspond aussi à l'uniteQuantiteSpecifique
		Dim UniteQuantiteSpecifique As TypeUnite
		Dim UniteValeurCalorique As TypeUnite
	End Structure
	
	Public Structure TypeSubstance
		Dim CodeSubstance As String
		Dim QuantiteSubstance As Single
		Dim NumUniteQuantiteSubstance As Integer
		Dim LibelleSubstance As String
		Dim UniteQuantiteSubstance As TypeUnite
	End Structure
	
	Public Structure TypeSmr
		Dim FlgValide As Boolean
		Dim NumSmr As Integer
		Dim Indication As String
		Dim niveau As String
		Dim LibelleNiveau As String
		Dim IndicationHas As String
		Dim DateSmr As Date
		Dim Url As String
		Dim Etat As Short
		Dim Note As String
	End Structure

    Public Structure TypeUcd
        Dim FlgValide As Boolean
        Dim CodeUcd As String
        Dim LibelleUcd As String
        Dim Ucd7 As String
        Dim Ucd13 As String
        Dim LibelleTypeUcd As String
        Dim UniteDispensation As TypeUnite
        Dim QuantiteDispensation As Integer
        Dim UnitequantiteDispensation As TypeUnite
        Dim PrixT2A As Single
        Dim PrixRetrocession As Single
        Dim TauxPriseEnCharge As Single
        Dim CodeNatureT2A As String
        Dim CodeNatureRetrocession As String
        Dim LibellePrixT2A As String
        Dim LibellePrixRetrocession As String
        Dim commentaire As String
        Dim PrixMin As Single
        Dim PrixMax As Single
        Dim Indicateur() As String
        Dim TypeIndicateur() As String
        Dim PrixUcd As Single
    End Structure
	
	Public Structure TypeDuree
		Dim NbDuree As Short
		Dim NumUniteDuree As Integer
		Dim UniteDuree As TypeUnite
		Dim LibelleDuree As String 'concaténation de la durée et de l'unité de durée
		Dim DureePosoEnJours As Single 'Duree de la poso modifiee en jours pour tous les calculs
	End Structure
	
	
	Public Structure TypeUnite
		Dim FlgValide As Boolean 'variable indiquant que le record set à lire a retounré au moins une valeur ou non
		Dim NumUnite As Integer
		Dim libelle As String
		Dim libellePluriel As String
		Dim Symbole As String
		Dim NumUniteReference As Integer 'numéro de l'unité de référence
		Dim OrdreGrandeur As Single
		Dim libelleReference As String
		Dim LibelleReferencePluriel As String
		Dim SymboleUniteReference As String
		Dim LibelleContenance As String
		Dim feminin As Boolean
		Dim FlgAvecUnite As Boolean 'utilisé a l'affichage des Smr du médicament pour pouvoir afficher les * pour les medicaments non remboursés
		Dim tag As String
	End Structure
	
	
	Public Structure TypeMedicament
		Dim FlgValide As Boolean
		Dim FlgMedEnVersion8 As Boolean
		Dim FlgcChronique As Boolean
		Dim NumMed As Integer 'numéro de la specialité
		Dim TypeBase As Short 'Type de la base (tJulie ou tSim)
		Dim LibelleMed As String 'libelle de la specialite dans la table specialite_atihep (dénomination pour le dispersé ou solvant)
		Dim LibellePublicMed As String 'libelle de la specialite dans la table specialite_vidal (autre dénomination pour le dispersé ou solvant) definit les conditionnement dans le cas d'un dispersé/solvant
		Dim Posologie As TypePosologie 'contient les posos d'un Med
		Dim NbBoiteCalcule As Integer 'nombre de boites calculées en fonction de la posologie en cours
		Dim PrixPosologie As Single 'prix de la posologie
		Dim PrixRmbtPosologie As Single 'prix de la partie remboursable de la posologie
		Dim IdSubstitution As Short
		
		
		Dim BaseMed As String
		Dim NumUv As Integer 'numero de l'unite de vente
		Dim CodeRegroupement As String 'code de regroupement des unites de ventes
		Dim CodeUniteVente As String 'code rocade de l'unité de vente
		Dim CIP As String 'Code ClP
        Dim LibelleUv As String 'Libellé de l'unite de vente
        Dim LibelleReduitUv As String
		Dim LibellePublicUv As String
		
		Dim UnitePrise As TypeUnite
		Dim NbUnitePrise As Integer
		Dim NumGamme As Integer
		Dim CodeVignette As String
		Dim CIPACL13 As String
		Dim CodeAmm As String 'Code AMM
		Dim CodeFormeStructure As String
		Dim LibelleFormeStructure As String
		Dim CodeSempUv As String
		Dim LibelleClasseSempUv As String
		Dim LibelleAgrement As String
		Dim prix As Single 'Prix de l'unite de vente
		Dim PrixRmbt As Single
		Dim PrixBase As Single
		Dim LibellePrixLppr As String
		Dim RegimePrix As Integer
		Dim LibelleRegimePrix As String
		Dim LibelleModeRmbt As String
		Dim ModeCalcul As Short 'Mode de calcul du pourcentage de remboursement
		Dim LibelleModeCalcul As String
		Dim TauxA As Single
		Dim TauxB As Single
		Dim Pourcentage As Integer 'pourcentage de remboursement
		Dim PrixUcdUv As Single 'Prix de la plus petite unite dispensable de l'unite de vente
		Dim NbUcdParUv As Integer
		Dim ucd As TypeUcd
        Dim FlgPrescriptionRestreinte As Boolean
        Dim LibellePrescriptionRestreinte As String
		Dim CodeGroupeGenerique As String
		
        Dim LibelleGroupeGenerique As String
		
		Dim CodeSpecialiteGlobalReferent As String 'code specialite referent
		Dim LibelleMedReferent As String 'libelle de la specialtie de rtérence
		Dim NumRelationGenerique As Integer
		Dim LibelleRelationGenerique As String
		Dim CommentaireEquivalenceGenerique As String
		Dim CommentaireParticipationGenerique As String
		Dim DateMajGenerique As String 'variable non utilisée
		Dim LibelleFormeUv As String
		Dim LibelleGamme As String
		Dim LibelleGammeDci As String
		Dim LibelleLabo As String
		Dim LieuDispensation As String
		Dim LibelleDisponiblite As String 'definit si le médicament est en rupture de stock ou retiré du marché
		Dim FlgRetire As Boolean
		Dim LibelleContenu As String 'Donne la composition de l'unite de vente (nombre et libellé du conditionnement) exemple: 4 plq(s) de 7 pilule(s)
		Dim LibelleEvenement As String
		Dim CodeSpecialiteGlobal As String
		
		Dim LibelleSpecialite As String
		
		Dim LibelleReduitSpecialite As String 'libellé de la specialite comme dans Vidal
		Dim LibellePublicSpecialite As String 'libellé de la specialite comme VidalRecorderCode/VidalGeneriqueOriginal ou VidalGeneriqueLink
		Dim FlgSurveillanceRenforcee As Boolean 'le médicament nécessite une surveillance renforcée
		Dim FlgSpecialiteDCI As Boolean
		Dim CodeSpecialiteGlobalSiDci() As String 'contient le Num des specialites correspondant à la Dci
		Dim LibelleDci As String
		Dim NumForme As Integer
		Dim DateMaj As String
		Dim NbVoie As Integer
		Dim Voie() As TypeVoie
		Dim CodeClasseATC As String
		Dim LibelleClasseATC As String
		Dim CodeClasseSemp As String
		Dim LibelleClasseSemp As String
		Dim NbProduit As Short
		Dim produit() As TypeProduit
		Dim NbSubstanceActive As Integer
		Dim SubstanceActive() As TypeClasse
		Dim NbExcipient As Integer
		Dim Excipient() As TypeClasse
		Dim NbClasseInteractions As Integer
		Dim ClasseInteraction() As TypeClasse
		Dim NbClasseAllergieMed As Integer
		Dim ClasseAllergieMed() As TypeClasse
		Dim NbSubstanceAllergieMed As Integer
		Dim SubstanceAllergieMed() As TypeClasse
		Dim NbUniteQuantite As Integer
		Dim UniteQuantite() As TypeUnite
		Dim Nbk As Integer
		''' <summary>
		''' Holds 21 x 21 values (0 to 20 in each dimension) once Initialize has run.
		''' </summary>
		<VBFixedArray(20, 20)> Dim k(,) As Double
		Dim NbPosologieSemp As Integer
		Dim PosologieSemp() As TypePosologieSemp
		Dim FlgPsychotrope As Boolean
		Dim FlgDopant As Boolean
		Dim FlgPasDonneeTherapeutique As Boolean 'indique si le médicament a une donnée thérapeutique ( portant sur au moins un critère d'adaptation de posologie) dans la base VIDAL
		Dim FlgStupefiant As Boolean
		Dim FlgTSO As Boolean
		Dim PrixUcdSpecialite As Single
		
		Dim NbClasseIncompatexInterdit As Integer
		Dim ClasseIncompatexInterdit() As TypeClasse
		Dim NumRmo() As Integer
        Dim Qualificatifs As Short
        Dim LibelleQualificatifs As String
        Dim NumDosage As Integer
        Dim LibelleDosage As String
        Dim NumVigilance As Integer
        Dim LibelleVigilance As String
        Dim NiveauVigilance As Integer
        Dim CommentaireVigilance As String
		Dim Smr() As TypeSmr
		Dim NumPoso As Integer 'Numero de la posologie pour la base VidalRecorderLinkFul
		Dim FlgInteraction As Boolean
		<VBFixedArray(11)> Dim Interaction_Renamed() As Short
		<VBFixedArray(11)> Dim LibelleInteraction() As String
		Dim LibelleTraitement As String 'libellé du traitement du sous dossier à partir du quelques champs de la base kraitegou : pour l'instant ce champ ajoute au traitement précedent la concaténation des champs; ultérieurement, seul ce champ sera utilisé pour alimenter le champ actuel
		Dim NumOrdoTraitement As Integer 'num de l'ordonnance à l'origine de ce médicament
		Dim NumMedicamentTraitement As Integer 'num du médicament qmenant dans l'ordonnance en cours
		Dim FlgordoEnCours As Boolean 'permet de définir une ordonnance que le médecin vient de créer pour le distinguer des ordonnances issues du passé
		Dim FlgOrdoChronique As Boolean
		Dim FlgOrdoAutreMedecin As Boolean
		Dim pt As Short 'indique à quel point un médicament fait double emploi (deux fois le même médicament, même molécule...
		Dim Top As Single '  'donne la valeur du top de départ de chaque ligne
		Dim hauteur As Single 'donne la valeur de la hauteur de ligne
		Dim NbUniteQuantiteAutre As Integer 'contient le tableau des unités autres que l'unité standard
		Dim UniteQuantiteAutre() As TypeUnite
		Dim FlgPosologieSempControlable As Boolean 'variable permettant d'indiquer que le médicament est controlables dans toutes ses postologies  : code couleur toutes posologies vert...
		Dim FlgPosologieSempValidePatient As Boolean ' si toutes les postologies du médicament sont controlables et valides participe à donner une couleur globale à la ligne
		Dim LibellePosologieSemp As String 'variable contenant en cas de médicament non controllable la liste de tous les libellés de controles non controlable ou non controllables
		Dim FlgAlerte As Boolean 'indique que l'alerte transport a été descendue
		Dim UniteForme As TypeUnite
		Dim CodeSpecialiteGlobalPourAbstract As String 'Cette variable est utilisée pour savoir si un médicament fait partie d'un groupe generique ( tous les medicaments d'un groupe ont le même CodeSpecialiteGlobalPourAbstract
		
		Dim TypeMedicamentSpecial As eTypeMedicamentSpecial
		
		Dim codeMedicamentVirtuel As String
		Dim ligneAjoutee As Boolean
		Dim forceNbBoite As Boolean ' La base a force le nombre de boites
		
		' déclaration pour les champs d'intégration 9.0.9
		Dim CodeRef13 As String
		Dim CodeMedicabase As String 'Medi+ 32
		''' <summary>
		''' VBFixedArray only describes a size. The arrays stay Nothing until this method runs, so
		''' call it before using k, Interaction_Renamed, LibelleInteraction or PosologieSemp. k gets
		''' 21 x 21 elements, each interaction array 12, and PosologieSemp 1.
		''' </summary>
		Sub Initialize()
            ReDim k(20, 20)
            ReDim Interaction_Renamed(IdDerniereInteraction)
            ReDim LibelleInteraction(IdDerniereInteraction)
            ReDim PosologieSemp(0)
            ligneAjoutee = False
        End Sub
	End Structure
	
	Public Structure TypeOrdonnance
		'initialise le champ flgValide de la structure ordonnance et de tous ses souschamps
		Dim FlgValide As Boolean
		Dim FlgOrdoAValiderALaSortie As Boolean 'indique que la durée de cette ordonnance méritait l'ouverture du résultat ordo dans un sousdossier ordo
		'déclaration des variables pour le module tracking
		Dim NumMedecin As Integer
		Dim Numconsult As Integer
		Dim NumPatient As Integer
		Dim NumOrdo As Integer
		Dim NomOrdo As String
		Dim DatePrescription As Date
		Dim DateVersion As Date
		
		'déclaration des variables de gestion de l'ordonnance
		Dim FlgStandard As Boolean 'l'ordonnance appartient au dossier
		Dim FlgChronique As Boolean 'l'ordonnance est chronique : elle sera mise en tête de la liste ordo. Une seule ordonnance chronique par dossier.
		Dim FlgAutreMedecin As Boolean 'l'ordonnance provient d'un autre médecin
		Dim FlgAncien As Boolean 'l'ordonnance provient du passé et ne peut être que regardé
		Dim FlgEnCours As Boolean
		Dim FlgOrdoModifiee As Boolean  'on vient de changer l'ordonnance pour la suivante ou de rappeler l'ordonnance chronique : nécessaire de sauvegarder
		Dim NbAld As Short
		Dim NbRenouvellement As Short
		Dim IdSubstitution As Short
		
		Dim NbMedicament As Short 'Nb de médicaments
        Dim Medicament() As TypeMedicament  'contient les médicaments
		Dim LibelleAllergieControle As String 'Contient les allergies detectées par ordonnance (utilisé pour le tracking)
		Dim prix As Single 'prix de l'ordonnance
		Dim PrixRmbt As Single 'prix remboursé de l'ordonnance
		Dim TopAld As Single 'donne la valeur du top du début de la zone ALD
		Dim TopNonAld As Single 'donne la valeur du top du début de la zone NonALD
		Dim TopTitre As Single 'donne la valeur du top du début de la zone Titre ordonnance
		Dim TopBasPage As Single 'donne la valeur du top du début de la zone Titre ordonnance
		Dim HauteurTitre As Single 'donne la valeur de la hauteur de la zone titre ordonnance
		Dim hauteurSeparateurAld As Single
		Dim HauteurNonAld As Single 'donne la valeur de la hauteur de la zone NonAld
		Dim HauteurAld As Single 'donne la valeur de la hauteur de la zone Ald
		Dim hauteurBasPage As Single 'donne la valeur de la hauteur de la zone Ald
		Dim PtAscenseur As Short 'donne la valeur du coefficient de l'ascenseur (uniquement pour
		Dim ascenseur As Single 'UNITE_CLT et ne doit être utilisée que dans le cas de l'affichage des posologies
		Dim FlgModifiee As Boolean
		Dim NumMedicamentSelectionne As Short
		'déclaration de Variables de gestion des interactions d'allergie et de séjour
        <VBFixedArray(11)> Dim Interaction_Renamed() As Short 'donne pour chaque médicament s'il appartient à un groupe ou a un pt de plusieurs items --> 1 indique un groupe (couleur orange) --> 2 indique un pt (couleur rouge)
		
		<VBFixedArray(11)> Dim LibelleInteraction() As String 'donne pour chaque médicament le libellé de l'interaction
		Dim NumInteractionRmo() As Integer
		Dim FlgInteraction As Boolean
        Dim AncienNumOrdoChronique As Integer
        Dim AncienNumOrdoStandard As Integer
        Dim AncienLibelleOrdoStandard As String
		Dim FlgUneSpecialiteDci As Boolean 'donne la valeur true si au moins un médicament de l'ordonnance correspond à une dci
		Dim FlgToutesLesAlertes As Boolean 'indique que l'alerte transport a été lancée sur toutes les posologies des médicaments de cette ordonnnace
		
		''' <summary>
		''' Only LibelleInteraction is allocated here, with 12 elements. Interaction_Renamed is left
		''' Nothing by this call.
		''' </summary>
		Sub Initialize()
            ReDim LibelleInteraction(IdDerniereInteraction)
        End Sub
	End Structure
	
	''' <summary>
	''' Rounds a value to a number of decimals that depends on its size and returns it as text.
	''' Smaller magnitudes keep more decimals.
	''' </summary>
	Public Function ArrondiCstr(ByRef Valeur As Object, Optional ByRef NbDigits As Short = 3) As String
		On Error Resume Next
		Dim NbDecimales As Short
		Dim Nombre As Double = CDbl(Valeur)
		Dim Decale As Double
		Dim Arrondi As Double
		' If Valeur cannot be converted, StopDev is called and Nombre stays 0, so the result is
		' "0".
		If Err.Number <> 0 Then
			StopDev("")
		End If
		On Error GoTo 0
		NbDecimales = 0
		' The number of decimals grows from 0 to 10 until the scaled value exceeds 2 ^ NbDigits (8
		' by default) and the rounded value is not zero. For 123.456 this stops at 0 decimals and
		' gives 123. For 0.01234 it stops at 3 decimals, because 12.34 > 8, and gives 0.012.
		Do
			Decale = Nombre * 10 ^ NbDecimales
			' Int floors, so adding 0.5 rounds halves upward. For example, -2.5 gives -2.
			Arrondi = Int(Decale + 0.5) / 10 ^ NbDecimales
			' A negative value never exceeds the threshold, so it is always rounded to 10
			' decimals.
			If Arrondi <> 0 And Decale > 2 ^ NbDigits Then
				Exit Do
			End If
			NbDecimales = NbDecimales + 1
		Loop While NbDecimales <= 10
		' When even 10 decimals round to zero, the unrounded value is returned instead of "0".
		If Arrondi = 0 Then
			Arrondi = Nombre
		End If
		' CStr follows the current culture, so the decimal separator may be a comma.
		ArrondiCstr = CStr(Arrondi)
	End Function
	
	''' <summary>
	''' Turns a whole monograph string into plain text, one line per top-level block.
	''' </summary>
	Public Function ConvSgmlTxt(ByRef Sgml As String, Optional ByRef NbCarLigne As Short = 0, Optional ByRef NbCarBlanc As Short = 0) As String
		Dim Texte As String = ""
		Dim Reste As String = Sgml
		Do While Reste <> ""
			Dim LongueurAvant As Integer = Len(Reste)
			Dim Bloc As String = ExtraitSgml(Reste)
			' Empty blocks add no line break, so dropped blocks leave no blank lines behind.
			If Bloc <> "" And Texte <> "" Then Texte &= vbCrLf
			' NbCarLigne only switches the formatting on. Its value is not passed on; only
			' NbCarBlanc reaches MiseEnFormeChaine.
			If NbCarLigne > 0 Then Bloc = MiseEnFormeChaine(Bloc, NbCarBlanc)
			Texte &= Bloc
			' This stops the loop as soon as ExtraitSgml consumes nothing, for example on leading
			' plain text or an unclosed tag. Without it the loop would never end. Any unparsed
			' remainder is discarded.
			If Len(Reste) >= LongueurAvant Then Exit Do
		Loop
		ConvSgmlTxt = Texte
	End Function
	
	''' <summary>
	''' Reads one leading block shaped like {NAME attributes}content{/NAME} and returns its text.
	''' Sgml is ByRef: when a matching closing tag is found, it is replaced by whatever follows that
	''' tag. Otherwise it is left unchanged and "" is returned.
	''' </summary>
	Public Function ExtraitSgml(ByRef Sgml As String) As String
		Dim Resultat As String
		Dim Position As Short
		Dim PositionTitre As Short
		Dim Contenu As String
		Dim Balise As String
		Dim Titre As String = ""
		Resultat = ""
		Contenu = Sgml
		If Len(Contenu) > 0 Then
			If Left(Contenu, 1) = "{" Then
				Position = InStr(Contenu, " ")
				' A space is needed between the tag name and "}". A block like {NAME} with no
				' attribute yields "" and consumes nothing.
				If Position > 1 Then
					Balise = Mid(Contenu, 2, Position - 2)
					Position = InStr(Contenu, "}")
					If Position > 0 Then
						PositionTitre = InStr(Sgml, "TITRE=")
						' The offset points just past "=". The Mid call below starts one character
						' further, so the character right after "=" (normally the opening quote)
						' is always dropped. The two lines that follow then strip any quote still
						' left at either end.
						If PositionTitre > 0 Then PositionTitre = PositionTitre + 6
						If PositionTitre = 0 Then
							PositionTitre = InStr(Sgml, "TITRE =")
							If PositionTitre > 0 Then PositionTitre = PositionTitre + 7
						End If
						' The title is only used when it lies inside the opening tag, before its
						' "}". For {BLOC TITRE="Posologie"}, Titre becomes "Posologie: ".
						If PositionTitre > 0 And PositionTitre < Position Then
							Titre = Mid(Sgml, PositionTitre + 1, Position - PositionTitre - 1)
							If Mid(Titre, 1, 1) = """" Then Titre = Mid(Titre, 2)
							If Mid(Titre, Len(Titre), 1) = """" Then Titre = Mid(Titre, 1, Len(Titre) - 1)
							Titre &= ": "
						End If
						Contenu = Mid(Contenu, Position + 1)
						Balise = "{/" & Balise & "}"
						' With Option Compare Text, this search and the title searches are
						' case-insensitive, so {/name} also closes {NAME}.
						Position = InStr(Contenu, Balise)
						If Position > 0 Then
							Sgml = Mid(Contenu, Position + Len(Balise))
							Contenu = Left(Contenu, Position - 1)
							' Nested markup is converted recursively without line formatting.
							' Plain text is kept as it is.
							If Len(Contenu) > 0 Then
								If Left(Contenu, 1) = "{" Then
									Contenu = ConvSgmlTxt(Contenu, 0, 0)
								End If
							End If
							' Blocks whose title contains "dispensateur" are dropped entirely.
							' Blocks titled "prescripteur" keep their content but lose the title
							' prefix.
							If InStr(Titre, "dispensateur") = 0 And Contenu <> "" Then
								If InStr(Titre, "prescripteur") > 0 Then
									Resultat = Contenu
								Else
									Resultat = Titre & Contenu
								End If
							End If
						End If
					End If
				End If
			End If
		End If
		ExtraitSgml = Resultat
	End Function
	
	''' <summary>
	''' Returns an empty drug whose arrays are allocated, so fields can be indexed without a null
	''' check.
	''' </summary>
	Public Function RazMedicament() As TypeMedicament
		Dim medicament As TypeMedicament
		medicament.Initialize()
		' PosologieSemp(0) exists only after Initialize has sized PosologieSemp, so this line has
		' to come after it.
		medicament.PosologieSemp(0).Initialize()
		RazMedicament = medicament
		RazMedicament.Posologie = RazPosologie()
		ReDim RazMedicament.Smr(0)
		' A drug with no D.C.I. shows this label instead of an empty string.
		RazMedicament.LibelleDci = "Pas de D.C."
	End Function
	
	''' <summary>
	''' Loads drug NumMed from the drug database into a new TypeMedicament and applies
	''' patient-specific updates. With NumMed at 0 or less, the blank record from RazMedicament is
	''' returned.
	''' </summary>
	Public Function TransfertMedicamentBaseMemoire(ByVal NumMed As Integer, ByVal patient As TypePatient, Optional ByRef IdType As Short = 0) As TypeMedicament
		Dim medicament As TypeMedicament
		Dim SaveCursor As System.Windows.Forms.Cursor
		
		'sauvegarde le pointeur souris
		SaveCursor = System.Windows.Forms.Cursor.Current
		' A wait cursor is shown during the load. Every exit path goes through Transfert_fin so
		' the saved cursor is put back.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		'ouvre la base vidal s'il ne l'est pas
		If IsNothing_Renamed(db_med) Then
            Call Teleservices.BaseUtil.OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
        End If
        medicament = RazMedicament()
        'transfère les données
        If NumMed > 0 Then
            medicament.NumMed = NumMed
            ' If either update step fails, the record is returned as it stands at that moment and
            ' MajMedicament is not applied.
            If vidal.interface_vidal.MajUvDansMedicament(medicament, IdType) = False Then
                GoTo Transfert_fin
            End If
            If vidal.interface_vidal.MajSpecialiteDansMedicament(medicament, IdType) = False Then
                GoTo Transfert_fin
            End If
            ' StopDev is called for a record not flagged as version 8, but the load continues.
            If medicament.FlgMedEnVersion8 = False Then
                StopDev("")
            End If
            'quelques transformations
            Call MajMedicament(medicament, patient)
        End If

Transfert_fin:
		'remet le pointeur de la souris à sa valeur
		Cursor.Current = SaveCursor
		TransfertMedicamentBaseMemoire = medicament
	End Function
	
    ''' <summary>
    ''' Returns True when the label has a "[" before its last character and a "]" after it. "ABC
    ''' [ES]" gives True. "ABC[" gives False, and so does an empty label.
    ''' </summary>
    Public Function MedicamentEtranger(ByVal libelle As String) As Boolean
        Dim IndexReturn As Boolean
        IndexReturn = False
        If libelle = "" Then Exit Function
        'recherche de la première occurence du crochet ouvrant "["
        Dim X As Short
        X = InStr(1, libelle, "[")
        If X > 0 And X < Len(libelle) Then
            Dim Y As Short
            ' The search starts at the "[" itself, so a "]" placed before it is not counted.
            Y = InStr(X, libelle, "]")
            If Y > 0 Then
                IndexReturn = True
            Else
                IndexReturn = False
            End If
        Else
            IndexReturn = False
        End If
        MedicamentEtranger = IndexReturn
    End Function
	
	''' <summary>
	''' Rebuilds patient from scratch for NumPatient. Everything is reset except
	''' TempsOuvertureDossier. If the record is missing or NumPatient is 0 or less, the patient
	''' stays empty.
	''' </summary>
	Public Sub InitPatientOrdo(ByVal NumPatient As Integer, ByRef patient As TypePatient)
		Dim rsPatient As Recordset = Nothing
		Dim X As Short
		Dim DateNaissance As String
		Dim Valeur As String
		Dim medicament As TypeMedicament
		Dim rs As Recordset = Nothing
		Dim NumVariable As Integer
		Dim PatientVide As TypePatient
		Dim TempsOuverture As Decimal
		
		medicament.Initialize()
		PatientVide.Initialize()
		TempsOuverture = patient.TempsOuvertureDossier
		' TempsOuvertureDossier is saved first because this assignment would otherwise wipe it.
		patient = PatientVide
		patient.TempsOuvertureDossier = TempsOuverture
		rsPatient = SelEnrNum(db_pat, "patient_data", NumPatient)
		' Everything below, including pathologies, interdits and allergies, is loaded only for an
		' existing patient.
		If rsPatient.RecordCount > 0 And NumPatient > 0 Then
			patient.NumPatient = CInt(rsPatient.Fields("num").Value)
			patient.nom = CStr(rsPatient.Fields("nom").Value)
			patient.prenom = CStr(rsPatient.Fields("prenom").Value)
			DateNaissance = CStr(rsPatient.Fields("date_nais").Value)
			' Unknown day or month parts written as "??" are replaced by "01" before parsing. For
			' example, "??/??/1950" becomes "01/01/1950". Every occurrence is replaced.
			Do 
				X = InStr(DateNaissance, "??")
				If X = 0 Then
					Exit Do
				End If
				DateNaissance = Mid(DateNaissance, 1, X - 1) & "01" & Mid(DateNaissance, X + 2)
			Loop 
			'valide la date de naissance patient
			If IsDate(DateNaissance) = True Then
				patient.DateNaissance = CDate(DateNaissance)
			End If
            patient.sexe = CShort(rsPatient.Fields("sexe").Value)
            ' Age is the day count times this factor, stored as text. For example, 3653 days gives
            ' about 10.0014. If the birth date could not be parsed, DateNaissance keeps its
            ' default value and the age is computed from it.
            patient.age = CStr(DateDiff(DateInterval.Day, patient.DateNaissance, Now()) * 0.002737850787132061)
			' CStr may write a comma under the current culture; the age text is normalised to use
			' ".".
			X = InStr(patient.age, ",")
			If X > 0 Then
				patient.age = Mid(patient.age, 1, X - 1) & "." & Mid(patient.age, X + 1)
			End If
			rsPatient.Close()
			rsPatient = Nothing
			Call vidal.interface_vidal.initPatientPhysio(patient)
			
			' Removes duplicate entries from the physiological classes loaded by the previous
			' call.
			Call SupprimeClasseIdentique(patient.NbClassePhysio, patient.ClassePhysio)
			
			
			NumVariable = calcul_num_var_ext(9, NumVarPhysio(6))
			Valeur = CStr(BasSysteme.RemplaceNull(valeur_variable(NumVariable, Nothing), ""))
			' When the variable has no value, taille and DateTaille keep the values of the reset
			' patient.
			If Valeur <> "" Then
				'taille
                Dim dtaille2 As Double = ExtrNum(Valeur, 0)
                ' A height of 400 or more is not kept; taille is set to 0 instead.
                If dtaille2 < 400 Then
                    patient.taille = CShort(dtaille2)
				Else
					patient.taille = 0
				End If
				'dateTaille
                patient.DateTaille = CDate(Extr(Valeur, 0))
			End If
			'calcul de la surface corporelle
            patient.SurfaceCorporelle = CalculSurfaceCorporelle(patient.Poids, patient.taille)
			
			'On récupère les pathologies de la consult
			Call TransfertPathoBaseMemoire(patient)
			'et les interdits
			Call TransfertInterditBaseMemoire(patient)
			'et les allergies
			Call TransfertAllergieBaseMemoire(patient)
		Else
			rsPatient.Close()
			rsPatient = Nothing
		End If
	End Sub

End Module
