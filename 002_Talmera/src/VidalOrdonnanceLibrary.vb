' Implements Vidal_interface on top of the VidalAPI services, which are reached through
' vapi.GetService(Of ...), and turns searches, product records and interaction checks into the
' prescription types of BBasFrmOrdonnance and bascommun. The search methods fill list controls
' with names. Their item data put a TypeProduit digit in front of the id, and MajUvDansMedicament
' reads NumMed in that same form: the first digit picks pack, UCD, common name group or product,
' and the remaining digits are the id. MajSpecialiteDansMedicament relies on the TypeBase,
' CodeSpecialiteGlobal, LibelleMed and k array that MajUvDansMedicament sets, so it runs second.
' Each Calcul* check writes a count and a text into its own slot of Interaction_Renamed and
' LibelleInteraction. Fields keep the latest search results so that later calls can read them.
Imports VidalAPI.Services
Imports VidalAPI.Domain
Imports Teleservices
Imports Microsoft.VisualBasic.Compatibility.VB6


Friend Class VidalOrdonnanceLibrary
    Implements Vidal_interface

    ''' <summary>
    ''' Latest paged pack result from RechercheUVParLibelle; its Result page is copied into ppList
    ''' before the packs are listed.
    ''' </summary>
    Private prpp As PagedResultPack
    ''' <summary>
    ''' Latest paged product result from RechercheProduitParLibelle; its Result page becomes pList.
    ''' </summary>
    Private prp As PagedResultProduct
    Private prpu As PagedResultUcd

    ''' <summary>
    ''' Common name groups found by the latest RechercheDcParLibelle call, kept after the list
    ''' control has been filled.
    ''' </summary>
    Private prpdc As CommonNameGroupList

    ''' <summary>
    ''' Pack list shared by several searches: the LPP, UV, ATC class, substance and indication
    ''' searches and getNumProduitParLPP each overwrite it before using it.
    ''' </summary>
    Private ppList As PackList
    ''' <summary>
    ''' Products from the latest product, ATC class, substance or indication search; the TypeBase 4
    ''' branches of the two Maj methods copy this reference into a local list.
    ''' </summary>
    Private pList As ProductList
    ''' <summary>
    ''' Filled by RechercheLPPParLibelle and walked by getNumProduitParLPP, so an LPP search by name
    ''' has to come first for that walk to see any entries.
    ''' </summary>
    Private ll As LpprList


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Releases vapi. Every lookup in this class goes through vapi.GetService, so this call belongs
    ''' after the last of them.
    ''' </summary>
    Public Sub disposeApiVidal() Implements Vidal_interface.disposeApiVidal
        vapi.Dispose()
    End Sub
    ''' <summary>
    ''' Opens the two local databases through BaseUtil.OuvertureBase. db_med is read again later by
    ''' the t25 form lookup in MajSpecialiteDansMedicament and by getUniteFrequence, so this must
    ''' run before those calls.
    ''' </summary>
    Public Sub initialiserVidal()
        BaseUtil.OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
        ' The name is read back from the opened database, so NomCompletBaseMed holds what was
        ' actually opened.
        NomCompletBaseMed = db_med.Name

        BaseUtil.OuvertureBase(db_med_abs, NomCompletBaseMedAbstract, False, False, False, "")
        NomCompletBaseMedAbstract = db_med_abs.Name

    End Sub

    ''' <summary>
    ''' Loads the pack-level data of a medication from its NumMed. It sets TypeBase and the id from
    ''' the digits, resolves pack, product, UCD and common name group along the branch for that
    ''' TypeBase, then fills names, CIP codes, prices, laboratory, market status, prescription
    ''' restrictions and news lines. Returns True only when every step ran without an exception.
    ''' </summary>
    Public Function MajUvDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean

        Dim flgOk As Boolean
        flgOk = False

        Try
            ' Outputs are reset before any lookup, so after a failure the medication keeps only
            ' what was filled before the exception, not values from an earlier medication.
            Medicament.NumUv = 0
            Medicament.CodeSpecialiteGlobal = ""
            ' The first digit of NumMed is the TypeBase. For example, NumMed 412345 gives TypeBase
            ' 4, which the branches below treat as a product id.
            Medicament.TypeBase = CShort(Left(CStr(Medicament.NumMed), 1))
            Medicament.Nbk = 0
            ' k is reallocated here as 21 by 21 (indexes 0 to 20). MajSpecialiteDansMedicament
            ' only clears k and does not allocate it, so it depends on this line having run.
            ReDim Medicament.k(20, 20)
            Array.Clear(Medicament.k, 0, Medicament.k.Length)
            Medicament.NbUniteQuantite = 0
            Medicament.UniteQuantite = Nothing

            Dim n As Integer
            ' Every digit after the first is the database id: 412345 gives n = 12345. The id
            ' matches the enum TypeProduit codes that the search methods put in front of ids.
            n = CInt(Right(CStr(Medicament.NumMed), CStr(Medicament.NumMed).Length - 1))
            SQL.SqlInit()

            Dim FlgDescSemp As Boolean
            FlgDescSemp = False

            Dim productList As ProductList = Nothing
            Dim packList As PackList = Nothing
            Dim produit As Product = Nothing
            Dim pack As Pack = Nothing
            Dim ucd As Ucd
            Dim cng As CommonNameGroup

            ' TypeBase 1: n is a pack id, and product, UCD and common name group are all looked up
            ' from that pack.
            If Medicament.TypeBase = 1 Then
                pack = vapi.GetService(Of PackService).SearchById(n)
                produit = vapi.GetService(Of ProductService).SearchByPackId(pack.Id)
                ucd = vapi.GetService(Of UcdService).SearchByPackId(pack.Id)
                cng = vapi.GetService(Of CommonNameGroupService).SearchByPackId(pack.Id)

            ElseIf Medicament.TypeBase = 3 Then
                ' TypeBase 3: n is a common name group id. Its first product stands for the
                ' medication.
                cng = vapi.GetService(Of CommonNameGroupService).SearchById(n)
                productList = vapi.GetService(Of ProductService).SearchByCommonNameGroupId(cng.Id)
                produit = productList(0)

                ' This list collects the id of every product in the group, because the pack search
                ' below takes product ids.
                Dim listPackIdFromProduct As New List(Of Integer)
                Dim i As Integer
                For i = 0 To productList.Count - 1
                    listPackIdFromProduct.Add(productList(i).Id)
                Next

                ' Only the first page of up to 400 packs is fetched, and the first pack of that
                ' page represents the group.
                Dim pagedResult As PagedResultPack = vapi.GetService(Of PackService).SearchByProductIds(listPackIdFromProduct, 1, 400)
                packList = pagedResult.Result
                pack = packList(0)

            ElseIf Medicament.TypeBase = 2 Then
                ' TypeBase 2: n is a UCD id. Product and group come from the UCD, and the first
                ' pack of the UCD is used.
                ucd = vapi.GetService(Of UcdService).SearchById(n)
                produit = vapi.GetService(Of ProductService).SearchByUcdId(ucd.Id)
                cng = vapi.GetService(Of CommonNameGroupService).SearchByProductId(produit.Id)
                packList = vapi.GetService(Of PackService).SearchByUcdId(ucd.Id)
                pack = packList(0)

            ElseIf Medicament.TypeBase = 4 Then
                ' TypeBase 4: n is a product id. Only the first UCD of the product and the first
                ' pack of that UCD are used. Any TypeBase other than 1 to 4 leaves produit and
                ' pack Nothing, so the first use below throws and the method returns False through
                ' the Catch.
                productList = pList

                produit = vapi.GetService(Of ProductService).SearchById(n)
                Dim ucdList As UcdList = vapi.GetService(Of UcdService).SearchByProductId(n)
                ucd = ucdList(0)

                cng = vapi.GetService(Of CommonNameGroupService).SearchByProductId(produit.Id)
                packList = vapi.GetService(Of PackService).SearchByUcdId(ucd.Id)
                pack = packList(0)

            End If

            ' NumUv always holds the product id, whatever the branch; the Calcul* interaction
            ' checks send this id to the services.
            Medicament.NumUv = produit.Id
            Medicament.CIP = fonctionsCommunes.zerosivide(pack.Cip)
            Medicament.LibelleReduitUv = pack.ShortName
            Medicament.CIPACL13 = fonctionsCommunes.zerosivide(pack.Cip13)
            Medicament.LibelleUv = pack.Name
            ' The prescription name replaces the pack name when it has text, and the public and
            ' medication labels below copy whichever one was kept.
            If pack.PrescriptionName.Length > 0 Then
                Medicament.LibelleUv = pack.PrescriptionName
            End If

            Medicament.LibellePublicUv = Medicament.LibelleUv

            Medicament.LibelleMed = Medicament.LibelleUv
            Medicament.LibellePublicMed = Medicament.LibellePublicUv
            ' The pack id becomes CodeSpecialiteGlobal, which MajSpecialiteDansMedicament tests
            ' before doing any work.
            Medicament.CodeSpecialiteGlobal = pack.Id
            Medicament.prix = pack.PublicPrice
            ' With no rate text or a zero base, the refund is 0 rather than a conversion error on
            ' an empty string.
            If pack.RefundingRateValue.Length = 0 Or pack.RefundingBase = 0 Then
                Medicament.PrixRmbt = 0
            Else
                ' The rate text loses its percent sign before conversion. For example, base 10 and
                ' rate "65%" give 10 * 65 / 100 = 6.5. CSng follows the current culture for any
                ' decimal separator in the rate.
                Medicament.PrixRmbt = pack.RefundingBase * CSng(pack.RefundingRateValue.Replace("%", "")) / 100
            End If
            Medicament.PrixUcdUv = pack.UcdPrice

            ' The laboratory name is only set when a company is found; otherwise LibelleLabo keeps
            ' its earlier value.
            Dim company = vapi.GetService(Of CompanyService).SearchByProductId(produit.Id)
            If company IsNot Nothing Then
                Medicament.LibelleLabo = company.Name
            End If

            Medicament.LibelleDisponiblite = getMarketStatusString(pack.MarketStatus)
            Medicament.LieuDispensation = getDispensationPlaceString(pack.DispensationPlace)
            ' Without a prescription mode, both the restriction flag and the restriction text keep
            ' their earlier values.
            Dim prescriptionMode As PrescriptionMode = vapi.GetService(Of ProductService).GetPrescriptionMode(produit.Id)
            If prescriptionMode IsNot Nothing Then
                ' Any one of the five conditions marks the prescription as restricted; the text
                ' below lists each condition that holds.
                If prescriptionMode.PrescribedByHospital = True Or
                    prescriptionMode.PrescribedBySpecialist = True Or
                    prescriptionMode.InitiallyPrescribedByHospital = True Or
                    prescriptionMode.SpecificMonitoring = True Or
                    prescriptionMode.DeliveryRestrictedToHospital = True Then
                    Medicament.FlgPrescriptionRestreinte = True
                Else
                    Medicament.FlgPrescriptionRestreinte = False
                End If

                Medicament.LibellePrescriptionRestreinte = ""
                If prescriptionMode.PrescribedByHospital = True Then
                    Medicament.LibellePrescriptionRestreinte &= "médicament à prescription hospitalière" & vbCrLf
                End If
                If prescriptionMode.PrescribedBySpecialist = True Then
                    Medicament.LibellePrescriptionRestreinte &= "médicament à prescription réservée à certains médecins spécialistes" & vbCrLf
                End If
                If prescriptionMode.InitiallyPrescribedByHospital = True Then
                    Medicament.LibellePrescriptionRestreinte &= "médicament à prescription initiale hospitalière" & vbCrLf
                End If
                If prescriptionMode.SpecificMonitoring = True Then
                    Medicament.LibellePrescriptionRestreinte &= "médicament nécessitant une surveillance particulière pendant le traitement" & vbCrLf
                End If
                If prescriptionMode.DeliveryRestrictedToHospital = True Then
                    Medicament.LibellePrescriptionRestreinte &= "médicament réservé à l’usage hospitalier" & vbCrLf
                End If
                ' Drops the final vbCrLf (two characters) that the last appended line left behind.
                ' An empty text is left as it is.
                If Medicament.LibellePrescriptionRestreinte.Length > 2 Then
                    Medicament.LibellePrescriptionRestreinte = Medicament.LibellePrescriptionRestreinte.Substring(0, Medicament.LibellePrescriptionRestreinte.Length - 2)
                End If
            End If

            Medicament.LibelleEvenement = ""
            Dim surveillanceCommentList As SurveillanceCommentCoupleList = vapi.GetService(Of SurveillanceService).SearchByProductId(produit.Id)

            Dim surveillanceCommentCouple As SurveillanceCommentCouple
            For Each surveillanceCommentCouple In surveillanceCommentList
                Dim name As String = surveillanceCommentCouple.Surveillance.Name
                name = name
            Next

            ' Each news item adds a line of the form "- dd/MM/yyyy - Title", with vbCrLf only
            ' between lines and not after the last one.
            Dim newsList As NewsList = vapi.GetService(Of NewsService).SearchNewsByProductId(produit.Id)
            Dim news As News
            For Each news In newsList
                If Medicament.LibelleEvenement <> "" Then Medicament.LibelleEvenement &= vbCrLf
                Medicament.LibelleEvenement &= "- " & news.UpdatedDate.ToString("dd/MM/yyyy") & " - " & news.Title
            Next

            flgOk = True
        Catch ex As Exception
            Dim msg As String = ""
            StopDev(msg)
        End Try
        Return flgOk

    End Function

    ''' <summary>
    ''' Completes a medication already loaded by MajUvDansMedicament with product-level data. It
    ''' re-resolves pack, product and UCD from TypeBase and NumMed, then fills interaction classes,
    ''' units, routes, galenic form, vigilance and composition. There is no Try block, so service
    ''' errors reach the caller. The method returns True on every path that does not throw,
    ''' including when the guard skips all lookups.
    ''' </summary>
    Public Function MajSpecialiteDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean

        Dim FlgOk As Boolean
        Dim j, i As Short
        Dim FlgDescSemp As Boolean
        Dim desc(0, 0) As String
        FlgOk = False
        Medicament.Nbk = 0
        ' Array.Clear needs an allocated array, so Medicament.k must already exist, as
        ' MajUvDansMedicament arranges with its ReDim.
        Array.Clear(Medicament.k, 0, Medicament.k.Length)
        Medicament.NbUniteQuantite = 0
        Medicament.UniteQuantite = Nothing

        Dim n As Integer
        Dim productList As ProductList
        Dim packList As PackList
        Dim product As Product
        Dim pack As Pack
        Dim ucd As Ucd = Nothing

        ' Nothing is looked up when CodeSpecialiteGlobal is empty or equals one of the three
        ' listed codes; the counters reset above still apply.
        If Len(Medicament.CodeSpecialiteGlobal) > 0 And Medicament.CodeSpecialiteGlobal <> "000000" And Medicament.CodeSpecialiteGlobal <> "000001" And Medicament.CodeSpecialiteGlobal <> "000002" Then
            SQL.SqlInit()
            FlgDescSemp = False

            Medicament.FlgSpecialiteDCI = False

            ' Same split as MajUvDansMedicament: first digit as TypeBase (already set there),
            ' remaining digits as the id.
            n = CInt(Right(CStr(Medicament.NumMed), CStr(Medicament.NumMed).Length - 1))

            productList = Nothing
            packList = Nothing
            product = Nothing
            pack = Nothing

            Dim commonNameGroup As CommonNameGroup

            If Medicament.TypeBase = 1 Then
                pack = vapi.GetService(Of PackService).SearchById(n)
                product = vapi.GetService(Of ProductService).SearchByPackId(pack.Id)
                ucd = vapi.GetService(Of UcdService).SearchByPackId(pack.Id)
                commonNameGroup = vapi.GetService(Of CommonNameGroupService).SearchByPackId(pack.Id)

            ElseIf Medicament.TypeBase = 3 Then
                commonNameGroup = vapi.GetService(Of CommonNameGroupService).SearchById(n)
                productList = vapi.GetService(Of ProductService).SearchByCommonNameGroupId(commonNameGroup.Id)
                product = productList(0)

                Dim listPackIdFromProduct As New List(Of Integer)
                For i = 0 To productList.Count - 1
                    listPackIdFromProduct.Add(productList(i).Id)
                Next

                Dim pagedResult As PagedResultPack = vapi.GetService(Of PackService).SearchByProductIds(listPackIdFromProduct, 1, 400)
                packList = pagedResult.Result
                pack = packList(0)

                ' Unlike MajUvDansMedicament, this TypeBase 3 branch also needs a UCD, taken from
                ' the first pack, because the UCD unit lookups below use ucd.Id.
                ucd = vapi.GetService(Of UcdService).SearchByPackId(pack.Id)
            ElseIf Medicament.TypeBase = 2 Then
                ucd = vapi.GetService(Of UcdService).SearchById(n)
                product = vapi.GetService(Of ProductService).SearchByUcdId(ucd.Id)
                commonNameGroup = vapi.GetService(Of CommonNameGroupService).SearchByProductId(product.Id)
                packList = vapi.GetService(Of PackService).SearchByUcdId(ucd.Id)
                pack = packList(0)
                ' Only a medication chosen through a UCD (TypeBase 2) is flagged as
                ' FlgSpecialiteDCI.
                Medicament.FlgSpecialiteDCI = True

            ElseIf Medicament.TypeBase = 4 Then
                productList = pList
                product = vapi.GetService(Of ProductService).SearchById(n)
                Dim ucdList As UcdList = vapi.GetService(Of UcdService).SearchByProductId(n)
                ucd = ucdList(0)

                commonNameGroup = vapi.GetService(Of CommonNameGroupService).SearchByProductId(product.Id)
                packList = vapi.GetService(Of PackService).SearchByUcdId(ucd.Id)
                pack = packList(0)
            End If

            ' Two codes are kept side by side: index 0 is the pack code from MajUvDansMedicament
            ' and index 1 is the product id.
            Medicament.CodeSpecialiteGlobalSiDci = New String(1) {}
            Medicament.CodeSpecialiteGlobalSiDci(0) = Medicament.CodeSpecialiteGlobal
            Medicament.CodeSpecialiteGlobalSiDci(1) = product.Id

            ' The product id is what the food, posology and all-medication checks print in their
            ' "Détails dans les Abstracts" reference.
            Medicament.CodeSpecialiteGlobalPourAbstract = Medicament.CodeSpecialiteGlobalSiDci(1)

            ' After this sequence the produit array has exactly one entry, named after the pack.
            Medicament.NbProduit = 0
            ReDim Medicament.produit(0)
            Medicament.NbProduit += 1
            ReDim Preserve Medicament.produit(Medicament.NbProduit - 1)
            Medicament.produit(Medicament.NbProduit - 1).LibelleProduit = pack.Name

            ' LibelleDci is copied from LibelleMed, which MajUvDansMedicament filled with the pack
            ' or prescription name.
            Medicament.LibelleDci = Medicament.LibelleMed
            Medicament.LibelleSpecialite = product.Name
            Medicament.LibelleReduitSpecialite = pack.ShortName
            Medicament.LibellePublicSpecialite = product.PrescriptionName
            Medicament.PrixUcdSpecialite = pack.UcdPrice

            Medicament.FlgSurveillanceRenforcee = False

            Dim compositionList As List(Of Integer) = New List(Of Integer)()

            Dim interactionResult As InteractionResult = vapi.GetService(Of InteractionService).GetInteractionCouplesForOneProductId(product.Id, compositionList, InteractionSeverityType.HIGH)

            ' One ClasseInteraction entry per class. With zero classes, ReDim to -1 gives an empty
            ' array and the loop does not run.
            Dim newList As DrugInteractionClassList = vapi.GetService(Of DrugInteractionClassService).SearchByProductId(product.Id)
            Medicament.NbClasseInteractions = newList.Count
            ReDim Medicament.ClasseInteraction(Medicament.NbClasseInteractions - 1)

            For i = 0 To Medicament.NbClasseInteractions - 1
                With Medicament.ClasseInteraction(i)
                    .NumClasse = newList(i).Id
                    .CodeClasse = newList(i).Id
                    .LibelleClasse = newList(i).Name
                End With
            Next i

            ' Product-level prescription units are offered first to AjouteUniteQuantiteParUnite,
            ' which builds UniteQuantite.
            Dim prescriptionUnitList As PosologyUnitList = vapi.GetService(Of PosologyService).SearchPrescriptionUnitsByProductId(product.Id)
            For i = 0 To prescriptionUnitList.Count - 1
                Dim unite As BBasFrmOrdonnance.TypeUnite = getTypeUnite(prescriptionUnitList(i))
                AjouteUniteQuantiteParUnite(unite, Medicament, False)
            Next

            ' At this point only product-level units have been offered, so the take unit comes
            ' from those and not from the group or UCD units added below. Without any product
            ' units, NbUnitePrise and UnitePrise keep their earlier values.
            If Medicament.UniteQuantite IsNot Nothing Then
                If Medicament.UniteQuantite.Length > 0 Then
                    Medicament.NbUnitePrise = Medicament.UniteQuantite(0).NumUnite
                    Medicament.UnitePrise = Medicament.UniteQuantite(0)
                End If
            End If

            ' Units of the product's common name group, found through product.CommonNameGroupId,
            ' are offered next.
            Dim posologyUnitList As CommonNameGroupPosologyUnitList = vapi.GetService(Of PosologyService).SearchPrescriptionUnitsByCommonNameGroupId(product.CommonNameGroupId)
            For i = 0 To posologyUnitList.PosologyUnits.Count - 1
                Dim unite As BBasFrmOrdonnance.TypeUnite = getTypeUnite(posologyUnitList.PosologyUnits(i))
                AjouteUniteQuantiteParUnite(unite, Medicament, False)
            Next

            ' UCD units come last. Every branch above sets ucd, so ucd.Id is available here.
            Dim posologyUnitUcdList As PosologyUnitList = vapi.GetService(Of PosologyService).SearchPrescriptionUnitsByUcdId(ucd.Id)

            For i = 0 To posologyUnitUcdList.Count - 1
                Dim unite As BBasFrmOrdonnance.TypeUnite = getTypeUnite(posologyUnitUcdList(i))
                AjouteUniteQuantiteParUnite(unite, Medicament, False)
            Next

            Dim doseUnitList As DoseUnitList = vapi.GetService(Of PosologyService).SearchDoseUnitByProductId(product.Id)
            For i = 0 To doseUnitList.Count - 1
                Dim doseUnite As VidalAPI.Domain.DoseUnit = doseUnitList(i)
                doseUnite = doseUnite
            Next

            doseUnitList = vapi.GetService(Of PosologyService).SearchDoseUnitByCommonNameGroupId(product.CommonNameGroupId)
            For i = 0 To doseUnitList.Count - 1
                Dim doseUnite As VidalAPI.Domain.DoseUnit = doseUnitList(i)
                doseUnite = doseUnite
            Next

            Dim ucdIds As List(Of Integer) = New List(Of Integer)()
            ucdIds.Add(ucd.Id)
            Dim newUcd As UcdPosologyUnitsAndItemsConcentrationsList = vapi.GetService(Of UcdService).GetUcdsPosologyUnitsAndItemsConcentrationsByUcdIds(ucdIds)

            For i = 0 To newUcd.Count - 1
                Dim u As UcdPosologyUnitsAndItemsConcentrations = newUcd(i)
                Dim units As UcdPosologyUnitList = u.UcdPosologyUnits
                ' Each UCD entry can carry several posology units, and each one is converted and
                ' offered in turn.
                For j = 0 To units.Count - 1
                    Dim unite As BBasFrmOrdonnance.TypeUnite = getTypeUnite(units(j).PosologyUnit)
                    AjouteUniteQuantiteParUnite(unite, Medicament, False)
                Next
                u = u
            Next

            Dim routeList As RouteList = vapi.GetService(Of ProductService).GetRoute(product.Id)

            ' Voie is only resized when routes exist; with none, NbVoie is 0 and the fill loop
            ' below does not run.
            Medicament.NbVoie = routeList.Count
            If Medicament.NbVoie > 0 Then
                ReDim Medicament.Voie(Medicament.NbVoie - 1)
            End If

            For i = 0 To routeList.Count - 1
                With Medicament.Voie(i)
                    .NumVoie = routeList(i).Id
                    .LibelleVoie = routeList(i).Name
                    .CodeVoie = routeList(i).Id
                End With
            Next

            Dim galenicForm As VidalAPI.Domain.GalenicForm = vapi.GetService(Of ProductService).GetGalenicForm(product.Id)
            Dim l As New List(Of Integer)
            l.Add(galenicForm.Id)
            Dim newAdministrationRoute As RouteList = vapi.GetService(Of AdministrationRouteService).SearchByIds(l)
            For i = 0 To newAdministrationRoute.Count - 1
                Dim administrationRoute As String = newAdministrationRoute(i).Name
                administrationRoute = administrationRoute
            Next

            Dim dboFrm As DAO.Recordset

            ' The galenic form's short name is matched against field f4 of table t25 in db_med.
            ' Single quotes are doubled so the name fits inside the quoted SQL literal. The f0
            ' value of the first row becomes NumForme.
            dboFrm = SQL.SqlSelect(db_med, "t25", "WHERE f4 = '" & Replace(galenicForm.ShortName, "'", "''") & "'", "", "", "", "", 0, False)
            ' With no matching row, NumForme keeps its earlier value.
            If (dboFrm.EOF = False) And (dboFrm.BOF = False) Then
                Medicament.NumForme = dboFrm.Fields("f0").Value
            End If
            ' The recordset is closed right after the single read.
            dboFrm.Close()
            dboFrm = Nothing

            galenicForm = galenicForm

            Medicament.FlgPsychotrope = pack.SafetyAlert
            Medicament.FlgDopant = pack.DrugInSport
            Medicament.FlgPasDonneeTherapeutique = False

            InitUnitePoso(Medicament)

            Dim ee As Vigilance = product.Vigilance
            Medicament.NiveauVigilance = ee

            ' NumVigilance is set to 1 only for vigilance levels 1 to 4; for example, level 3 sets
            ' it, while 0 or 5 leave it unchanged.
            If Medicament.NiveauVigilance > 0 And Medicament.NiveauVigilance < 5 Then
                Medicament.NumVigilance = 1
            End If

            ' SubstanceType.NONE is passed so that every substance is returned; the loop then
            ' sorts them into actives and everything else.
            Dim c As ItemCompositionsCoupleList = vapi.GetService(Of CompositionService).SearchCompositionsByProductIdAndSubstanceType(product.Id, SubstanceType.NONE)

            Medicament.NbSubstanceActive = 0
            Medicament.NbExcipient = 0
            For i = 0 To c.Count - 1
                Dim compositions As ItemCompositionsCouple = c(i)
                For j = 0 To compositions.Compositions.Count - 1
                    Dim composant As Composition = compositions.Compositions(j)

                    ' Each ACTIVE substance grows SubstanceActive by one slot. Any other type goes
                    ' to Excipient. Both counters were reset to 0 just above.
                    If composant.Type = SubstanceType.ACTIVE Then
                        ReDim Preserve Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                        With Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                            .LibelleClasse = composant.Molecule.Name
                            .CodeClasse = composant.Molecule.Id
                            ' The unit label is only filled when the composition carries a
                            ' per-volume unit.
                            If composant.SubstituentPerVolumePosologyUnit IsNot Nothing Then
                                .LibelleUnite = composant.SubstituentPerVolumePosologyUnit.SingularName
                            End If

                        End With
                        Medicament.NbSubstanceActive += 1
                    Else
                        ReDim Preserve Medicament.Excipient(Medicament.NbExcipient)
                        With Medicament.Excipient(Medicament.NbExcipient)
                            .LibelleClasse = composant.Molecule.Name
                            .CodeClasse = composant.Molecule.Id
                            If composant.SubstituentPerVolumePosologyUnit IsNot Nothing Then
                                .LibelleUnite = composant.SubstituentPerVolumePosologyUnit.SingularName
                            End If
                        End With
                        Medicament.NbExcipient += 1
                    End If
                Next
            Next
        End If

        FlgOk = True

        Return FlgOk

    End Function

    Public Function LectureUniteParSymbole(ByRef LibelleSymbole As String) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParSymbole

        Return New BBasFrmOrdonnance.TypeUnite() With {.FlgValide = False}

    End Function
    ''' <summary>
    ''' Copies a VidalAPI posology unit into the form's unit type, marking it valid. Parent names
    ''' and ids become the reference unit, and feminin is True only for a FEMININE grammatical
    ''' gender.
    ''' </summary>
    Private Function getTypeUnite(ByVal poso As PosologyUnit) As BBasFrmOrdonnance.TypeUnite

        Return New BBasFrmOrdonnance.TypeUnite() With {
            .libelle = poso.SingularName,
            .libellePluriel = poso.PluralName,
            .libelleReference = poso.ParentName,
            .LibelleReferencePluriel = poso.ParentPluralName,
            .NumUnite = poso.Id,
            .NumUniteReference = poso.ParentId,
            .FlgValide = True,
            .FlgAvecUnite = False,
            .feminin = IIf(poso.GramaticalGender = VidalAPI.Domain.GrammaticalGender.FEMININE, True, False),
            .OrdreGrandeur = poso.CoefRef,
            .Symbole = poso.ShortName,
            .SymboleUniteReference = poso.ParentShortName}

    End Function
    Public Function LectureUniteParLibelle(ByRef LibelleUnite As String) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParLibelle

        LectureUniteParLibelle = razUnite()
        LectureUniteParLibelle.FlgValide = False

    End Function

    ''' <summary>
    ''' Looks up one unit by number. The first match is converted with getTypeUnite; when none is
    ''' found, a reset unit from razUnite comes back with FlgValide False.
    ''' </summary>
    Public Function LectureUniteParNum(ByVal NumUnite) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParNum

        Dim l As List(Of Integer) = New List(Of Integer)()
        l.Add(NumUnite)
        Dim posologyUnitList As PosologyUnitList = vapi.GetService(Of PosologyService).GetPosologyUnitsByIds(l)
        If posologyUnitList.Count > 0 Then
            Dim posoUnit As PosologyUnit = posologyUnitList(0)
            Return getTypeUnite(posoUnit)
        Else
            Dim unite As BBasFrmOrdonnance.TypeUnite = razUnite()
            unite.FlgValide = False
            Return unite
        End If

    End Function


    Public Sub zzzCalculUniteContenu(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament) Implements Vidal_interface.zzzCalculUniteContenu

    End Sub

    Public Function molecule_produit(ByRef n As Integer) As String Implements Vidal_interface.molecule_produit

    End Function

    Public Sub MajV8Physio(ByRef tb As DAO.Recordset) Implements Vidal_interface.MajV8Physio

    End Sub

    ''' <summary>
    ''' Exact equality of the two codes.
    ''' </summary>
    Public Function CompareSubstance(ByRef CodeSubstance1 As String, ByRef CodeSubstance2 As String) As Boolean Implements Vidal_interface.CompareSubstance
        CompareSubstance = (CodeSubstance1 = CodeSubstance2)
    End Function

    ''' <summary>
    ''' Rebuilds the patient's allergy classes and substances from four screen lists, in this order:
    ''' allergenic packs, allergenic medications, allergenic substances, then allergy classes. Both
    ''' counts are reset first. A Nothing result from a lookup ends the whole method, so the sources
    ''' after it are not processed.
    ''' </summary>
    Public Sub CalculClasseAllergiePatient(ByRef patient As bascommun.TypePatient) Implements Vidal_interface.CalculClasseAllergiePatient
        Dim i As Short
        patient.NbClasseAllergiePatient = 0
        patient.NbSubstanceAllergiePatient = 0

        For i = 0 To patient.NbUvAllergieEcran - 1

            ' Mid(..., 2) drops the first character of the code, so "13456" gives 3456 as the pack
            ' id.
            Dim pack As VidalAPI.Domain.Pack = vapi.GetService(Of PackService).SearchById(Mid(patient.UvAllergieEcran(i).CodeClasse, 2))
            If pack Is Nothing Then Exit Sub

            ' Molecules are fetched through the pack's product. A molecule becomes a substance
            ' allergy (level 2) only when AjouteClasseAllergieDeSubstance returns False.
            Dim substanceList As VidalAPI.Domain.MoleculeList = vapi.GetService(Of MoleculeService).SearchByProductId(pack.ProductId)
            If substanceList Is Nothing Then Exit Sub

            If substanceList.Count > 0 Then

                Dim substance As Molecule
                For Each substance In substanceList
                    If Not AjouteClasseAllergieDeSubstance(substance.Id, "Substance: " & patient.UvAllergieEcran(i).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) Then
                        BBasFrmOrdonnance.AjouteSubstanceAllergie(substance.Id, "Substance: " & patient.UvAllergieEcran(i).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
                    End If
                Next

            End If

        Next i

        For i = 0 To patient.NbMedicamentAllergieEcran - 1

            ' Medication codes also lose their first character, and the remainder is used directly
            ' as a product id.
            Dim substanceList As VidalAPI.Domain.MoleculeList = vapi.GetService(Of MoleculeService).SearchByProductId(Mid(patient.MedicamentAllergieEcran(i).CodeClasse, 2))
            If substanceList Is Nothing Then Exit Sub

            If substanceList.Count > 0 Then

                Dim substance As Molecule
                For Each substance In substanceList
                    If Not AjouteClasseAllergieDeSubstance(substance.Id, "Substance: " & patient.MedicamentAllergieEcran(i).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) Then
                        BBasFrmOrdonnance.AjouteSubstanceAllergie(substance.Id, "Substance: " & patient.MedicamentAllergieEcran(i).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
                    End If
                Next substance

            End If

        Next i

        For i = 0 To patient.NbSubstanceAllergieEcran - 1

            ' The substance itself is tried at level 1. Only when it is not taken as a class is it
            ' added as a substance and its related molecules searched and added at level 2.
            If Not AjouteClasseAllergieDeSubstance(patient.SubstanceAllergieEcran(i).CodeClasse, "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 1, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) Then
                BBasFrmOrdonnance.AjouteSubstanceAllergie(patient.SubstanceAllergieEcran(i).CodeClasse, "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 1, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)

                Dim substanceList As VidalAPI.Domain.MoleculeList = vapi.GetService(Of MoleculeService).SearchByProductId(patient.SubstanceAllergieEcran(i).CodeClasse)
                If substanceList Is Nothing Then Exit Sub

                If substanceList.Count > 0 Then

                    Dim substance As Molecule
                    For Each substance In substanceList
                        If Not AjouteClasseAllergieDeSubstance(substance.Id, "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) Then
                            BBasFrmOrdonnance.AjouteSubstanceAllergie(substance.Id, "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
                        End If
                    Next

                End If

            End If

        Next i

        ' Allergy classes are added directly with level 0 and a "Classe: " prefix, without any
        ' lookup.
        For i = 0 To patient.NbClasseAllergieEcran - 1
            BBasFrmOrdonnance.AjouteClasseAllergie(patient.ClasseAllergieEcran(i).NumClasse, "Classe: " & patient.ClasseAllergieEcran(i).LibelleClasse, 0, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient)
        Next i

    End Sub

    ''' <summary>
    ''' Plain equality of the two class numbers.
    ''' </summary>
    Public Function CompareClasseAllergie(ByRef NumClasse1 As Integer, ByRef NumClasse2 As Integer) As Boolean Implements Vidal_interface.CompareClasseAllergie
        CompareClasseAllergie = (NumClasse1 = NumClasse2)
    End Function

    ''' <summary>
    ''' Returns the name of the first route found for the number, so the search must return at least
    ''' one route.
    ''' </summary>
    Public Function getLibelleVoie(ByVal NumClasse As Integer) As String Implements Vidal_interface.getLibelleVoie

        Dim l As List(Of Integer) = New List(Of Integer)()
        l.Add(NumClasse)
        Dim newAdministrationRoute As RouteList = vapi.GetService(Of AdministrationRouteService).SearchByIds(l)
        Return newAdministrationRoute(0).Name

    End Function

    ''' <summary>
    ''' Returns the allergy's name, or an empty string when the id is unknown.
    ''' </summary>
    Public Function getLibelleClasse(ByVal numClasse As Integer, ByVal flgPasEnr As Boolean) As String Implements Vidal_interface.getLibelleClasse
        Dim a As Allergy
        a = vapi.GetService(Of AllergyService).SearchById(numClasse)
        If a Is Nothing Then
            Return ""
        Else
            Return a.Name
        End If
    End Function

    ''' <summary>
    ''' The first character of CodeClasse is dropped before the product lookup, as in
    ''' CalculClasseAllergiePatient; an unknown product gives an empty string.
    ''' </summary>
    Public Function getLibelleClasseMedicament(ByVal CodeClasse As String) As String Implements Vidal_interface.getLibelleClasseMedicament
        Dim p As Product
        p = vapi.GetService(Of ProductService).SearchById(Mid(CodeClasse, 2))

        If p Is Nothing Then
            Return ""
        Else
            Return p.Name
        End If
    End Function

    ''' <summary>
    ''' Same lookup as getLibelleClasseMedicament, including the dropped first character.
    ''' </summary>
    Public Function getLibelleClasseMedicamentDeNum(ByVal numClasse As String) As String Implements Vidal_interface.getLibelleClasseMedicamentDeNum
        Return getLibelleClasseMedicament(numClasse)
    End Function

    ''' <summary>
    ''' The code is converted with CInt before the molecule lookup, so it must be numeric; an
    ''' unknown molecule gives an empty string.
    ''' </summary>
    Public Function getLibelleAllergieSubstance(ByVal CodeSubstance As String) As String Implements Vidal_interface.getLibelleAllergieSubstance
        Dim m As Molecule
        m = vapi.GetService(Of MoleculeService).SearchById(CInt(CodeSubstance))
        If m Is Nothing Then
            Return ""
        Else
            Return m.Name
        End If
    End Function

    Public Function getLibelleSubstance(ByVal CodeSubstance As String, ByVal flgPasEnr As Boolean) As String Implements Vidal_interface.getLibelleSubstance
        Dim molecule As Molecule = vapi.GetService(Of MoleculeService).SearchById(CInt(CodeSubstance))
        If molecule Is Nothing Then
            Return ""
        Else
            Return molecule.Name
        End If
    End Function
    Public Function getLibelleUnite(ByVal NumUniteQuantite As Integer) As String Implements Vidal_interface.getLibelleUnite

        Return ""

    End Function

    ''' <summary>
    ''' The number is turned into text and its first digit dropped, so 13456 looks up pack 3456.
    ''' </summary>
    Public Function getLibelleClasseUVAllergie(ByVal NumClasse As Integer) As String Implements Vidal_interface.getLibelleClasseUVAllergie
        Dim pack As Pack = vapi.GetService(Of PackService).SearchById(Mid(CStr(NumClasse), 2))
        If pack Is Nothing Then
            Return ""
        Else
            Return pack.Name
        End If
    End Function

    ''' <summary>
    ''' Returns a new list on each call. The six labels before "MEDICAMENT AJOUTE" are in the same
    ''' order as the product types that the two name searches add for FlgClasseSemp(0) to
    ''' FlgClasseSemp(5).
    ''' </summary>
    Public Function getListeLibelleClasseSemp() As System.Collections.Generic.List(Of String) Implements Vidal_interface.getListeLibelleClasseSemp
        Dim M = New List(Of String)
        M.Add("SPECIALITES HUMAINES")
        M.Add("DIETETIQUES")
        M.Add("HOMEOPATHIE")
        M.Add("PARAPHARMACIE")
        M.Add("ACCESSOIRES")
        M.Add("DIVERS")
        M.Add("MEDICAMENT AJOUTE")
        Return M

    End Function

    ''' <summary>
    ''' Pack name by CIP, or an empty string when no pack matches.
    ''' </summary>
    Public Function getLibelleMedicamentDeCIP(ByVal cip As String) As String Implements Vidal_interface.getLibelleMedicamentDeCIP
        Dim pack As Pack = vapi.GetService(Of PackService).SearchByCip(cip)
        If pack Is Nothing Then
            Return ""
        Else
            Return pack.Name
        End If
    End Function

    ''' <summary>
    ''' Looks the code up as a UCD id and returns the UCD name, or an empty string.
    ''' </summary>
    Public Function getLibelleMedicamentDeCodeSpecialite(ByVal codeSpecialite As String) As String Implements Vidal_interface.getLibelleMedicamentDeCodeSpecialite
        Dim ucd As Ucd = vapi.GetService(Of UcdService).SearchById(codeSpecialite)
        If ucd Is Nothing Then
            Return ""
        Else
            Return ucd.Name
        End If
    End Function

    ''' <summary>
    ''' Uses NumUv, the product id set by MajUvDansMedicament, to find the common name group and
    ''' return its MedicaBaseCode.
    ''' </summary>
    Public Function getCodeMedicamentVirtuel(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament) As String Implements Vidal_interface.getCodeMedicamentVirtuel
        Dim commonNameGroup As CommonNameGroup = vapi.GetService(Of CommonNameGroupService).SearchByProductId(Medicament.NumUv)
        If commonNameGroup Is Nothing Then
            Return ""
        Else
            Return commonNameGroup.MedicaBaseCode
        End If
    End Function

    Public Function AjouteClasseAllergieDeSubstance(ByVal CodeSubstance As String, ByVal libelle As String, ByVal NiveauClasse As Short, ByRef NbClasseAllergie As Integer, ByRef ClasseAllergie() As bascommun.TypeClasse) As Boolean Implements Vidal_interface.AjouteClasseAllergieDeSubstance


    End Function

    Public Function getBaseInfosMed(ByRef medicament As BBasFrmOrdonnance.TypeMedicament, ByVal n As Integer, ByVal FlgPassageMedEnVersion8 As Boolean) As Boolean Implements Vidal_interface.getBaseInfosMed


    End Function

    ''' <summary>
    ''' Fetches one posology unit by number through the list-based service call, returning Nothing
    ''' when the list is empty.
    ''' </summary>
    Private Function getPosologyUnitById(ByVal numUnite As Integer) As PosologyUnit
        Dim l As List(Of Integer) = New List(Of Integer)()
        l.Add(numUnite)
        Dim posologyUnitList As PosologyUnitList = vapi.GetService(Of PosologyService).GetPosologyUnitsByIds(l)
        If posologyUnitList.Count > 0 Then
            Dim posoUnit As PosologyUnit = posologyUnitList(0)
            Return posoUnit
        Else
            Return Nothing
        End If
    End Function
    Public Function getInfosLPP(ByRef CodeRegroupement As String, ByRef prix As Single, ByRef prixBase As Single, ByRef codeLPP As String) As String Implements Vidal_interface.getInfosLPP

        Return ""

    End Function

    ''' <summary>
    ''' Treats NumMed as a pack id. Prices come from the pack, and the code and name come from the
    ''' first LPPR entry of that pack, which must exist.
    ''' </summary>
    Public Function getInfosLppNum(ByVal NumMed As Integer, ByRef prix As Single, ByRef prixBase As Single, ByRef codeLPP As String) As String Implements Vidal_interface.getInfosLppNum

        Dim pack As Pack = vapi.GetService(Of PackService).SearchById(NumMed)
        prix = pack.UcdPrice
        prixBase = pack.RefundingBase

        Dim lpprList As LpprList = vapi.GetService(Of LpprService).SearchByPackId(NumMed)
        codeLPP = lpprList(0).Code
        Return lpprList(0).Name

    End Function

    Public Function getInfosSemp(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As Boolean Implements Vidal_interface.getInfosSemp

    End Function

    ''' <summary>
    ''' Counts the contraindications between the medication's product (NumUv) and the patient's
    ''' pathology classes. Each match adds one line of the form "contraindication : medication
    ''' &lt;=&gt; CIM-10 name". The count and text are stored in slot 2 and the count is returned.
    ''' </summary>
    Public Function CalculInteractionPatho(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As bascommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPatho

        libelle = ""
        Dim listUv As List(Of Integer) = New List(Of Integer)()
        listUv.Add(Medicament.NumUv)
        Dim i As Short
        Dim listClassePatho As List(Of Integer) = New List(Of Integer)()
        ' With no pathology classes, the id list is empty and whatever the service returns for it
        ' decides the count.
        For i = 0 To patient.NbClassePatho - 1
            listClassePatho.Add(patient.ClassePatho(i).NumClasse)
        Next
        Dim contraIndicationCoups As ContraIndicationCim10CoupleList = vapi.GetService(Of ContraIndicationService).SearchContraIndicationCim10CoupleByIds(listUv, listClassePatho)
        For Each contraCouple As ContraIndicationCim10Couple In contraIndicationCoups
            CalculInteractionPatho += 1
            libelle &= contraCouple.ContraIndication.Name
            libelle &= " : " & Medicament.LibellePublicMed & " <=> " & contraCouple.Cim10.Name
            libelle &= vbCrLf
        Next
        ' Slot 2 of Interaction_Renamed and LibelleInteraction holds the pathology result; it is
        ' overwritten on each call.
        Medicament.Interaction_Renamed(2) = CalculInteractionPatho
        Medicament.LibelleInteraction(2) = libelle
        Return CalculInteractionPatho
    End Function

    ''' <summary>
    ''' Checks the product against the patient's physiological data (birth date, weight,
    ''' breastfeeding, amenorrhoea, creatinine clearance, sex). Precautions and contraindications
    ''' each count one and add a line, and the total goes into slot 3.
    ''' </summary>
    Public Function CalculInteractionPhysio(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As bascommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPhysio

        Dim listUv As List(Of Integer) = New List(Of Integer)()
        listUv.Add(Medicament.NumUv)
        ' The breastfeeding value in weeks becomes the Breastfeeding code: 0 stays 0, above 0 up
        ' to 1 gives 1, above 1 gives 2. For example, 0.5 weeks gives 1 and 3 weeks gives 2.
        Dim newpatient As Breastfeeding = 0
        If (patient.Allaitement > 0) Then
            If (patient.Allaitement <= 1) Then
                newpatient = 1
            Else
                newpatient = 2
            End If
        End If

        libelle = ""
        ' Only sexe = 1 or 4 is sent as MALE. Every other value, including 0, is sent as FEMALE.
        Dim precautionList As ProductPrecautionEppList = vapi.GetService(Of PrecautionService).SearchByProductIdsAndEpp(listUv, patient.DateNaissance, patient.Poids, newpatient, patient.Amenorrhee, patient.ClairanceCreatinine, IIf(patient.sexe = 1 Or patient.sexe = 4, VidalAPI.Domain.Gender.MALE, VidalAPI.Domain.Gender.FEMALE))
        Dim precautionCouple As PrecautionEPPCouple
        ' A precaution adds a second line only when its comment has text.
        For Each precautionCouple In precautionList.PrecautionEppCouples
            CalculInteractionPhysio += 1
            libelle &= Medicament.LibelleTraitement & " <=> " & precautionCouple.Precaution.Name & vbCrLf
            If precautionCouple.Precaution.Comment.Length > 0 Then
                libelle &= precautionCouple.Precaution.Comment & vbCrLf
            End If
        Next

        ' Contraindications use the same patient parameters and sex rule as the precautions.
        Dim contraIndicationList As ProductContraIndicationEppList = vapi.GetService(Of ContraIndicationService).SearchByProductsIdsAndEpp(listUv, patient.DateNaissance, patient.Poids, newpatient, patient.Amenorrhee, patient.ClairanceCreatinine, IIf(patient.sexe = 1 Or patient.sexe = 4, VidalAPI.Domain.Gender.MALE, VidalAPI.Domain.Gender.FEMALE))
        Dim contraIndicationCouple As ContraIndicationEPPCouple
        For Each contraIndicationCouple In contraIndicationList.ContraIndicationEPPCoupleList
            CalculInteractionPhysio += 1
            libelle &= Medicament.LibelleTraitement & " <=> " & contraIndicationCouple.ContraIndication.Name & vbCrLf
        Next

        ' Slot 3 holds the physiological result and is overwritten on each call.
        Medicament.Interaction_Renamed(3) = CalculInteractionPhysio
        Medicament.LibelleInteraction(3) = libelle
        Return CalculInteractionPhysio
    End Function

    ''' <summary>
    ''' Lists the physico-chemical interactions of the product with their comments and stores the
    ''' count and text in slot 10.
    ''' </summary>
    Public Function CalculInteractionPhysicoChimique(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPhysicoChimique

        libelle = ""
        Dim physicoChemicalInteractionCommentCoupleList As PhysicoChemicalInteractionCommentCoupleList = vapi.GetService(Of PhysicoChemicalInteractionService).SearchCommentByProductId(Medicament.NumUv)
        Dim physicochemicalinteractionCommentCouple As PhysicoChemicalInteractionCommentCouple
        For Each physicochemicalinteractionCommentCouple In physicoChemicalInteractionCommentCoupleList
            CalculInteractionPhysicoChimique += 1
            libelle &= "Interaction Physio-Chimique : " & Medicament.LibelleTraitement & " <=> " & physicochemicalinteractionCommentCouple.PhysicoChemicalInteraction.Name & vbCrLf
            libelle &= physicochemicalinteractionCommentCouple.Comment & vbCrLf
        Next
        Medicament.Interaction_Renamed(10) = CalculInteractionPhysicoChimique
        Medicament.LibelleInteraction(10) = libelle
        Return CalculInteractionPhysicoChimique

    End Function

    ''' <summary>
    ''' Sends every product of the prescription to the redundancy service. Each redundant couple
    ''' found is counted on the medication at iMedicament, in slot 7. Slot 7 is added to, not reset,
    ''' so its count and text build up across calls.
    ''' </summary>
    Public Function CalculInteractionSubstances(ByRef Ordonnance As BBasFrmOrdonnance.TypeOrdonnance, ByRef iMedicament As Short, ByRef FlgComparaisonSuivantSeulement As Boolean) As Short Implements Vidal_interface.CalculInteractionSubstances

        Dim listUv As List(Of Integer) = New List(Of Integer)()
        Dim i As Short
        For i = 0 To Ordonnance.NbMedicament - 1
            listUv.Add(Ordonnance.Medicament(i).NumUv)
        Next

        ' All NumUv values of the prescription go into one request, including the medication being
        ' checked.
        Dim redundantInteractionCoupleList As RedundantInteractionCoupleList = vapi.GetService(Of RedundantInteractionService).SearchRedundantInteractionByProductIds(listUv)

        If redundantInteractionCoupleList Is Nothing Then
            CalculInteractionSubstances = 0
        Else
            Dim redundantInteractionCouple As RedundantInteractionCouple
            For Each redundantInteractionCouple In redundantInteractionCoupleList
                CalculInteractionSubstances += 1
                ' Each couple adds one to slot 7 and a line naming the other product and the
                ' shared active substance.
                Ordonnance.Medicament(iMedicament).Interaction_Renamed(7) = Ordonnance.Medicament(iMedicament).Interaction_Renamed(7) + 1
                Dim libelle As String
                libelle = Ordonnance.Medicament(iMedicament).LibelleTraitement
                libelle &= " <==> "
                libelle &= redundantInteractionCouple.ProductB.PrescriptionName
                libelle &= "   ( Substance Active : " & redundantInteractionCouple.RedundantMolecule.Name & " )"
                Ordonnance.Medicament(iMedicament).LibelleInteraction(7) = Ordonnance.Medicament(iMedicament).LibelleInteraction(7) & libelle & vbCrLf
            Next
        End If

    End Function

    ''' <summary>
    ''' Lists the food interactions of the product with their comments. The count and text go into
    ''' slot 11, and the count is returned.
    ''' </summary>
    Public Function CalculInteractionAlimentaire(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionAlimentaire

        CalculInteractionAlimentaire = 0
        libelle = ""
        Dim foodInteractionCommentCoupleList As FoodInteractionCommentCoupleList = vapi.GetService(Of FoodInteractionService).SearchByProductId(Medicament.NumUv)
        Dim foodInteractionCommentCouple As FoodInteractionCommentCouple
        For Each foodInteractionCommentCouple In foodInteractionCommentCoupleList
            CalculInteractionAlimentaire += 1
            libelle &= "Interaction Alimentaire : " & Medicament.LibelleTraitement & " <=> " & foodInteractionCommentCouple.FoodInteraction.Name & vbCrLf
            libelle &= foodInteractionCommentCouple.Comment & vbCrLf
            libelle &= vbCrLf
        Next
        ' The abstracts reference is only added when at least one interaction was found; for
        ' example, a CodeSpecialiteGlobalPourAbstract of 5678 produces "(5678 - 0 - 11)".
        If libelle <> "" Then
            libelle &= "      Détails dans les Abstracts" & " (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - " & "0" & " - " & CStr(11) & ")" & vbCrLf & vbCrLf
        End If

        Medicament.Interaction_Renamed(11) = CalculInteractionAlimentaire
        Medicament.LibelleInteraction(11) = libelle
        Return CalculInteractionAlimentaire

    End Function

    ''' <summary>
    ''' Checks every pair of medications in the prescription at LOW severity and above. Each couple
    ''' found is recorded on its first product's medication in slot 0. Slot 0 is added to without
    ''' being cleared, so the caller resets it before a fresh check.
    ''' </summary>
    Public Sub CalculInteractionEntreTousMedicaments(ByRef OrdonnanceTotal As BBasFrmOrdonnance.TypeOrdonnance) Implements Vidal_interface.CalculInteractionEntreTousMedicaments

        Dim listUv As List(Of Integer) = New List(Of Integer)()

        Dim i As Short
        For i = 0 To OrdonnanceTotal.NbMedicament - 1
            listUv.Add(OrdonnanceTotal.Medicament(i).NumUv)
        Next
        ' A Nothing result leaves every medication unchanged.
        Dim interactionResult As InteractionResult = vapi.GetService(Of InteractionService).SearchInteractionCouplesForProductIds(listUv, InteractionSeverityType.LOW)
        If interactionResult Is Nothing Then Exit Sub
        Dim interactionCouple As InteractionCouple
        For Each interactionCouple In interactionResult.InteractionCoupleList

            Dim libelle As String = ""
            libelle &= interactionCouple.ProductA.Name
            libelle &= " <==> "
            libelle &= interactionCouple.ProductB.Name & vbCrLf
            libelle &= "    - " & interactionCouple.PrecautionComment & ": "
            libelle &= interactionCouple.DrugInteractionClassA.Name
            libelle &= " + "
            libelle &= interactionCouple.DrugInteractionClassB.Name & vbCrLf
            libelle &= "      " & interactionCouple.RiskComment & vbCrLf
            libelle &= vbCrLf

            ' IndexOf maps each product id back to its prescription position. When the same
            ' product appears twice, the first position receives the interaction.
            Dim i1 As Integer = listUv.IndexOf(interactionCouple.ProductA.Id)
            Dim i2 As Integer = listUv.IndexOf(interactionCouple.ProductB.Id)

            ' Only ProductA's medication is counted and given the text, so a couple shows up once
            ' rather than on both medications.
            OrdonnanceTotal.Medicament(i1).Interaction_Renamed(0) = OrdonnanceTotal.Medicament(i1).Interaction_Renamed(0) + 1

            OrdonnanceTotal.Medicament(i1).LibelleInteraction(0) = OrdonnanceTotal.Medicament(i1).LibelleInteraction(0) & libelle
            ' The abstracts reference pairs both medications' codes with 0, for example "(5678 -
            ' 9012 - 0)".
            OrdonnanceTotal.Medicament(i1).LibelleInteraction(0) = OrdonnanceTotal.Medicament(i1).LibelleInteraction(0) & "      Détails dans les Abstracts" & " (" & OrdonnanceTotal.Medicament(i1).CodeSpecialiteGlobalPourAbstract & " - " & OrdonnanceTotal.Medicament(i2).CodeSpecialiteGlobalPourAbstract & " - " & CStr(0) & ")" & vbCrLf & vbCrLf
        Next

    End Sub

    ''' <summary>
    ''' Turns a stored frequency number into a VidalAPI frequency type. The decimal read from db_med
    ''' through SQL.SelChampAvecNum is matched against fixed values.
    ''' </summary>
    Private Function getUniteFrequence(ByVal numUniteFrequence As Integer) As PosologyFrequencyType

        Dim valeur As Double = SQL.SelChampAvecNum(db_med, "PosoFrequence", "UniteJour", numUniteFrequence, False, False)
        ' Cases are tried in order, so 0.0416 gives BY_HOUR before the "< 1" case catches every
        ' other value below 1, zero included. A value such as 3 or 14 matches no case and the
        ' function returns the enum's default value.
        Select Case valeur
            Case 0.0416
                Return PosologyFrequencyType.BY_HOUR
            Case Is < 1
                Return PosologyFrequencyType.BY_LESS_THAN_A_DAY
            Case 1
                Return PosologyFrequencyType.BY_DAY
            Case 2
                Return PosologyFrequencyType.BY_TWO_OR_MORE_DAY
            Case 7
                Return PosologyFrequencyType.BY_WEEK
            Case 30.5
                Return PosologyFrequencyType.BY_MONTH
        End Select
    End Function

    ''' <summary>
    ''' French label for a frequency type; BY_LESS_THAN_A_DAY, BY_TWO_OR_MORE_DAY and any other type
    ''' give an empty string.
    ''' </summary>
    Private Function getLibelleFrequence(ByVal poso As PosologyFrequencyType) As String
        Select Case poso
            Case PosologyFrequencyType.BY_HOUR
                Return "par heure"
            Case PosologyFrequencyType.BY_DAY
                Return "par jour"
            Case PosologyFrequencyType.BY_WEEK
                Return "par semaine"
            Case PosologyFrequencyType.BY_MONTH
                Return "par mois"
            Case PosologyFrequencyType.BY_YEAR
                Return "par an"
        End Select
        Return ""

    End Function

    ''' <summary>
    ''' Checks every dose (Prise) of every posology line against the dose limits for the patient,
    ''' one service call per dose. Each recognised alert adds one to the result and a French line.
    ''' The text is then wrapped with a header and an abstracts reference, and stored with the count
    ''' in slot 6. libelle is not cleared first, so text passed in by the caller stays in front of
    ''' the alert lines.
    ''' </summary>
    Public Function CalculInteractionPosologie(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As bascommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPosologie

        Dim RetourFx As Short = 0

        '
        ' Analyse de la posologie
        '
        Dim i, j As Short
        For i = 0 To Medicament.Posologie.NbPoso - 1
            For j = 0 To Medicament.Posologie.poso(i).NbPrise - 1
                Dim listUv As List(Of Integer) = New List(Of Integer)()
                Dim listVoie As List(Of Integer) = New List(Of Integer)()

                ' The age text has its dot turned into a comma before CSng, so "2.5" reads as 2.5
                ' where the comma is the decimal separator.
                Dim s As String = patient.age.Replace(".", ",")
                Dim A As Single = CSng(s)
                ' The number of doses sent is QuantitePrise times FrequencePrise: 2 units 3 times
                ' gives 6. The frequency type comes from getUniteFrequence, QuantiteTotalePrise is
                ' sent as a duration in days, and the sex follows the same rule as
                ' CalculInteractionPhysio.
                Dim pagedPosologyAlertList As PosologyAlertList = vapi.GetService(Of PosologyService).CheckNumberOfDoseForProductIdIndicationIdsRouteIds(Medicament.NumUv, Medicament.Posologie.poso(i).Prise(j).QuantitePrise * Medicament.Posologie.poso(i).Prise(j).FrequencePrise, Medicament.Posologie.poso(i).Prise(j).NumUniteQuantite, False, Medicament.Posologie.poso(i).Prise(j).FrequencePrise, getUniteFrequence(Medicament.Posologie.poso(i).Prise(j).NumUniteFrequence), 0, Medicament.Posologie.poso(i).Prise(j).QuantiteTotalePrise, VidalAPI.Domain.DurationType.DAY, 0, VidalAPI.Domain.DurationType.NONE, 0, VidalAPI.Domain.DurationType.NONE, IIf(patient.sexe = 1 Or patient.sexe = 4, VidalAPI.Domain.Gender.MALE, VidalAPI.Domain.Gender.FEMALE), A, patient.Poids, patient.taille, patient.ClairanceCreatinine, VidalAPI.Domain.HepaticInsufficiency.NO, listUv, listVoie)
                For Each alerts As PosologyAlert In pagedPosologyAlertList
                    Dim [Lib] As String = ""

                    ' Alert types not listed here leave [Lib] empty and are neither counted nor
                    ' shown.
                    Select Case alerts.Type
                        Case PosologyAlertType.UNITARY_DOSE_MAX_OVER
                            [Lib] = "   La Posologie: "" " & Medicament.Posologie.poso(i).Prise(j).LibellePrise & """" & " est supérieure à la Dose Maximum: """ & alerts.NumberOfDoseLimit.Value & " " & alerts.NumberOfDoseLimit.Unit.Name & " " & getLibelleFrequence(alerts.NumberOfDoseLimit.FrequencyType.Type) & """"

                        Case PosologyAlertType.FREQUENCY_MIN_UNDER
                            [Lib] = "   La Prise: "" " & Medicament.Posologie.poso(i).Prise(j).LibellePrise & """" & " est inférieure à la Prise Minimum: """ & alerts.NumberOfDoseLimit.Value & " " & alerts.NumberOfDoseLimit.Unit.Name & " " & getLibelleFrequence(alerts.NumberOfDoseLimit.FrequencyType.Type) & """"

                        Case PosologyAlertType.FREQUENCY_MAX_OVER
                            [Lib] = "   La Prise: "" " & Medicament.Posologie.poso(i).Prise(j).LibellePrise & """" & " est supérieure à la Prise Maximum: """ & alerts.NumberOfDoseLimit.Value & " " & alerts.NumberOfDoseLimit.Unit.Name & " " & getLibelleFrequence(alerts.NumberOfDoseLimit.FrequencyType.Type) & """"

                        Case PosologyAlertType.PRESCRIPTION_DURATION_MIN_UNDER
                            [Lib] = "   La Durée dans la Posologie: "" " & Medicament.Posologie.poso(i).LibellePoso & """" & " est inférieure à la Durée Minimum: """ & " " & alerts.DurationLimit.Value & " """

                        Case PosologyAlertType.PRESCRIPTION_DURATION_MAX_OVER
                            [Lib] = "   La Durée dans la Posologie: "" " & Medicament.Posologie.poso(i).LibellePoso & """" & " est supérieure à la Durée Maximum: """ & " " & alerts.DurationLimit.Value & " """

                        Case PosologyAlertType.ABSOLUTE_PRESCRIPTION_DURATION_MIN_UNDER
                            [Lib] = "   La Durée Absolue dans la Posologie: "" " & Medicament.Posologie.poso(i).LibellePoso & """" & " est inférieure à la Durée Absolue Minimum: """ & " " & alerts.DurationLimit.Value & " """

                        Case PosologyAlertType.ABSOLUTE_PRESCRIPTION_DURATION_MAX_OVER
                            [Lib] = "   La Durée Absolue dans la Posologie: "" " & Medicament.Posologie.poso(i).LibellePoso & """" & " est supérieure à la Durée Absolue Maximum: """ & " " & alerts.DurationLimit.Value & " """
                        Case PosologyAlertType.PRESCRIPTION_YEAR_DURATION_OVER
                            [Lib] = "   La Durée total de la prescription ne peut pas dépasser 1 an"
                    End Select

                    If [Lib].Length > 0 Then
                        RetourFx += 1
                        libelle &= [Lib] & vbCrLf
                    End If
                Next alerts

            Next j
        Next i

        ' The header and the abstracts line are written even when no alert was found, so slot 6
        ' always holds some text after this call. The alert lines go through
        ' baschaine.MiseEnFormeChaine with 3.
        libelle = "Médicament: " & Medicament.LibelleTraitement & "   ( Date Maj: " & CStr(Medicament.DateMaj) & " )" & vbCrLf & baschaine.MiseEnFormeChaine(libelle, 3) & vbCrLf
        libelle &= "      Détails dans les Abstracts" & " (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - " & "0" & " - " & CStr(6) & ")" & "   ( Date Maj: " & CStr(Medicament.DateMaj) & " )" & vbCrLf & vbCrLf

        Medicament.Interaction_Renamed(6) = RetourFx
        Medicament.LibelleInteraction(6) = libelle

        Return RetourFx
    End Function


    ''' <summary>
    ''' Computes the number of boxes and the price for a quantity. CodeProduit is read as a pack id.
    ''' Both prices start at 0 and remain 0 when the pack is unknown.
    ''' </summary>
    Public Sub CalculPrixProduit(ByRef CodeProduit As String, ByRef NbUcd As Single, ByRef prix As Single, ByRef PrixRmbt As Single, ByRef NbBoiteCalcule As Integer) Implements Vidal_interface.CalculPrixProduit

        prix = 0
        PrixRmbt = 0

        Dim pack As Pack = vapi.GetService(Of PackService).SearchById(CInt(CodeProduit))
        If pack IsNot Nothing Then
            If pack.Dose > 0 Then
                ' The number of boxes is rounded up: 45 units in boxes of 30 give Floor(1.5 +
                ' 0.999999) = 2, and exactly 60 give Floor(2.999999) = 2.
                NbBoiteCalcule = Math.Floor(NbUcd / pack.Dose + 0.999999)
            Else
                ' A pack without a dose gives 0 boxes and therefore a price of 0.
                NbBoiteCalcule = 0
            End If

            ' Both the price and the refund price are the UCD price times the number of boxes.
            prix = pack.UcdPrice * NbBoiteCalcule
            PrixRmbt = pack.UcdPrice * NbBoiteCalcule
        End If
    End Sub

    ''' <summary>
    ''' Fills one combo of a cascade of ATC combos. Level 0 lists the children of the ATC root. Any
    ''' other level lists the children of the item selected in the previous combo.
    ''' </summary>
    Public Sub InitCClasse(ByRef tcclasse() As Object, ByRef iClasse As Short) Implements Vidal_interface.InitCClasse
        Dim tclasse As Object
        tclasse = tcclasse(iClasse)
        tclasse.Items.Clear()
        tclasse.Text = ""

        Dim num As Integer
        If iClasse > 0 Then
            ' The current combo is cleared before this test, so with no selection above, it is
            ' left empty.
            If tcclasse(iClasse - 1).SelectedIndex = -1 Then
                Exit Sub
            End If
            ' The ATC id is read back from the item data of the previous combo's selection.
            num = GetItemData(tcclasse(iClasse - 1), CInt(tcclasse(iClasse - 1).SelectedIndex))
        Else
            num = vapi.GetService(Of AtcService).GetRootNode.Id
        End If
        Dim children As AtcList = vapi.GetService(Of AtcService).GetChildren(num)

        For i As Short = 0 To children.Count - 1
            Dim c As Atc = children(i)
            ' Each item shows "code - name" and carries the ATC id, which the next level reads
            ' through GetItemData.
            tclasse.Items.Add(New ListBoxItem(c.Code & " - " & c.Name, c.Id))
        Next i
        tclasse = Nothing
    End Sub

    ''' <summary>
    ''' Returns the ATC id only when the name matches exactly one class; no match or several matches
    ''' give -1.
    ''' </summary>
    Public Function getIdForAtcClass(ByVal atcName As String) As Integer Implements Vidal_interface.getIdForAtcClass
        Dim mesAtcs As AtcList = vapi.GetService(Of AtcService).SearchByName(atcName)
        If mesAtcs.Count = 1 Then
            Return mesAtcs(0).Id
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Reads four stored physiological values (weight, amenorrhoea date, breastfeeding date,
    ''' creatinine clearance) into the patient, using NumVarPhysio(1) to (4) in turn. Each value is
    ''' skipped when its text is empty.
    ''' </summary>
    Public Sub initPatientPhysio(ByRef patient As bascommun.TypePatient) Implements Vidal_interface.initPatientPhysio

        Dim kp, k As Short

        Dim PhysReal As String = ""
        ' db_var is opened on first use only.
        If db_var Is Nothing Then
            BaseUtil.OuvertureBase(db_var, NomCompletBaseVar, False, False, False, "")
        End If
        Dim num_var As Integer = calcul_num_var_ext(9, NumVarPhysio(1))

        PhysReal = CStr(BasSysteme.RemplaceNull(valeur_variable(num_var, Nothing), ""))

        If PhysReal <> "" Then
            ' A weight text that cannot be parsed leaves Poids unchanged instead of raising.
            On Error Resume Next
            patient.Poids = ExtrNum(PhysReal, 0)
            On Error GoTo 0
            patient.SPoids = patient.Poids

            ' Trailing zeros after the comma are trimmed from the weight text, so "72,500" becomes
            ' "72,5".
            kp = InStr(patient.SPoids, ",")
            If kp > 0 Then
                For k = Len(patient.SPoids) To kp Step -1
                    If Mid(patient.SPoids, k, 1) <> "0" Then
                        Exit For
                    Else
                        patient.SPoids = Mid(patient.SPoids, 1, k - 1)
                    End If
                Next
            End If

            patient.DatePoids = Extr(PhysReal, 0)
        End If

        num_var = calcul_num_var_ext(9, NumVarPhysio(2))

        PhysReal = CStr(BasSysteme.RemplaceNull(valeur_variable(num_var, Nothing), ""))

        ' Only sexe 2 and 3 get the amenorrhoea and breastfeeding dates, even though sexe 5 also
        ' maps to "F" below.
        If PhysReal <> "" And (patient.sexe = 2 Or patient.sexe = 3) Then
            patient.DateAmenorrhee = Extr(PhysReal, 0)
            ' Whole days between today (sDateJour) and the date, divided by 7, give weeks: 70 days
            ' give 10.
            patient.Amenorrhee = ((CDate(sDateJour).ToOADate - patient.DateAmenorrhee.ToOADate) / 7)
            ' More than 1000 weeks is treated as no value and reset to 0.
            If patient.Amenorrhee > 1000 Then
                patient.Amenorrhee = 0
            End If
        End If

        num_var = calcul_num_var_ext(9, NumVarPhysio(3))

        PhysReal = CStr(BasSysteme.RemplaceNull(valeur_variable(num_var, Nothing), ""))

        If PhysReal <> "" And (patient.sexe = 2 Or patient.sexe = 3) Then
            patient.DateAllaitement = Extr(PhysReal, 0)
            patient.Allaitement = ((CDate(sDateJour).ToOADate - patient.DateAllaitement.ToOADate) / 7)
            If patient.Allaitement > 1000 Then
                patient.Allaitement = 0
            End If
        End If

        num_var = calcul_num_var_ext(9, NumVarPhysio(4))

        PhysReal = CStr(BasSysteme.RemplaceNull(valeur_variable(num_var, Nothing), ""))

        If PhysReal <> "" Then

            patient.ClairanceCreatinine = ExtrNum(PhysReal, 0)
            patient.DateClairanceCreatinine = Extr(PhysReal, 0)
        End If

        ' Values outside 0 to 5 reach StopDev.
        Dim asex As String = ""
        Select Case patient.sexe
            Case 0
                asex = ""
            Case 1, 4
                asex = "M"
            Case 2, 3, 5
                asex = "F"
            Case Else

                StopDev("")

        End Select
    End Sub

    ''' <summary>
    ''' Product search by name with the default options, filling eventSender.
    ''' </summary>
    Public Sub ajoutListeProduitsPourLibelle(ByRef eventSender As Object, ByVal s As String) Implements Vidal_interface.ajoutListeProduitsPourLibelle
        RechercheProduitParLibelle(s, eventSender, 0, 0, False, Nothing, 0, True)
    End Sub

    ''' <summary>
    ''' Substance search by name with no record count and no cap.
    ''' </summary>
    Public Sub ajoutListeSubstancePourLibelle(ByRef eventSender As Object, ByVal s As String) Implements Vidal_interface.ajoutListeSubstancePourLibelle
        RechercheSubstanceParLibelle(s, eventSender, 0, 0)
    End Sub

    ''' <summary>
    ''' The search text is not used: the first page of up to 400 routes is added in full, each
    ''' carrying its route id.
    ''' </summary>
    Public Sub ajoutListeVoiePourLibelle(ByRef eventSender As Object, ByVal s As String) Implements Vidal_interface.ajoutListeVoiePourLibelle

        Dim pagedResult As PagedResultRoute = vapi.GetService(Of AdministrationRouteService).GetAllRoutes(1, 400)
        Dim r As Route
        For Each r In pagedResult.Result
            Dim iIdx As Integer
            iIdx = eventSender.items.add(r.Name)
            SetItemData(eventSender, iIdx, r.Id)
        Next

    End Sub

    ''' <summary>
    ''' The number comes back as text, unchanged.
    ''' </summary>
    Public Function getCodeClasseUVAllergie(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseUVAllergie
        Return CStr(numClasse)
    End Function

    Public Function getCodeClasseMedicament(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseMedicament
        Return CStr(numClasse)
    End Function

    Public Function getCodeClasseSubstance(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseSubstance
        Return CStr(numClasse)
    End Function

    Public Sub ajoutElementCache(ByVal n As Integer, ByVal reqValue As Boolean) Implements Vidal_interface.ajoutElementCache


    End Sub

    ''' <summary>
    ''' Adds the first level of the CIM-10 tree under the given node. Each key is "r" plus the
    ''' CIM-10 id, which OpenNodePathologie reads back.
    ''' </summary>
    Public Sub addNodesPathologie(ByRef no As Windows.Forms.TreeNode) Implements Vidal_interface.addNodesPathologie
        Dim rootCimNode = vapi.GetService(Of Cim10Service).GetRootNode()
        Dim allsRoot = vapi.GetService(Of Cim10Service).GetChildren(rootCimNode.Id)
        If allsRoot Is Nothing Then Exit Sub
        If allsRoot.Count = 0 Then
            Exit Sub
        End If
        For Each cim10 As Cim10 In allsRoot
            no.Nodes.Add("r" & cim10.Id, cim10.Name)
        Next
    End Sub

    ''' <summary>
    ''' Drops the "r" from the key to get the CIM-10 id, then adds the children under the first node
    ''' found with that key.
    ''' </summary>
    Public Sub OpenNodePathologie(ByVal key As String, ByRef patho As Windows.Forms.TreeView) Implements Vidal_interface.OpenNodePathologie
        Dim m As Cim10List = vapi.GetService(Of Cim10Service).GetChildren(CInt(Mid(key, 2)))

        If m Is Nothing Then Exit Sub
        If m.Count = 0 Then
            Exit Sub
        End If
        For Each m0 As Cim10 In m
            patho.Nodes.Find(key, True)(0).Nodes.Add("r" & m0.Id, m0.Name)
        Next
    End Sub
    ''' <summary>
    ''' Adds a "s" search node listing the CIM-10 entries whose names match the text. mems is set to
    ''' the search text on entry, so the test below only requires at least 3 characters.
    ''' </summary>
    Public Sub RechercheNodesPathologie(ByRef SRecherche As String, ByRef mems As String, ByRef no As Windows.Forms.TreeNode, ByRef patho As Windows.Forms.TreeView) Implements Vidal_interface.RechercheNodesPathologie

        mems = SRecherche
        Dim m As Cim10List = vapi.GetService(Of Cim10Service).SearchByName(SRecherche)

        If m Is Nothing Then Exit Sub
        If m.Count = 0 Then
            Exit Sub
        End If
        If mems = SRecherche And Len(SRecherche) >= 3 Then
            no = patho.Nodes.Add("s", "Recherche de la Pathologie avec ' " & SRecherche & " '")
            Dim m0 As Cim10
            For Each m0 In m
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' DoEvents lets other handlers run during the loop. If one of them changes the
                ' variable passed as mems, the loop stops adding results from the older search.
                If mems <> SRecherche Then Exit For
                patho.Nodes.Find(no.Name, True)(0).Nodes.Add("r" & m0.Id, m0.Name)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Passes the code to ProductService.SearchByCis and returns the product's Id.
    ''' </summary>
    Public Function getNumProduitParCIP(ByVal cip As String) As Integer Implements Vidal_interface.getNumProduitParCIP
        Return vapi.GetService(Of ProductService).SearchByCis(cip).Id
    End Function

    ''' <summary>
    ''' Finds packs linked to the LPP code, loads them into ppList and returns the product id of the
    ''' first pack, so the search must find at least one pack.
    ''' </summary>
    Public Function getNumProduitParLPP(ByVal lpp As Integer) As Integer Implements Vidal_interface.getNumProduitParLPP
        Dim listId As List(Of Integer) = New List(Of Integer)()

        Dim l As Lppr
        For Each l In ll
            listId.Add(lpp)
        Next

        Dim nbRecord As Integer = 400
        Dim pagedResult As PagedResultPackLpprCouple = vapi.GetService(Of PackService).SearchByLpprIds(listId, 1, nbRecord)

        Dim packLpprCouple As PackageLpprCouple
        listId.Clear()
        For Each packLpprCouple In pagedResult.Result
            listId.Add(packLpprCouple.Pack.Id)
        Next

        ppList = vapi.GetService(Of PackService).SearchByIds(listId)
        Return vapi.GetService(Of ProductService).SearchByPackId(ppList(0).Id).Id
    End Function

    ''' <summary>
    ''' Shows the product's document in the browser. The control is hidden first and shown again
    ''' only when a document is found; in that case the method returns True. An empty code or a
    ''' missing document leaves it hidden and returns False.
    ''' </summary>
    Public Function InitWebBrowser(ByRef CodeProduitGlobal As String, ByRef WebBrowser As Windows.Forms.WebBrowser, Optional ByRef id As Short = -1) As Boolean Implements Vidal_interface.InitWebBrowser

        InitWebBrowser = False

        WebBrowser.Visible = False
        ' A height stored in Tag, as text or as a number, is taken as twips and converted to
        ' pixels; an empty or zero Tag leaves the height unchanged.
        If TypeOf WebBrowser.Tag Is String Then
            If WebBrowser.Tag <> "" Then
                WebBrowser.Height = _TwipsToPixelsY(CSng(WebBrowser.Tag))
            End If
        ElseIf TypeOf WebBrowser.Tag Is Double Or TypeOf WebBrowser.Tag Is Single Then
            If WebBrowser.Tag <> 0 Then
                WebBrowser.Height = _TwipsToPixelsY(CSng(WebBrowser.Tag))
            End If
        End If

        If CodeProduitGlobal.Length > 0 Then
            Dim document As VidalAPI.Domain.Document = vapi.GetService(Of DocumentService).GetMonoForProductId(CodeProduitGlobal)
            If document IsNot Nothing Then
                WebBrowser.Navigate(New Uri(document.UrlAsString))
                WebBrowser.Visible = True
                ' The UI keeps pumping events until the page is at least Interactive, so the
                ' method only returns after the page can be used.
                While WebBrowser.ReadyState < WebBrowserReadyState.Interactive
                    Application.DoEvents()
                End While
                WebBrowser.Visible = True
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks the code up as a UCD id and returns that UCD's Code.
    ''' </summary>
    Public Function getCodeCIS_CodeSpecialiteGlobale(ByVal codeSpecialiteGlobale As String) As Integer Implements Vidal_interface.getCodeCIS_CodeSpecialiteGlobale
        Dim ucd As Ucd = vapi.GetService(Of UcdService).SearchById(codeSpecialiteGlobale)
        Return ucd.Code
    End Function

    ''' <summary>
    ''' Name of the first CIM-10 entry with the given code; at least one entry must match.
    ''' </summary>
    Public Function getCim10ParCode(ByVal code As String) As String Implements Vidal_interface.getCim10ParCode

        Dim mycimList As Cim10List
        mycimList = vapi.GetService(Of Cim10Service).SearchByCode(code)
        Return mycimList(0).Name

    End Function

    ''' <summary>
    ''' Id of the first CIM-10 entry with the given code; at least one entry must match.
    ''' </summary>
    Public Function getCim10Id(ByVal code As String) As Integer Implements Vidal_interface.getCim10Id
        Dim mycimList As Cim10List
        mycimList = vapi.GetService(Of Cim10Service).SearchByCode(code)
        Return mycimList(0).Id
    End Function

    ''' <summary>
    ''' Leading digit placed in front of ids in list item data. MajUvDansMedicament branches on the
    ''' same digits: 1 pack, 2 UCD, 3 common name group, 4 product.
    ''' </summary>
    Public Enum TypeProduit As Integer
        TYPE_PRODUIT_UV = 1
        TYPE_PRODUIT_SP = 2
        TYPE_PRODUIT_DC = 3
        TYPE_PRODUIT_PR = 4
    End Enum

#Region "RECHERCHE PRODUIT PAR LIBELLE"

    ''' <summary>
    ''' Product search by name that fills liste with product names. Each item's data is "4" followed
    ''' by the product id. The result is limited to the product types whose FlgClasseSemp flag is
    ''' set and to the first page of 400.
    ''' </summary>
    Public Sub RechercheProduitParLibelle(ByRef SRecherche As String,
                                          ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheProduitParLibelle

        ' All six market statuses are requested, so products with status REMOVED are listed too,
        ' marked with "*** NC ***".
        Dim marketStatusTR As VidalAPI.Domain.MarketStatus() = New VidalAPI.Domain.MarketStatus(5) {}

        marketStatusTR(0) = VidalAPI.Domain.MarketStatus.AVAILABLE_MARKETED_MARKETSTATUS
        marketStatusTR(1) = VidalAPI.Domain.MarketStatus.REMOVED_MARKETSTATUS
        marketStatusTR(2) = VidalAPI.Domain.MarketStatus.REMOVED_PHARMACOVIGILANCE_MARKETSTATUS
        marketStatusTR(3) = VidalAPI.Domain.MarketStatus.NEW_MARKETSTATUS
        marketStatusTR(4) = VidalAPI.Domain.MarketStatus.REMOVED_IN_LABSERVICE_MARKETSTATUS
        marketStatusTR(5) = VidalAPI.Domain.MarketStatus.REMOVED_NO_IN_LABSERVICE_MARKETSTATUS

        ' NONE is always the first entry. Each FlgClasseSemp flag that is set adds its product
        ' type, so the array length is 1 plus the number of flags set.
        Dim productTypeTR As VidalAPI.Domain.ProductType() = New VidalAPI.Domain.ProductType(0) {}
        productTypeTR(0) = VidalAPI.Domain.ProductType.NONE
        If FlgClasseSemp(0) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.PHARMACEUTICAL_PHARMACEUTICALFORM_PRODUCTTYPE
        End If
        If FlgClasseSemp(1) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.DIET_PRODUCTTYPE
        End If
        If FlgClasseSemp(2) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.HOMEOPATHY_PRODUCTTYPE
        End If
        If FlgClasseSemp(3) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.COSMETIC_PRODUCTTYPE
        End If
        If FlgClasseSemp(4) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.ACCESSORY_PRODUCTTYPE
        End If
        If FlgClasseSemp(5) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.DIVERS_PRODUCTTYPE
        End If

        ' With no flag set, only NONE is left and the search is skipped, leaving the list
        ' untouched.
        If productTypeTR.Length = 1 Then
            Exit Sub
        End If

        Dim NbRecPg As Integer = 400
        ' The search term is sent with a trailing "$". The paged result is kept in prp and its
        ' page in pList.
        prp = vapi.GetService(Of ProductService).SearchByNameWithPagedResult(SRecherche & "$", productTypeTR, marketStatusTR, 1, NbRecPg)
        If prp Is Nothing Then
            Exit Sub
        End If

        pList = prp.Result
        If pList.Count = 0 Then Exit Sub
        Dim ii As Integer
        Dim l As Product
        For Each l In pList
            Dim tlibelle As String
            tlibelle = l.Name
            If l.MarketStatus = VidalAPI.Domain.MarketStatus.REMOVED_MARKETSTATUS Then
                tlibelle = "   *** NC *** " & tlibelle
            End If

            ii = liste.items.add(tlibelle)

            ' Data is the TypeProduit digit followed by the id: product 123 becomes 4123, which
            ' MajUvDansMedicament splits back into TypeBase 4 and id 123.
            SetItemData(liste, ii, CInt(CStr(TypeProduit.TYPE_PRODUIT_PR) & CStr(l.Id)))

        Next

        ' nbRecord grows by the total number of items in the list, including any that were there
        ' before this call.
        nbRecord += liste.items.Count

    End Sub

#End Region

    ''' <summary>
    ''' Adds the contraindications found by name to the combo, each carrying its id.
    ''' </summary>
    Public Sub RechercheInteractionAlimentaire(ByRef comboInteraction As ComboBox, ByVal s As String) Implements Vidal_interface.RechercheInteractionAlimentaire

        Dim interaction = vapi.GetService(Of ContraIndicationService).SearchByName(s)
        Dim x As ContraIndication
        For Each x In interaction

            Dim ii As Integer
            ii = comboInteraction.Items.Add(x.Name)
            SetItemData(comboInteraction, ii, CInt(x.Id))
        Next

    End Sub

    Public Sub RechercheClasseAtcParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheClasseAtcParLibelle


    End Sub

    Public Sub RechercheMotifParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheMotifParLibelle

    End Sub

#Region "RECHERCHE PATHOLOGIE PAR LIBELLE"
    ''' <summary>
    ''' Delegates to RechercheIntentionTherapeutique, which clears the list and fills it with
    ''' indication groups.
    ''' </summary>
    Public Sub RecherchePathologieParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RecherchePathologieParLibelle
        RechercheIntentionTherapeutique(SRecherche, liste)
    End Sub

#End Region


    ''' <summary>
    ''' Returns the name of the indication group with this id.
    ''' </summary>
    Public Function getCim10ParId(ByVal id As Integer) As String Implements Vidal_interface.getCim10ParId

        Dim t As IndicationGroup
        t = vapi.GetService(Of IndicationGroupService).SearchById(id)
        Return t.Name

    End Function


    ''' <summary>
    ''' Same substance search as ajoutListeSubstancePourLibelle, with no cap.
    ''' </summary>
    Public Sub RechercheSubstancePourAllergie(ByRef SRecherche As String, ByRef liste As Object) Implements Vidal_interface.RechercheSubstancePourAllergie
        RechercheSubstanceParLibelle(SRecherche, liste, 0, 0)

    End Sub

    ''' <summary>
    ''' Allergy items carry the bare allergy id, with no TypeProduit digit in front.
    ''' </summary>
    Public Sub RechercheClassePourAllergie(ByRef SRecherche As String, ByRef liste As Object) Implements Vidal_interface.RechercheClassePourAllergie

        Dim l As AllergyList = vapi.GetService(Of AllergyService).SearchByName(SRecherche)
        Dim ii As Integer
        Dim l2 As Allergy
        For Each l2 In l

            ii = liste.items.add(l2.Name)
            SetItemData(liste, ii, l2.Id)
        Next
    End Sub

#Region "RECHERCHE DC PAR LIBELLE"

    ''' <summary>
    ''' Common name group search by name (with a trailing "$"). Each item's data is "3" followed by
    ''' the group id, and nbRecord grows by the full list count.
    ''' </summary>
    Public Sub RechercheDcParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheDcParLibelle

        prpdc = vapi.GetService(Of CommonNameGroupService).SearchByName(SRecherche & "$")
        If prpdc Is Nothing Then
            Exit Sub
        End If

        If prpdc.Count = 0 Then Exit Sub

        Dim ii As Integer
        Dim l As CommonNameGroup
        For Each l In prpdc

            ii = liste.items.add(l.Name)

            ' Group 57 becomes 357, which MajUvDansMedicament reads as TypeBase 3 and id 57.
            SetItemData(liste, ii, CInt(CStr(TypeProduit.TYPE_PRODUIT_DC) & CStr(l.Id)))

        Next

        nbRecord += liste.items.Count

    End Sub

#End Region

#Region "RECHERCHE LPP PAR LIBELLE"

    ''' <summary>
    ''' Filters a pack list, sorts it and adds it to liste. Homeopathy is excluded unless
    ''' FlgAvecHomeo is set, REMOVED packs unless FlgRetire is set, and hospital-only packs unless
    ''' FlgHopital is set. Four parallel arrays (name, id, label, price) are built and sorted
    ''' together by price or by name. Each row goes to liste; for a control, its item data is "1"
    ''' followed by the pack id. A new search (FlgNewRecherche) stops the work early.
    ''' </summary>
    Private Sub AjouterListePacks(ByRef packs As PackList, ByRef liste As Object, ByRef FlgTriPrix As Boolean, ByRef nbRecord As Integer, ByRef FlgRechercheSpecialiteHumaineSeulement As Object, ByRef FlgAvecHomeo As Boolean)

        If packs.Count = 0 Then
            Exit Sub
        End If
        Dim t() As String
        Dim tc() As Integer
        Dim trech() As String
        Dim tPrix() As Single

        ' The arrays start with one empty slot. When no pack passes the filters, tc(0) stays 0 and
        ' nothing is added below.
        ReDim t(0)
        ReDim tc(0)
        ReDim trech(0)
        ReDim tPrix(0)

        Dim TotNBRec As Integer = 0
        Dim pack As Pack
        For Each pack In packs
            Dim [lib] As String = pack.Name
            If pack.Type = ProductType.HOMEOPATHY_PRODUCTTYPE And Not FlgAvecHomeo Then
            Else

                If FlgRetire = False And pack.MarketStatus = MarketStatus.REMOVED_MARKETSTATUS Then
                Else

                    If FlgHopital = False And pack.DispensationPlace = DispensationPlace.HOSPITAL_ONLY_DISPENSATIONPLACE Then
                    Else

                        ReDim Preserve t(TotNBRec)
                        ReDim Preserve tc(TotNBRec)
                        ReDim Preserve trech(TotNBRec)
                        ReDim Preserve tPrix(TotNBRec)
                        t(TotNBRec) = pack.Name
                        tc(TotNBRec) = pack.Id
                        tPrix(TotNBRec) = pack.UcdPrice

                        ' Labels mark REMOVED packs with "*** NC ***" and hospital-only packs with
                        ' "*** HOS ***". The price is added in euros when sorting by price, and
                        ' the id and CIP13 when FlgDev is set.
                        If pack.MarketStatus = MarketStatus.REMOVED_MARKETSTATUS Then
                            [lib] = "   *** NC *** " & [lib]
                        End If

                        If pack.DispensationPlace = DispensationPlace.HOSPITAL_ONLY_DISPENSATIONPLACE Then
                            [lib] = "   *** HOS ***" & [lib]
                        End If

                        If FlgTriPrix And pack.UcdPrice > 0 Then

                            [lib] &= " ( " & Support.Format(pack.UcdPrice, "0.0000") & " € )"

                        End If

                        If FlgDev Then
                            [lib] &= " ( " & CStr(pack.Id) & " ) " & "(CIP=" & pack.Cip13 & ")"
                        End If
                        trech(TotNBRec) = [lib]
                        TotNBRec += 1
                    End If
                End If
            End If
        Next

        ' Both sorts walk forward from index 1, swapping an item with the one before it and
        ' stepping back after a swap, until the index passes the last item.
        TotNBRec = 1

        ' Packs with a price above zero move ahead of cheaper-or-free ones, and zero-price packs
        ' end up last. For example, prices [5, 0, 3] become [3, 5, 0].
        If FlgTriPrix = True Then
            Do Until TotNBRec > UBound(t)
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If (FlgNewRecherche = True) Then Exit Sub
                If tPrix(TotNBRec) > 0 Then
                    If tPrix(TotNBRec) < tPrix(TotNBRec - 1) Or tPrix(TotNBRec - 1) = 0 Then
                        Dim v As String = t(TotNBRec)
                        t(TotNBRec) = t(TotNBRec - 1)
                        t(TotNBRec - 1) = v
                        Dim kl As Integer = tc(TotNBRec)
                        tc(TotNBRec) = tc(TotNBRec - 1)
                        tc(TotNBRec - 1) = kl
                        v = trech(TotNBRec)
                        trech(TotNBRec) = trech(TotNBRec - 1)
                        trech(TotNBRec - 1) = v
                        Dim j As Single = tPrix(TotNBRec)
                        tPrix(TotNBRec) = tPrix(TotNBRec - 1)
                        tPrix(TotNBRec - 1) = j
                        If TotNBRec > 1 Then TotNBRec = TotNBRec - 1
                    Else
                        TotNBRec = TotNBRec + 1
                    End If
                Else
                    TotNBRec = TotNBRec + 1
                End If
            Loop
        Else

            ' The name sort compares the bare pack names, so the NC/HOS markers and the price
            ' suffix do not change the order.
            Do Until TotNBRec > UBound(t)
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If (FlgNewRecherche = True) Then Exit Sub
                If t(TotNBRec) < t(TotNBRec - 1) Then
                    Dim v As String = t(TotNBRec)
                    t(TotNBRec) = t(TotNBRec - 1)
                    t(TotNBRec - 1) = v
                    Dim kl As Integer = tc(TotNBRec)
                    tc(TotNBRec) = tc(TotNBRec - 1)
                    tc(TotNBRec - 1) = kl
                    v = trech(TotNBRec)
                    trech(TotNBRec) = trech(TotNBRec - 1)
                    trech(TotNBRec - 1) = v
                    Dim j As Single = tPrix(TotNBRec)
                    tPrix(TotNBRec) = tPrix(TotNBRec - 1)
                    tPrix(TotNBRec - 1) = j
                    If TotNBRec > 1 Then TotNBRec = TotNBRec - 1
                Else
                    TotNBRec = TotNBRec + 1
                End If

            Loop
        End If

        Dim typ As Type
        typ = liste.GetType
        If tc(0) > 0 Then
            For TotNBRec = 0 To UBound(t)
                ' A generic List only receives the label text. Any other control gets an item
                ' whose data is "1" followed by the pack id; pack 88 becomes 188, which
                ' MajUvDansMedicament reads as TypeBase 1.
                If typ.Name = "List`1" Then
                    liste.add(trech(TotNBRec))
                Else
                    Dim NumRec2 As Integer
                    NumRec2 = liste.Items.add(trech(TotNBRec))
                    SetItemData(liste, NumRec2, CInt(CStr(TypeProduit.TYPE_PRODUIT_UV) & CStr(tc(TotNBRec))))
                End If
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If (FlgNewRecherche = True) Then Exit Sub
            Next
        End If

        ' nbRecord grows by the list's total count after adding, so items already present are
        ' counted too.
        Dim NumP As Integer = 0
        If typ.Name = "List`1" Then
            NumP = liste.count
        Else
            NumP = liste.items.count
        End If
        nbRecord += NumP

    End Sub

    ''' <summary>
    ''' Finds LPPR entries by name and keeps them in ll. It then gets the first page of up to 400
    ''' pack links for those entries, loads the full packs into ppList and lists them through
    ''' AjouterListePacks.
    ''' </summary>
    Public Sub RechercheLPPParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheLPPParLibelle

        ll = vapi.GetService(Of LpprService).SearchByName(SRecherche)

        Dim listId As List(Of Integer) = New List(Of Integer)()

        Dim l As Lppr
        For Each l In ll
            listId.Add(l.Id)
        Next

        Dim premierLppr As Lppr
        If listId.Count > 0 Then premierLppr = vapi.GetService(Of LpprService).SearchById(listId(0))

        Dim nbRecord2 As Integer = 400
        Dim pagedResult2 As PagedResultPackLpprCouple = vapi.GetService(Of PackService).SearchByLpprIds(listId, 1, nbRecord2)
        ' The id list is reused: the LPPR ids are replaced by the pack ids of the links.
        listId.Clear()

        Dim packLpprCouple As PackageLpprCouple
        For Each packLpprCouple In pagedResult2.Result
            listId.Add(packLpprCouple.Pack.Id)
        Next

        ppList = vapi.GetService(Of PackService).SearchByIds(listId)
        AjouterListePacks(ppList, liste, FlgTriPrix, nbRecord, FlgRechercheSpecialiteHumaineSeulement, FlgAvecHomeo)

    End Sub

#End Region

#Region "RECHERCHE UV PAR LIBELLE"

    ''' <summary>
    ''' Pack search by name with the same market status and product type rules as
    ''' RechercheProduitParLibelle. The first page of 400 goes to AjouterListePacks, whose items
    ''' carry "1" followed by the pack id.
    ''' </summary>
    Public Sub RechercheUVParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheUVParLibelle

        Dim marketStatusTR As VidalAPI.Domain.MarketStatus() = New VidalAPI.Domain.MarketStatus(5) {}

        marketStatusTR(0) = VidalAPI.Domain.MarketStatus.AVAILABLE_MARKETED_MARKETSTATUS
        marketStatusTR(1) = VidalAPI.Domain.MarketStatus.REMOVED_MARKETSTATUS
        marketStatusTR(2) = VidalAPI.Domain.MarketStatus.REMOVED_PHARMACOVIGILANCE_MARKETSTATUS
        marketStatusTR(3) = VidalAPI.Domain.MarketStatus.NEW_MARKETSTATUS
        marketStatusTR(4) = VidalAPI.Domain.MarketStatus.REMOVED_IN_LABSERVICE_MARKETSTATUS
        marketStatusTR(5) = VidalAPI.Domain.MarketStatus.REMOVED_NO_IN_LABSERVICE_MARKETSTATUS

        Dim productTypeTR As VidalAPI.Domain.ProductType() = New VidalAPI.Domain.ProductType(0) {}
        productTypeTR(0) = VidalAPI.Domain.ProductType.NONE
        If FlgClasseSemp(0) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.PHARMACEUTICAL_PHARMACEUTICALFORM_PRODUCTTYPE
        End If
        If FlgClasseSemp(1) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.DIET_PRODUCTTYPE
        End If
        If FlgClasseSemp(2) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.HOMEOPATHY_PRODUCTTYPE
        End If
        If FlgClasseSemp(3) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.COSMETIC_PRODUCTTYPE
        End If
        If FlgClasseSemp(4) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.ACCESSORY_PRODUCTTYPE
        End If
        If FlgClasseSemp(5) = True Then
            ReDim Preserve productTypeTR(productTypeTR.Length)
            productTypeTR(productTypeTR.Length - 1) = VidalAPI.Domain.ProductType.DIVERS_PRODUCTTYPE
        End If

        If productTypeTR.Length = 1 Then
            Exit Sub
        End If
        Dim NbRecPg As Integer = 400
        prpp = vapi.GetService(Of PackService).SearchByNameWithPagedResult(SRecherche & "$", productTypeTR, marketStatusTR, 1, NbRecPg)

        If prpp Is Nothing Then
            Exit Sub
        End If


        ppList = prpp.Result
        AjouterListePacks(ppList, liste, FlgTriPrix, nbRecord, FlgRechercheSpecialiteHumaineSeulement, FlgAvecHomeo)

        ' AjouterListePacks leaves the wait cursor set, so it is put back to the default here.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

#End Region

#Region "RECHERCHE SUBSTANCE PAR LIBELLE"

    ''' <summary>
    ''' Adds the molecules found by name, each carrying its bare id, until listCountMax items are in
    ''' the list (when listCountMax is above zero).
    ''' </summary>
    Public Sub RechercheSubstanceParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheSubstanceParLibelle

        Dim mList As MoleculeList = vapi.GetService(Of MoleculeService).SearchByName(SRecherche)
        If mList Is Nothing Then
            Exit Sub
        End If


        If mList.Count > 0 Then
            Dim m As Molecule
            For Each m In mList

                Dim ii As Integer

                ii = liste.items.add(m.Name)

                SetItemData(liste, ii, m.Id)


                If listCountMax > 0 And liste.Items.Count >= listCountMax Then Exit For
            Next
        End If
        ' nbRecord grows by every molecule found, even those not added because of the cap.
        nbRecord += mList.Count

    End Sub

#End Region

#Region "RECHERCHE MEDICAMENT PAR CLASSE"

    ''' <summary>
    ''' Clears the list and lists the packs of every product in an ATC class. The packs come from
    ''' the first page of 400 and homeopathy is excluded. Returns the number of items in the list
    ''' afterwards.
    ''' </summary>
    Public Function RechercheMedicamentParClasseId(ByRef classeId As Integer, ByRef liste As ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer

        liste.Items.Clear()
        pList = vapi.GetService(Of ProductService).SearchByAtcId(classeId)
        If pList Is Nothing Then
            Return 0
        End If
        Dim listProduit As List(Of Integer) = New List(Of Integer)()
        For Each produit As Product In pList
            listProduit.Add(produit.Id)
        Next
        Dim nbRecord As Integer = 400
        ppList = vapi.GetService(Of PackService).SearchByProductIds(listProduit, 1, nbRecord).Result
        Dim nbRecord2 As Integer = 0
        ' nbRecord2 starts at 0 and the list was cleared, so the return value is the number of
        ' packs added; it stays 0 when a new search stops AjouterListePacks early.
        AjouterListePacks(ppList, liste, triParPrixUCD, nbRecord2, False, False)

        Return nbRecord2

    End Function

    ''' <summary>
    ''' Uses the first ATC class matching the name; no match returns 0 and leaves the list
    ''' untouched.
    ''' </summary>
    Public Function RechercheMedicamentParClasse(ByRef classe As String, ByRef liste As ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer

        Dim a As AtcList = vapi.GetService(Of AtcService).SearchByName(classe)
        If a Is Nothing Then
            Return 0
        End If
        If a.Count = 0 Then
            Return 0
        End If
        Return RechercheMedicamentParClasseId(a(0).Id, liste, idTypeMedLoc, triParPrixUCD)

    End Function

#End Region

#Region "RECHERCHE MEDICAMENT PAR SUBSTANCE"

    ''' <summary>
    ''' Same listing as RechercheMedicamentParClasseId, with the products taken from the molecule
    ''' id.
    ''' </summary>
    Public Function RechercheMedicamentParSubstance(ByRef NumSubstance As Integer, ByRef liste As ListBox, ByVal idTypeMedLoc As Short, Optional ByRef FlgTriPrix As Boolean = False) As Integer

        liste.Items.Clear()
        pList = vapi.GetService(Of ProductService).SearchByMoleculeId(NumSubstance)
        If pList Is Nothing Then
            Return 0
        End If
        Dim listProduit As List(Of Integer) = New List(Of Integer)()
        For Each produit As Product In pList
            listProduit.Add(produit.Id)
        Next
        Dim nbRecord As Integer = 400
        ppList = vapi.GetService(Of PackService).SearchByProductIds(listProduit, 1, nbRecord).Result
        Dim nbRecord2 As Integer = 0
        AjouterListePacks(ppList, liste, FlgTriPrix, nbRecord2, False, False)

        Return nbRecord2

    End Function


#End Region

#Region "RECHERCHE MEDICAMENT PAR INTENTION THERAPEUTIQUE"

    ''' <summary>
    ''' Same listing as RechercheMedicamentParClasseId, with the products taken from the indication
    ''' group id.
    ''' </summary>
    Public Function RechercheMedicamentParIntentionTherapeutique(ByRef NumIntentionTherapeutique As Integer, ByRef liste As ListBox, ByVal idTypeMedLoc As Short, Optional ByRef FlgTriPrix As Boolean = False) As Integer

        liste.Items.Clear()
        pList = vapi.GetService(Of ProductService).SearchByIndicationsGroupId(NumIntentionTherapeutique)
        If pList Is Nothing Then
            Return 0
        End If
        Dim listProduit As List(Of Integer) = New List(Of Integer)()
        For Each produit As Product In pList
            listProduit.Add(produit.Id)
        Next
        Dim nbRecord As Integer = 400
        ppList = vapi.GetService(Of PackService).SearchByProductIds(listProduit, 1, nbRecord).Result
        Dim nbRecord2 As Integer = 0
        AjouterListePacks(ppList, liste, FlgTriPrix, nbRecord2, False, False)

        Return nbRecord2

    End Function

#End Region

#Region "RECHERCHE INTENTION THERAPEUTIQUE"

    ''' <summary>
    ''' Clears the list, adds every indication group matching the name with its bare id and returns
    ''' the list count; no match returns 0 with the list left empty.
    ''' </summary>
    Public Function RechercheIntentionTherapeutique(ByVal SRecherche As String, ByRef liste As Object) As Integer
        liste.items.clear()

        Dim l As IndicationGroupList = vapi.GetService(Of IndicationGroupService).SearchByName(SRecherche)

        If l Is Nothing Then Return 0

        If l.Count = 0 Then

            Return 0

        End If
        Dim iii As Integer
        Dim m As IndicationGroup
        For Each m In l
            iii = liste.Items.Add(m.Name)
            SetItemData(liste, iii, CInt(CStr(m.Id)))
        Next

        Return liste.Items.Count
    End Function
#End Region

    ''' <summary>
    ''' French label for a market status. Both removed-in-labservice and plain removed read
    ''' "Supprimé", and any status not listed reads "Inconnu".
    ''' </summary>
    Private Function getMarketStatusString(ByVal ms As MarketStatus) As String
        Select Case ms
            Case MarketStatus.AVAILABLE_MARKETED_MARKETSTATUS
                Return "Disponible"
            Case MarketStatus.REMOVED_MARKETSTATUS, MarketStatus.REMOVED_IN_LABSERVICE_MARKETSTATUS
                Return "Supprimé"
            Case MarketStatus.NEW_MARKETSTATUS
                Return "Nouveau"
            Case MarketStatus.REMOVED_PHARMACOVIGILANCE_MARKETSTATUS, MarketStatus.REMOVED_NO_IN_LABSERVICE_MARKETSTATUS
                Return "Supprimé par la pharmacovigilance"
            Case Else
                Return "Inconnu"
        End Select
    End Function
    ''' <summary>
    ''' French label for the dispensation place; any other value reads "Inconnu".
    ''' </summary>
    Private Function getDispensationPlaceString(ByVal dp As DispensationPlace) As String
        Select Case dp
            Case DispensationPlace.HOSPITAL_ONLY_DISPENSATIONPLACE
                Return "Hopital"
            Case DispensationPlace.DRUGSTORE_ONLY_DISPENSATIONPLACE
                Return "Pharmacie"
            Case DispensationPlace.VARIABLE_DISPENSATION_PLACE
                Return "Variable"
            Case Else
                Return "Inconnu"
        End Select
    End Function

End Class
