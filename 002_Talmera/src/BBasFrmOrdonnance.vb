Option Compare Text

Imports System.Threading

Partial Module BBasFrmOrdonnance

    'Si true, renvoi la liste complete, dans le cadre de la recherche, si false renvoi les resultats de la recherches
    Public FlgListeComplete As Boolean


    Private Const DateDebutRecupOrdo As String = "01/01/2013"

    Public Const IdTypeStandard As Short = 0 'Id pour le Type de saisie standard
    Public Const IdTypePlus As Short = 2 'Id pour le Type de saisie plus
    Public Const IdTypeChampBase As Short = 4 'Id pour le Type de saisie champ de Base
    Public Const IdTypeDci As Short = 8 'Id pour récupérer uniquement les médicaments sous DCI correspond au chmp code alerte =8

    'Gestion de la posotimisamtion
    Public Const IdNbPoso As Short = 3  'Nb poso affichées dans le tableau des posos
    Public Const IdNbPrise As Short = 4         'Nb prises affichées dans le tableau des posos

    'Destinataire patient sur lequel on veut imprimer
    Public num_destinataire_patient As Short

    'Indique si un tableau des corres K de la posso a deja ete imprimé. (evite que ca soit imprimé plusieirs fois.
    Public FlgImprime As Boolean

    Public swfRetire As String
    Public swChoix As String

    Public swClasseSemp As String
    'swfHopital : globale = true si l'ordonnance en cours est un prescripteur hopital
    Public swfHopital As String

    'Declaration des Id de points pour Recup AId et placer dans listview
    Public Const IdPtTitre As Short = -2    'Titre de la balise
    Public Const IdPtAldDessus As Short = -3
    Public Const IdPtAldDessous As Short = -4
    Public Const IdPtFin As Short = -5
    Public Const IdPtMedicament As Short = -6
    Public Const IdPtMedicamentBis As Short = -7
    Public Const IdPtPoubelle As Short = -8


    'Type de recherche tels qelles figurent dans le combo des choix
    Public IndexRecherche As Short
    Public Const IdRechercheNonDefini As Short = 0
    Public Const IdRechercheLibelle As Short = 1
    Public Const IdRechercheClasse As Short = 2
    Public Const IdRechercheSubstance As Short = 3
    Public Const IdRechercheIntentionTherapeutique As Short = 4

    'Type de substitutions telles qu'elles figurent dans le combo des choix
    Public IndexSubstitution As Short
    Public Const IdSubstitutionNonDefini As Short = 0
    Public Const IdSubstitutionDci As Short = 2

    'Type de tris telles qu'elles figurent dans le combo des choix
    Public IndexTri As Short
    Public Const IdTriNondefini As Short = 0
    Public Const IdTriNom As Short = 1
    Public Const IdTriPrix As Short = 2

    'TypeMedicament = Type de medicament dans la bd pharmahodes
    Public IdTypeMed As Short
    Public Const IdTypeMedNonDefini As Short = 0
    Public Const IdTypeMedUv As Short = 1
    Public Const IdTypeMedSpecialite As Short = 2
    Public Const IdTypeMedDci As Short = 3
    Public Const IdTypeMedLPP As Short = 4          'Correspond au numero 5 dans Pharmahodes ( dans revue = 5)
    Public Const IdTypeMedAnnule As Short = 5

    'Bit de IdTypeMedUV
    Public Const IdBitUvPrototypeGamme As Short = 1 '1 pour une UV = prototype de gamme

    'TypeMedicament
    Public Const IdDci As Short = 8

    'IdSpecialite = Type de Specialiste
    'A prendre en compte si mediccameent dans une specialite standard ou Dci ( essentiellement labo GENERIQUE   p
    'different des specialites standard
    Public Const IdSpecialiteStandard As Short = 0
    Public Const IdSpecialiteDci As Short = 1


    'Type d'interaction medicamenteuse.
    'Attention si rajout, passage par table SQLSERVER
    Public Const IdInteractionEntreMedicament As Short = 0

    Public Const IdInteractionInterdit As Short = 1

    Public Const IdInteractionPatho As Short = 2
    Public Const IdInteractionPhysio As Short = 3
    Public Const IdInteractionTerrain As Short = 4
    Public Const IdInteractionRmo As Short = 5
    Public Const IdInteractionPosologie As Short = 6            'Voie
    Public Const IdRedondanceSubstance As Short = 7

    Public Const IdParticulariteMedicament As Short = 8
    Public Const IdParticulariteAllergie As Short = 9

    Public Const IdInteractionPhysicoChimique As Short = 10
    Public Const IdInteractionAlimentaire As Short = 11

    ''' <summary>
    ''' Upper bound of the contiguous interaction ids 0 to 11. The ids 12 and 13 below lie past it.
    ''' </summary>
    Public Const IdDerniereInteraction As Short = 11

    Public Const IdInteractionEntreMedicamentSurdosage As Short = 12        'Erreur potentielle = 12 = IdErreur posotise
    Public Const IdInteractionPhysioGrossesse As Short = 13

    'Pharmacie habilitee a prescrire des medicaments reserves ( SEE ( ordonnance en cours ) - MG.xls - )
    Public pharmacieHabilitee As String

    'Exclusivité saisie

    Private ChargeOrdoSync As Object
    Public mOrdoTraitment_callback As ChargeOrdoCallbackMethode


    Public mOrdoTraitment_Retour_callback As Teleservices.Structures_publiques_services.BasicCallbackMethode


    'Valeurs possibles pour IdPosoSemp
    Public Const IdPosoMin As Short = 0
    Public Const IdPosoMax As Short = 1
    Public Const IdDoseMax As Short = 2
    Public Const IdPriseMin As Short = 3
    Public Const IdPriseMax As Short = 4
    Public Const IdDureeMin As Short = 5
    Public Const IdDureeMax As Short = 6
    Public Const IdDureeMinAbsolue As Short = 7
    Public Const IdDureeMaxAbsolue As Short = 8
    Public Const IdPAMin As Short = 9
    Public Const IdPAMax As Short = 10
    Public Const IdPAAbsolu As Short = 11

    'Type de reference pour l'epp
    '----------------------------

    'Valeurs possibles pour IdTypeBaseEpp
    Public Const IdTypeBaseT00 As Short = 0         'Correspond selon nomenclature HONO à tous les titres
    Public Const IdTypeBaseT0g As Short = 1         'Correspond selon nomenclature HONO à tous les titres
    Public Const IdTypeBaseT0h As Short = 2         'Correspond selon nomenclature HONO à tous les titres
    Public Const IdTypeBaseT0i As Short = 3         'Correspond selon nomenclature HONO à tous les titres
    Public Const IdTypeBaseT4b As Short = 4         'Correspond selon nomenclature HONO à tous les titres
    Public Const IdTypeBaseT4e As Short = 5         'Correspond selon nomenclature HONO à tous les titres

    'Medicament en gestion des bis
    Public MedicamentBis As TypeMedicament

    'Medicament en cours concerne par l'ajout ou la modif dans la liste( utilise pour agir sur Medicament existant
    Public MedicamentEnCours As TypeMedicament

    'Medicament en cours supplementaire pour faire une prescription en chainage
    Public MedicamentChainage As TypeMedicament


    'Ordonnance
    Public OrdonnanceTraitement As TypeOrdonnance
    Public OrdonnanceEnCours As TypeOrdonnance
    Public memOrdonnance As TypeOrdonnance

    Public FlgRechercheEnCours As Boolean
    Public FlgNewRecherche As Boolean

    ''' <summary>
    ''' VB bounds are inclusive, so this array, like NumVarPhysio, holds 7 entries, indices 0 to 6.
    ''' </summary>
    Public FlgClasseSemp(6) As Boolean        'True si classe sur laquelle recherche a ete faite
    Public SRecherche As String               'Chaine de recherche

    Public FlgRetire As Boolean         'True si on recherche un substitut avec le mot retire ( ou plagiat ) *********
    Public FlgHopital As Boolean                'true si le patient est hospitalise ( pour la Recherche de substitut )

    Public listCountMax As Integer

    Public NumVarPhysio(6) As Integer     'Si negatif = on ne propose pas le module de posologie ( clairance ddente par exemple


    'Pour intercaler le thread de chargement de l'ordo de l'historique, avec le document xml de vidal
    Public thrChargeOrdo As Thread = Nothing

    Public Function AffichageK(ByRef Medicament As TypeMedicament) As String

        ' retourne la liste des different concordance et correspondance entre les unites uniteQuantite, Unite pososologie
        Dim I As Short          'Variable d'index sur libelleUnites
        Dim J As Short          'Variable d'index sur libelleUnites
        Dim s As String
        Dim uniteQuantitePanc() As TypeUnite

        s = "UniteQUantite" & vbCrLf

        For I = 0 To Medicament.NbUniteQuantite - 1
            s = s & "   " & CStr(I) & " "

            ' Units numbered above 30000 are listed with a row of dots in front of their label.
            If Medicament.UniteQuantite(I).NumUnite > 30000 Then s = s & "............."

            s = s & Medicament.UniteQuantite(I).libelle & vbCrLf
        Next I
        s = s & vbCrLf

        'Correspondance entre les differentes unite posologie unite !
        If Medicament.Nbk > 0 Then
            s = s & "Tableau K" & vbCrLf

            ' Index 0 is left unused so that indices match the columns of Medicament.k.
            ReDim uniteQuantitePanc(Medicament.Nbk)

            s = s & Space(25)

            For I = 1 To Medicament.Nbk
                uniteQuantitePanc(I) = vidal.interface_vidal.LectureUniteParNum(Medicament.k(0, I))
                s = s & baschaine.ChaineCadreDroite(uniteQuantitePanc(I).libelle, 20, CStr(" "c), 5, 0)

            Next I
            s = s & vbCrLf

            For J = 1 To Medicament.Nbk
                ' Row labels reuse the column header list, so each row J is labelled with the unit
                ' of column J.
                s = s & baschaine.ChaineCadreDroite(uniteQuantitePanc(J).libelle, 20, CStr(" "c), 5, 0)
                For I = 1 To Medicament.Nbk
                    s = s & baschaine.ChaineCadreDroite(ArrondiCstr(Medicament.k(J, I), 3), 20, CStr(" "c), 5, 0)
                Next I
                s = s & vbCrLf
            Next J
        End If
        AffichageK = s & vbCrLf & vbCrLf

    End Function

    Public Sub AjouteClassePhysio(ByRef r As DAO.Recordset, ByRef patient As bascommun.TypePatient)

        ' The new records go after the classes already held. They are filled from the last slot
        ' backwards, so they end up in reverse order. With 2 existing and 3 read, record 1 goes to
        ' index 4, record 2 to index 3 and record 3 to index 2.
        patient.NbClassePhysio += r.RecordCount

        ' When the total is still 0 the array is left as it was.
        If patient.NbClassePhysio > 0 Then
            ReDim Preserve patient.ClassePhysio(patient.NbClassePhysio - 1)

            ' RecordCount must be the full count and the recordset must sit on its first record.
            ' DAO only counts the records visited so far for some recordset types.
            For I As Short = 0 To r.RecordCount - 1
                With patient.ClassePhysio(patient.NbClassePhysio - 1 - I)
                    .NumClasse = CInt(r.Fields("f0").Value)
                    .LibelleClasse = CStr(r.Fields("f1").Value)

                    r.MoveNext()
                End With
            Next I
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Each unit is first linked to its reference unit, then to its synonyms,
    ''' and only then to the other unit. The direct link is added only for two distinct valid units
    ''' with a non-zero k.
    ''' </summary>
    Public Sub AjouteK(ByRef unite1 As TypeUnite, ByRef k As Double, ByRef unite2 As TypeUnite, ByRef Medicament As TypeMedicament)
        'Determine une table de concordance
        'En fonction de l'unite de la prescription,stocke e l'index correspondant dans la table Medicament.k
        'les nouveaux coefficients en fonction du coefficient initial dont on dispose

        'Le médicament intervient pour 1 unite
        If unite1.FlgValide Then

            'J'ajoute les associations entre unite et unite de reference ( 0.001 ml pour = 1 seringue pour 0.001 ml G )

            zzzAjouteK(unite1.NumUnite, unite1.OrdreGrandeur, unite1.NumUniteReference, Medicament)
            zzzAjouteSynonymeK(unite1, Medicament)


            'J' associe la quantite à l'unite de facturation
            If unite1.NumUnite <> unite2.NumUnite Then

                'Si unite 2 est valide = on a un equivalent avec une unite standard ( ml etc....
                If unite2.FlgValide Then

                    zzzAjouteK(unite2.NumUnite, unite2.OrdreGrandeur, unite2.NumUniteReference, Medicament)
                    zzzAjouteSynonymeK(unite2, Medicament)
                End If

                'je verifie que les deux unites son bien en prise en compte
                If unite1.FlgValide And unite2.FlgValide And k <> 0 Then
                    'a profit pour memoriser autre associations ( ml, G, )

                    'ajout  : on ajoute une assocoation pour memorisation de What dans la table de concordance
                    'exmple dose - ml si concentration 2 ml / 100 ml
                    zzzAjouteK(unite1.NumUnite, k, unite2.NumUnite, Medicament)

                End If
            Else
                ' A unit can only convert to itself with a factor of 1, so any other k for the
                ' same unit is reported.
                If k <> 1 Then BasSysteme.StopDev("AjouteK " & unite1.libelle & "  " & CStr(k) & "  " & unite2.libelle)
            End If

        End If

    End Sub

    'Nom de la Procedure : RazUcd()
    '
    'Description : Initialise les variables Ucd à valeurs par defaut
    '
    Public Function RazUcd() As TypeUcd

        With RazUcd
            ReDim .Indicateur(0)

            ReDim .TypeIndicateur(0)

        End With
    End Function

    ' lecture dans la table de correspondance
    Public Sub zzzAjouteKParLibelle(ByRef LibelleUnite1 As String, ByRef k As Double, ByRef LibelleUnite2 As String, ByRef Medicament As TypeMedicament)

        Dim Unite1 As TypeUnite
        Dim Unite2 As TypeUnite

        ' Both units are looked up by label, and only their numbers are passed on to zzzAjouteK.
        Unite1 = vidal.interface_vidal.LectureUniteParLibelle(LibelleUnite1)
        Unite2 = vidal.interface_vidal.LectureUniteParLibelle(LibelleUnite2)
        zzzAjouteK(Unite1.NumUnite, k, Unite2.NumUnite, Medicament)
    End Sub

    Public Sub zzzAjouteSynonymeK(ByRef unite As TypeUnite, ByRef Medicament As TypeMedicament)
        'patch medicament

        'unite = unite medicament
        'medicament= médicament concerné

        'Mode de traitemnt : j ajoute oune concordance par rapport à la libelle indirect
        'par rapport à la base de donnees


        If TestSynonymeUniteParLibelle(unite.libelle, "comprimé") Then zzzAjouteKParLibelle(unite.libelle, 1, "comprimé", Medicament)
        ' A dose unit is linked with factor 1 to the three dose labels, so prescriptions by
        ' graduation or per kilogram resolve to the same quantity.
        If TestSynonymeUniteParLibelle(unite.libelle, "dose") Then
            zzzAjouteKParLibelle(unite.libelle, 1, "dose", Medicament)
            zzzAjouteKParLibelle(unite.libelle, 1, "dose-graduation", Medicament)
            zzzAjouteKParLibelle(unite.libelle, 1, "dose-kilogramme", Medicament)
        End If

        ' An injection or syringe unit gets factor-1 links to injection, syringe, vial and ampoule
        ' at once. Any of those labels can then be picked for the same quantity.
        If (TestSynonymeUniteParLibelle(unite.libelle, "injection") Or TestSynonymeUniteParLibelle(unite.libelle, "seringue")) Then
            zzzAjouteKParLibelle(unite.libelle, 1, "injection", Medicament)    'si seringue = injection car 1 unite de seringue injection
            zzzAjouteKParLibelle(unite.libelle, 1, "seringue", Medicament)
            zzzAjouteKParLibelle(unite.libelle, 1, "Flacon", Medicament) 'si flacon = seringue  car possibilités de selection de seringue alors que flacons seulement pois
            zzzAjouteKParLibelle(unite.libelle, 1, "ampoule", Medicament)
        End If

        'Patch médicament
        If TestSynonymeUniteParLibelle(unite.libelle, "Flacon") Then zzzAjouteKParLibelle(unite.libelle, 1, "Flacon", Medicament)

        ' Option Compare Text makes this "=" ignore case, so "Récipient Unidose" also matches.
        If unite.libelle = "récipient unidose" Then zzzAjouteKParLibelle(unite.libelle, 1, "dose", Medicament)

        If TestSynonymeUniteParLibelle(unite.libelle, "Unité") Then zzzAjouteKParLibelle(unite.libelle, 1, "Unité", Medicament)

    End Sub

    ' Calcul de l'epp semp
    ' ++++++++++++++++++++
    ' fonction BOOLEAN
    ' le seul parametre d'entree /sortie est idEppSemp
    ' return true : l'idEppsemp est valide
    ' return false : l'idEppSemp n'est pas valide et n'occasione pas de changement de la prescription
    '
    ' case 1
    '       if d'un age < BORNEINF
    '                   faux
    '   if age < bornesup
    '                   vrai
    ' case 6
    '   if ( (Med1.Sexe="M" )  and ( patient.sexe=2 ou 3 ou 5))
    '       Faux
    '   else
    '       if  (Med1.Sexe="F" and (patient.sexe=1 or 4)
    '       Vrai
    '   else
    '       Faux
    Public Sub CalculEppSemp(ByRef EppSemp As TypeEpp, ByRef patient As bascommun.TypePatient)
        Dim Age1 As Integer
        Dim Age2 As Integer

        ' The label is reset on every call so repeated checks don't pile up text. FlgValideCritere
        ' starts True, and every later step can only clear it, never set it back.
        EppSemp.LibelleEppSemp = ""
        EppSemp.FlgValideCritere = True

        Select Case EppSemp.Type
            Case 1       'Age
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & CStr(EppSemp.BorneInf) & " " & EppSemp.LibelleUniteBorne & "  <  " & EppSemp.LibelleType & "  <  " & CStr(EppSemp.BorneSup) & " " & EppSemp.LibelleUniteBorne & "   -   "

                If EppSemp.LibelleUniteBorne = "jour" Then
                    Age1 = EppSemp.BorneInf
                    Age2 = EppSemp.BorneSup
                ElseIf EppSemp.LibelleUniteBorne = "mois" Then
                    ' Months are converted at 365/12 days and assigned to an Integer, so the
                    ' result is rounded to the nearest whole day, halves to even: 6 months gives
                    ' 182.5, stored as 182; 1 month gives 30.
                    Age1 = EppSemp.BorneInf * 365 / 12
                    Age2 = EppSemp.BorneSup * 365 / 12
                ElseIf EppSemp.LibelleUniteBorne = "an" Then
                    ' Years count 365 days with no leap days, so 2 years gives 730.
                    Age1 = EppSemp.BorneInf * 365
                    Age2 = EppSemp.BorneSup * 365
                Else
                    ' With an unknown unit Age1 and Age2 stay 0, so the check below fails for any
                    ' patient whose age converts to more than 0 days.
                    BasSysteme.StopDev("")
                End If

                ' Val reads only the leading number with "." as the decimal mark, and gives 0 for
                ' an empty or non-numeric age. "2.5" becomes 912.5 days, rounded to 912. Both
                ' bounds are inclusive: a patient exactly at BorneInf or BorneSup passes.
                If Age1 > CInt(Val(patient.age) * 365) Or Age2 < CInt(Val(patient.age) * 365) Then EppSemp.FlgValideCritere = False

            Case 2      'Poids
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & CStr(EppSemp.BorneInf) & " " & EppSemp.LibelleUniteBorne & "  <  " & EppSemp.LibelleType & "  <  " & CStr(EppSemp.BorneSup) & " " & EppSemp.LibelleUniteBorne & "   -   "

                ' Cases 2 to 5 treat a patient value of 0 as "not entered". In that case they fail
                ' before the range is tested.
                If patient.Poids = 0 Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " POIDS NON SAISI "
                    EppSemp.FlgValideCritere = False
                ElseIf EppSemp.BorneInf > patient.Poids Or EppSemp.BorneSup < patient.Poids Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " POIDS HORS FOURCHETTE "
                    EppSemp.FlgValideCritere = False
                End If

            Case 3      'Amenorrhee
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & CStr(EppSemp.BorneInf) & " " & EppSemp.LibelleUniteBorne & "  <  " & EppSemp.LibelleType & "  <  " & CStr(EppSemp.BorneSup) & " " & EppSemp.LibelleUniteBorne & "   -   "

                If patient.Amenorrhee = 0 Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " AMENORRHEE NON SAISI "
                    EppSemp.FlgValideCritere = False
                ElseIf EppSemp.BorneInf > patient.Amenorrhee Or EppSemp.BorneSup < patient.Amenorrhee Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " AMENORRHEE HORS FOURCHETTE "
                    EppSemp.FlgValideCritere = False
                End If

            Case 4      'Allaitement
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & CStr(EppSemp.BorneInf) & " " & EppSemp.LibelleUniteBorne & "  <  " & EppSemp.LibelleType & "  <  " & CStr(EppSemp.BorneSup) & " " & EppSemp.LibelleUniteBorne & "   -   "

                If patient.Allaitement = 0 Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " ALLAITEMENT NON SAISI "
                    EppSemp.FlgValideCritere = False

                ElseIf EppSemp.BorneInf > patient.Allaitement Or EppSemp.BorneSup < patient.Allaitement Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " ALLAITEMENT HORS FOURCHETTE "
                    EppSemp.FlgValideCritere = False

                End If

            Case 5      'Clairance
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & CStr(EppSemp.BorneInf) & " " & EppSemp.LibelleUniteBorne & "  <  " & EppSemp.LibelleType & "  <  " & CStr(EppSemp.BorneSup) & " " & EppSemp.LibelleUniteBorne & "   -   "

                If patient.ClairanceCreatinine = 0 Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " CLAIRANCE CREATININE NON SAISI "
                    EppSemp.FlgValideCritere = False
                ElseIf EppSemp.BorneInf > patient.ClairanceCreatinine Or EppSemp.BorneSup < patient.ClairanceCreatinine Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " CLAIRANCE CREATININE NON FOURCHETTE "
                    EppSemp.FlgValideCritere = False
                End If

            Case 6      'Sexe
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & EppSemp.LibelleTypeDescripteur & "   -   "

                ' Sex codes 2, 3 and 5 fail a "M" descriptor, and codes 1 and 4 fail a "F"
                ' descriptor. Any other code, including 0, fails with no message added.
                If patient.sexe = sexe_Feminin Or patient.sexe = SexeAvecGrossesse Or patient.sexe = SexeAvecGrossesseOuAllaitement Then
                    If EppSemp.TypeDescripteur = "M" Then
                        EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " SEXE NON CONFORME "
                        EppSemp.FlgValideCritere = False
                    End If
                ElseIf patient.sexe = sexe_Masculin Or patient.sexe = SexeMasculin_Avec_Enfant Then
                    If EppSemp.TypeDescripteur = "F" Then
                        EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " SEXE NON CONFORME "
                        EppSemp.FlgValideCritere = False
                    End If
                Else
                    ' ???   sexe null par defaut
                    EppSemp.FlgValideCritere = False
                End If

            Case Else
                EppSemp.FlgValideCritere = False
                BasSysteme.StopDev("")

        End Select

        ' a priori on impose aussi sexe sur les autres cas
        If EppSemp.TypeDescripteur = "M" And EppSemp.Type <> 6 Then
            EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & "Sexe = Masculin   -   "
            If patient.sexe = sexe_Feminin Or patient.sexe = SexeAvecGrossesse Or patient.sexe = SexeAvecGrossesseOuAllaitement Then
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " SEXE NON CONFORME "
                EppSemp.FlgValideCritere = False
            End If
        End If
        If EppSemp.TypeDescripteur = "F" And EppSemp.Type <> 6 Then
            EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & "Sexe = Féminin   -   "
            If patient.sexe = sexe_Masculin Or patient.sexe = SexeMasculin_Avec_Enfant Then
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " SEXE NON CONFORME "
                EppSemp.FlgValideCritere = False
            End If
        End If
        ' The "A" descriptor is tested for every type, including 6. An Allaitement of 0 is taken
        ' as not entered.
        If EppSemp.TypeDescripteur = "A" Then
            EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & "Allaitement en cours   -   "
            If patient.Allaitement = 0 Then
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " ALLAITEMENT NON SAISI "
                EppSemp.FlgValideCritere = False
            End If
        End If

    End Sub

    Public Sub CalculVoieSemp(ByRef VoieSemp As TypeVoie, ByRef Medicament As TypeMedicament)
        'Met à jour l'indicateur FlgValide en fonction du fait que Med1.voie de prescription satisfait les contraintes liées à la voiesemp

        VoieSemp.FlgValideCritere = VoieSemp.NumVoie = Medicament.Posologie.NuumVoie Or Medicament.NbVoie <= 1

    End Sub

    ' Compare Deux tableaux de type posologie semparametre IdTypeSempo
    Public Function CompTableauPosoSemp(ByRef PosoSemp() As TypePosoSemp, ByRef sep As String)
        'Si idtypesempo=1 comparer uniquement les valeurs associee ou est positionne le bit ( donc pas les valeurs de borneinf sup
        ' Si idtypesempo=2 comparer uniquement les valeurs associee ou est positionne le bit idtypesempo=2

        Dim I As Short

        ' The output is sep, "1", sep, "9", sep, then nine entries each followed by sep. With sep
        ' "|" it starts "|1|9|".
        CompTableauPosoSemp = sep & 1 & sep              'Type de Comparaison

        CompTableauPosoSemp = CompTableauPosoSemp + CStr(9) + sep 'Nb valeurs

        ' Only indices 0 to 8 (IdPosoMin to IdDureeMaxAbsolue) are written, so PosoSemp needs at
        ' least nine elements. IdPAMin to IdPAAbsolu are not part of the string.
        For I = 0 To 8

            ' Each entry is built with the next separator from SepSuivant, so its inner fields
            ' cannot be confused with the outer ones.
            CompTableauPosoSemp = CompTableauPosoSemp + CompPosoSemp(PosoSemp(I), baschaine.SepSuivant(sep)) + sep

        Next I

    End Function

    'Affichage de la table de correspondance des k de la posologie
    '--------------------------------------------------------------
    Public Function CorrespondanceK(ByRef Medicament As TypeMedicament) As String
        Dim I As Short         'Variable d'index sur Ligne
        Dim k As Short         'Variable d'index sur colonne
        Dim J As Short         'Variable d'index sur libelleUnitesPuttage
        Dim NumUnite As Integer
        Dim s As String

        s = "Table de Correspondance des unités pour la pososlogie " & vbCrLf
        ' Row 0 and column 0 of Medicament.k hold unit numbers. The factors sit at indices 1 to
        ' Nbk.
        NumUnite = Medicament.Posologie.UniteQuantitePrescription.NumUnite
        For I = 1 To Medicament.Nbk
            If Medicament.k(I, 0) = NumUnite Then Exit For
        Next I

        If I <= Medicament.Nbk Then     'I indique la ligne correspondante à libelleNbk
            For k = 1 To Medicament.Nbk
                If Medicament.k(k, 0) <> NumUnite Then
                    ' Only target units that also appear in UniteQuantite are listed. Other
                    ' columns are skipped without a line.
                    For J = 0 To Medicament.NbUniteQuantite - 1
                        If Medicament.UniteQuantite(J).NumUnite = Medicament.k(k, 0) Then
                            ' Each line reads "1 <prescription unit> = factor <unit>", with the
                            ' factor rounded to 3 decimals.
                            s = s & "   1 " & Medicament.Posologie.UniteQuantitePrescription.libelle & " = " & ArrondiCstr(Medicament.k(I, k), 3) & " " & Medicament.UniteQuantite(J).libelle & vbCrLf
                            Exit For
                        End If
                    Next J
                End If
            Next k
        End If

        CorrespondanceK = s

    End Function

    Public Sub InitEppSemp(ByRef Epp As TypeEpp)
        Exit Sub
    End Sub

    Public Sub InitVoieSemp(ByRef VoieSemp As TypeVoie)
        Exit Sub
    End Sub

    ' fonction permettant de connaitre le libelle associé à une poso semp donnée
    Public Function LibellePosoSemp(ByRef IdPosoSemp As Short) As String
        Select Case IdPosoSemp
            Case IdPosoMin
                LibellePosoSemp = "Poso Min"
            Case IdPosoMax
                LibellePosoSemp = "Poso Max"
            Case IdDoseMax
                LibellePosoSemp = "Dose Max"
            Case IdPriseMin
                LibellePosoSemp = "Prise Min"
            Case IdPriseMax
                LibellePosoSemp = "Prise Max"
            Case IdDureeMin
                LibellePosoSemp = "Durée Min"
            Case IdDureeMax
                LibellePosoSemp = "Durée Max"
            Case IdDureeMinAbsolue
                LibellePosoSemp = "Durée Absolue Min"
            Case IdDureeMaxAbsolue
                LibellePosoSemp = "Durée Absolue Max"
            Case IdPAMin
                LibellePosoSemp = "Prise Absolue Min"
            Case IdPAMax
                LibellePosoSemp = "Prise Absolue  Max"
            Case IdPAAbsolu
                LibellePosoSemp = "Prise Absolue"
            Case Else
                ' An unknown id returns an empty label after the report.
                LibellePosoSemp = ""
                BasSysteme.StopDev("")
        End Select

    End Function

    Public Function ModificationLibelleDc(ByRef libelle As String) As String
        Dim i1 As Short
        Dim i2 As Short
        Dim s As String

        'fonction modifiant le libelle fournit à facturation, si celle-ci ne sait pas lire les parenthéses 
        'Ex (comprimé) sera changé en comprimé.
        s = libelle
        ' Each pass removes everything from the first "(" through the next ")" after it, contents
        ' included. "a (b) c" becomes "a  c". With nesting, "a (b (c) d) e" becomes "a  d) e".
        Do
            i1 = InStr(s, "(", CompareMethod.Text)
            If i1 = 0 Then Exit Do
            i2 = InStr(i1, s, ")", CompareMethod.Text)
            ' An unclosed "(" stops the loop and leaves the rest of the string unchanged.
            If i2 = 0 Then
                BasSysteme.StopDev("")
                Exit Do
            End If
            s = Mid(s, 1, i1 - 1) & Mid(s, i2 + 1)
        Loop

        ModificationLibelleDc = s
    End Function

End Module
