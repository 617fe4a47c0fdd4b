''' <summary>
''' The drug-base interface the prescription module calls through vidal.interface_vidal:
''' the members named by the Implements clauses of VidalOrdonnanceIntegre (and of
''' VidalOrdonnanceLibrary, left out of the build) and those called through interface_vidal.
''' </summary>
Interface Vidal_interface
    ''' <summary>
    ''' The function returns a Boolean, and it takes both NbClasseAllergie and the ClasseAllergie
    ''' array ByRef, so one call can change both the count and the array in the caller.
    ''' </summary>
    Function AjouteClasseAllergieDeSubstance(ByVal CodeSubstance As String, ByVal libelle As String, ByVal NiveauClasse As Short, ByRef NbClasseAllergie As Integer, ByRef ClasseAllergie() As bascommun.TypeClasse) As Boolean
    Sub ajoutElementCache(ByVal n As Integer, ByVal reqValue As Boolean)
    Sub ajoutListeProduitsPourLibelle(ByRef eventSender As Object, ByVal s As String)
    Sub ajoutListeSubstancePourLibelle(ByRef eventSender As Object, ByVal s As String)
    Sub ajoutListeVoiePourLibelle(ByRef eventSender As Object, ByVal s As String)
    Sub CalculClasseAllergiePatient(ByRef patient As bascommun.TypePatient)
    ''' <summary>
    ''' The optional ByRef libelle lets a caller leave out the text or pass a variable that the
    ''' implementation may write to. The other CalculInteraction functions below use the same
    ''' pattern.
    ''' </summary>
    Function CalculInteractionAlimentaire(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short
    Sub CalculInteractionEntreTousMedicaments(ByRef OrdonnanceTotal As BBasFrmOrdonnance.TypeOrdonnance)
    Function CalculInteractionPatho(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As bascommun.TypePatient, Optional ByRef libelle As String = "") As Short
    Function CalculInteractionPhysicoChimique(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short
    Function CalculInteractionPhysio(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As bascommun.TypePatient, Optional ByRef libelle As String = "") As Short
    Function CalculInteractionPosologie(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As bascommun.TypePatient, Optional ByRef libelle As String = "") As Short
    ''' <summary>
    ''' iMedicament and FlgComparaisonSuivantSeulement are passed ByRef, so an implementation may
    ''' change them in the caller as well as reading them.
    ''' </summary>
    Function CalculInteractionSubstances(ByRef Ordonnance As BBasFrmOrdonnance.TypeOrdonnance, ByRef iMedicament As Short, ByRef FlgComparaisonSuivantSeulement As Boolean) As Short
    ''' <summary>
    ''' Because this is a Sub, any result reaches the caller only through its ByRef arguments, such
    ''' as prix, PrixRmbt and NbBoiteCalcule.
    ''' </summary>
    Sub CalculPrixProduit(ByRef CodeProduit As String, ByRef NbUcd As Single, ByRef prix As Single, ByRef PrixRmbt As Single, ByRef NbBoiteCalcule As Integer)
    Function CompareClasseAllergie(ByRef NumClasse1 As Integer, ByRef NumClasse2 As Integer) As Boolean
    Function CompareSubstance(ByRef CodeSubstance1 As String, ByRef CodeSubstance2 As String) As Boolean
    Function getBaseInfosMed(ByRef medicament As BBasFrmOrdonnance.TypeMedicament, ByVal n As Integer, ByVal FlgPassageMedEnVersion8 As Boolean) As Boolean
    Function getCim10ParId(ByVal id As Integer) As String
    Function getCodeCIS_CodeSpecialiteGlobale(ByVal codeSpecialiteGlobale As String) As Integer
    Function getCodeClasseMedicament(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String
    Function getCodeClasseSubstance(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String
    Function getCodeClasseUVAllergie(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String
    Function getCodeMedicamentVirtuel(ByRef Medicament As TypeMedicament) As String
    Function getCodeSpecialiteUVAllergie(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String
    Function getIdForAtcClass(ByVal atcName As String) As Integer
    Function getIdParCim10(ByVal cim10 As String) As Integer
    Function getInfosSemp(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As Boolean
    Function getLibelleAllergieSubstance(ByVal CodeSubstance As String) As String
    Function getLibelleClasse(ByVal numClasse As Integer, ByVal flgPasEnr As Boolean) As String
    Function getLibelleClasseMedicament(ByVal CodeClasse As String) As String
    Function getLibelleClasseMedicamentDeNum(ByVal numClasse As String) As String
    Function getLibelleClasseUVAllergie(ByVal NumClasse As Integer) As String
    Function getLibelleMedicamentDeCIP(ByVal cip As String) As String
    Function getLibelleMedicamentDeCodeSpecialite(ByVal codeSpecialite As String) As String
    Function getLibelleSubstance(ByVal CodeSubstance As String, ByVal flgPasEnr As Boolean) As String
    Function getLibelleUnite(ByVal NumUniteQuantite As Integer) As String
    Function getLibelleVoie(ByVal NumClasse As Integer) As String
    Function getListeLibelleClasseSemp() As List(Of String)
    Function getNumProduitParCIP(ByVal cip As String) As Integer
    ''' <summary>
    ''' The tcclasse array and the iClasse index are both ByRef, so a call can resize or fill the
    ''' array and move the index for the caller.
    ''' </summary>
    Sub InitCClasse(ByRef tcclasse() As Object, ByRef iClasse As Short)
    Sub initialiserVidal()
    Sub initPatientPhysio(ByRef patient As TypePatient)
    Function LectureUniteParLibelle(ByRef LibelleUnite As String) As BBasFrmOrdonnance.TypeUnite
    ''' <summary>
    ''' The argument is declared As Object so it can take a raw field value. LectureUcd passes
    ''' t0j.f6 and t0j.f8 with null replaced by 0, so a missing unit code arrives here as 0.
    ''' </summary>
    Function LectureUniteParNum(ByVal NumUnite As Object) As BBasFrmOrdonnance.TypeUnite
    Function LectureUniteParSymbole(ByRef LibelleSymbole As String) As BBasFrmOrdonnance.TypeUnite
    ''' <summary>
    ''' IdType is optional and is 0 when omitted. MajUvDansMedicament uses the same default.
    ''' </summary>
    Function MajSpecialiteDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean
    Function MajUvDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean
    Function molecule_produit(ByRef n As Integer) As String
    Sub RechercheClasseAtcParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0)
    Sub RechercheClassePourAllergie(ByRef SRecherche As String, ByRef liste As Object)
    ''' <summary>
    ''' Every optional argument has a default, so a caller may pass only the search text, the list
    ''' and idproduit. FlgAvecHomeo is True when omitted, while FlgTriPrix is False.
    ''' </summary>
    Sub RechercheDcParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True)
    Function RechercheIntentionTherapeutique(ByVal sRecherche As String, ByRef liste As Object) As Integer
    ''' <summary>
    ''' This takes a typed ComboBox rather than Object, so only a combo box can be passed here.
    ''' </summary>
    Sub RechercheInteractionAlimentaire(ByRef comboInteraction As ComboBox, ByVal s As String)
    Sub RechercheLPPParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True)
    ''' <summary>
    ''' Unlike the libelle searches, this function and RechercheMedicamentParClasseId take a typed
    ''' ListBox, return an Integer and require triParPrixUCD rather than making it optional.
    ''' </summary>
    Function RechercheMedicamentParClasse(ByRef classe As String, ByRef liste As ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer
    Function RechercheMedicamentParClasseId(ByRef classeId As Integer, ByRef liste As ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer
    Sub RechercheMotifParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0)
    ''' <summary>
    ''' A default of Nothing for an Int32 or Integer parameter is 0, so an omitted nbRecord or
    ''' listCountMax behaves like the 0 defaults of the other searches. RechercheUVParLibelle uses
    ''' the same form.
    ''' </summary>
    Sub RecherchePathologieParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Int32 = Nothing, Optional ByRef listCountMax As Integer = Nothing)
    Sub RechercheProduitParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True)
    Sub RechercheSubstanceParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0)
    Sub RechercheSubstancePourAllergie(ByRef SRecherche As String, ByRef liste As Object)
    Sub RechercheUVParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Int32 = Nothing, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = Nothing, Optional ByRef FlgAvecHomeo As Boolean = True)
    ''' <summary>
    ''' VidalOrdonnanceIntegre does nothing here when Medicament.CodeRegroupement is empty.
    ''' Otherwise it reads the first grouped row for that code and takes the content quantity and
    ''' unit. It then adds up to two conversion factors to Medicament through AjouteK. The first
    ''' goes from the content unit to the intake unit, when the intake quantity is above 0 and its
    ''' unit is valid. The second goes to Medicament.UnitePrise, when that unit is valid, differs
    ''' from the content unit and NbUnitePrise is above 0. The content label is not set here.
    ''' </summary>
    Sub zzzCalculUniteContenu(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament)
End Interface
