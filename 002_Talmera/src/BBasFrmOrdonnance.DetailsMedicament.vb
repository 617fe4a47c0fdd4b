' Builds a plain-text report describing one medicine record and returns it as a single string. The
' report's sections follow a fixed order: the sale unit (only when one is set), the speciality,
' the SEMP dosage blocks, the product list and composition, then the active substances, notable
' excipients, interaction, allergy and Incompatex classes. It ends with the text from
' CorrespondanceK, plus AffichageK when FlgDev is set. Most lines pair a label laid out by
' ChaineCadreGauche with a value, and longer texts go through MiseEnFormeChaine. The global FlgDev
' also appends internal codes in several places. Option Compare Text makes every string comparison
' here case-insensitive, including the `<> ""` tests and the Select Case on letter codes.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module BBasFrmOrdonnance

  ''' <summary>
  ''' Reads many fields of Medicament and concatenates them into one string. Optional sections are
  ''' skipped entirely when their count is zero or their text is empty.
  ''' </summary>
  Function DetailsMedicament(ByRef Medicament As TypeMedicament) As String


    Dim i As Short
    Dim s As String
    Dim t, t1 As String
    Dim Voie As Short
    Dim NbClasse As Short
    Dim TabSubstanceActive() As TypeClasse
    Dim TabExcipient() As TypeClasse

    Dim PosoSemp As Short

    Dim Produit As Short
    Dim Section As Short
    Dim Substance As Short
    Dim NbClasseInteraction As Short
    Dim t_Classe As String

    '------------------------------------------------------------------------------------------------------------------------------------------------
    '--- Détail médicament + (Ventes)
    '------------------------------------------------------------------------------------------------------------------------------------------------

    DetailsMedicament = ""
    ' Separator placed between items that share one line, such as price and pricing regime, or the
    ' psychotrope, dopant and stupefiant flags.
    s = "     -     "
    ' The report always starts with a line break, so the first heading sits on its own line.
    t = vbCrLf

    '$ social +++
    If Medicament.NumUv > 0 Then

      ' The whole sale-unit section is emitted only when NumUv is positive; otherwise the report
      ' begins directly with the speciality heading.
      t += "Détails de l'UNITE DE VENTE: " & Medicament.LibelleUv
      If Medicament.DateMaj <> "" Then
        t += "   ( Date Maj: " & Medicament.DateMaj & " )"
      End If
      ' In FlgDev mode the numeric unit id is shown after the title, for example "( 1234 )".
      If FlgDev = True Then t += " ( " & CStr(Medicament.NumUv) & " )"
      t += vbCrLf
      ' Every label uses the same width 25 and "." filler, so the values line up in one column;
      ' the Space(25) continuation lines further down indent to that same column.
      t += ChaineCadreGauche("Libelle ", 25, ".", 3, 1) & Medicament.LibelleUv & vbCrLf
      t += ChaineCadreGauche("Libelle Réduit", 25, ".", 3, 1) & Medicament.LibelleReduitUv & vbCrLf
      t += ChaineCadreGauche("Libelle Public", 25, ".", 3, 1) & Medicament.LibellePublicUv & vbCrLf

      t += ChaineCadreGauche("CIPACL13 ", 25, ".", 3, 1) & Medicament.CIPACL13 & "  ( CIP  : " & Medicament.CIP & " )" & vbCrLf
      t += ChaineCadreGauche("Classe ATC ", 25, ".", 3, 1) & Medicament.CodeClasseATC & "   " & Medicament.LibelleClasseATC & vbCrLf

      If Medicament.CodeAmm <> "" Then
        t += ChaineCadreGauche("Code AMM ", 25, ".", 3, 1) & Medicament.CodeAmm & vbCrLf
      End If

      t += vbCrLf
      ' The form line is omitted when it matches the dosage-unit label, ignoring case, because it
      ' would repeat the unit printed in "Contenu" below.
      If Medicament.LibelleFormeStructure <> Medicament.UnitePrise.libelle Then
        t += ChaineCadreGauche("Forme ", 25, ".", 3, 1) & Medicament.LibelleFormeStructure & vbCrLf
      End If
      If Medicament.LibelleFormeUv <> Medicament.LibelleFormeStructure Then
        t += ChaineCadreGauche("Forme UV ", 25, ".", 3, 1) & Medicament.LibelleFormeUv & vbCrLf
      End If
      t += ChaineCadreGauche("Contenu ", 25, ".", 3, 1) & Medicament.NbUnitePrise & " "
      ' Chooses the plural unit label only for counts above one: a count of 2 gives the plural
      ' label, while 1 or 0 keeps the singular.
      If Medicament.NbUnitePrise > 1 Then
        t += Medicament.UnitePrise.libellePluriel & vbCrLf
      Else
        t += Medicament.UnitePrise.libelle & vbCrLf
      End If
      t += ChaineCadreGauche("Detail Contenu ", 25, ".", 3, 1) & MiseEnFormeChaine(Medicament.LibelleContenu, 25) & vbCrLf

      t += vbCrLf
      ' Generic-group lines are collected in t1 first, so the trailing blank line is added only
      ' when at least one of them was present.
      t1 = ""
      If Medicament.LibelleGroupeGenerique <> "" Then
        t1 = t1 & ChaineCadreGauche("Groupe Générique ", 25, ".", 3, 1) & Medicament.LibelleGroupeGenerique & vbCrLf
      End If
      If Medicament.LibelleRelationGenerique <> "" Then
        t1 = t1 & ChaineCadreGauche("Relation avec Génér. ", 25, ".", 3, 1) & Medicament.LibelleRelationGenerique & vbCrLf
      End If
      ' The referent medicine is listed only when a referent label exists and NumRelationGenerique
      ' is not 1.
      If Medicament.LibelleMedReferent <> "" And Medicament.NumRelationGenerique <> 1 Then
        t1 = t1 & ChaineCadreGauche("Référent. ", 25, ".", 3, 1) & Medicament.LibelleMedReferent & vbCrLf
      End If
      If Medicament.CommentaireEquivalenceGenerique <> "" Then
        t1 = t1 & ChaineCadreGauche("Commentaire ", 25, ".", 3, 1) & Medicament.CommentaireEquivalenceGenerique & vbCrLf
      End If
      If Medicament.CommentaireParticipationGenerique <> "" Then
        t1 = t1 & ChaineCadreGauche("Partic. Générique ", 25, ".", 3, 1) & Medicament.CommentaireParticipationGenerique & vbCrLf
      End If
      If Medicament.DateMajGenerique <> "" Then
        t1 = t1 & ChaineCadreGauche("Date Maj ", 25, ".", 3, 1) & Medicament.DateMajGenerique & vbCrLf
      End If
      If t1 <> "" Then
        t += t1 & vbCrLf
      End If

      If Medicament.FlgPrescriptionRestreinte = True Then
        t += "   Medicament à Prescription Restreinte" & vbCrLf
        t += "   " & MiseEnFormeChaine(Medicament.LibellePrescriptionRestreinte, 0) & vbCrLf
      End If

      ' "0.00 €" forces two decimals: a price of 12.5 prints as 12.50 followed by the euro sign,
      ' using the current culture's decimal separator.
      t += ChaineCadreGauche("Prix ", 25, ".", 3, 1) & VB6.Format(Medicament.prix, "0.00 €") & s & Medicament.LibelleRegimePrix & s & vbCrLf
      t += ChaineCadreGauche("Prix Rmbt ", 25, ".", 3, 1) & VB6.Format(Medicament.PrixRmbt, "0.00 €") & s & Medicament.LibelleModeCalcul & vbCrLf
      If Medicament.LibellePrixLppr <> "" Then
        t += vbCrLf & Medicament.LibellePrixLppr
      End If

      t += vbCrLf
      With Medicament.ucd
        ' Everything about the UCD, including the dispensation line, is printed only when the UCD
        ' record is valid.
        If .FlgValide = True Then

          t += ChaineCadreGauche("Nombre Ucd dans l'UV", 25, ".", 3, 1) & Medicament.NbUcdParUv & vbCrLf
          t += ChaineCadreGauche("Libelle Ucd ", 25, ".", 3, 1) & Medicament.ucd.LibelleUcd & vbCrLf
          ' The UCD price uses four decimals, unlike the two used for the sale-unit prices above.
          t += ChaineCadreGauche("Prix ucd ", 25, ".", 3, 1) & VB6.Format(Medicament.PrixUcdUv, "0.0000 €") & vbCrLf
          t += ChaineCadreGauche("Type ucd ", 25, ".", 3, 1) & .LibelleTypeUcd & vbCrLf
          t += ChaineCadreGauche("CIPACL13 ", 25, ".", 3, 1) & .Ucd13 & "  ( CIP  : " & .Ucd7 & " )" & vbCrLf

          ' Builds a phrase such as "<unit> de 10 <plural quantity unit>". Each piece is added
          ' only when its own validity flag or quantity allows it, so with an invalid dispensation
          ' unit the text starts at " de 10".
          t1 = ""
          If .UniteDispensation.FlgValide = True Then
            t1 = t1 & .UniteDispensation.libelle
          End If
          If .QuantiteDispensation > 0 Then
            t1 = t1 & " de " & .QuantiteDispensation
            If .UnitequantiteDispensation.FlgValide = True Then
              ' Same singular/plural rule as for the content: a quantity of 1 takes the singular
              ' label, anything above 1 the plural.
              If .QuantiteDispensation > 1 Then
                t1 = t1 & " " & .UnitequantiteDispensation.libellePluriel
              Else
                t1 = t1 & " " & .UnitequantiteDispensation.libelle
              End If
            End If
          End If
          If t1 <> "" Then
            t += ChaineCadreGauche("Dispensation ", 25, ".", 3, 1) & t1 & vbCrLf
          End If

        End If
      End With

      t += vbCrLf
      t += ChaineCadreGauche("Nom du fabricant ", 25, ".", 3, 1) & Medicament.LibelleLabo & vbCrLf
      t += ChaineCadreGauche("Gamme du fabricant ", 25, ".", 3, 1) & Medicament.LibelleGamme & vbCrLf
      If Medicament.LibelleGammeDci <> "" Then
        t += ChaineCadreGauche("Gamme DCI du fabricant ", 25, ".", 3, 1) & Medicament.LibelleGammeDci & vbCrLf
      End If

      t += vbCrLf
      t += ChaineCadreGauche("Disponibilité ", 25, ".", 3, 1) & Medicament.LibelleDisponiblite & vbCrLf
      If Medicament.LieuDispensation <> "" Then
        t += ChaineCadreGauche("Lieu de Dispensation ", 25, ".", 3, 1) & Medicament.LieuDispensation & vbCrLf
      End If
      If Medicament.LibelleAgrement <> "" Then
        t += ChaineCadreGauche("Agrement ", 25, ".", 3, 1) & Medicament.LibelleAgrement & vbCrLf
      End If
      If Medicament.LibelleEvenement <> "" Then
        t += ChaineCadreGauche("Evenement ", 25, ".", 3, 1) & MiseEnFormeChaine(Medicament.LibelleEvenement, 25) & vbCrLf
      End If
      t += vbCrLf

    End If

    ' The speciality section is always written. Its heading depends on whether the record is a
    ' common-denomination (DCI) speciality.
    If Medicament.FlgSpecialiteDCI = True Then
      t += "Détails de la SPECIALITE en DENOMINATION COMMUNE (D.C.): "
    Else
      t += "Détails de la SPECIALITE: "
    End If

    t += Medicament.LibelleSpecialite
    If Medicament.DateMaj <> "" Then
      t += "   ( Date Maj: " & Medicament.DateMaj & " )"
    End If
    If FlgDev = True Then t += " ( " & Medicament.CodeSpecialiteGlobal & " )"
    t += vbCrLf
    t += ChaineCadreGauche("Libelle ", 25, ".", 3, 1) & Medicament.LibelleSpecialite & vbCrLf
    t += ChaineCadreGauche("Libelle Réduit", 25, ".", 3, 1) & Medicament.LibelleReduitSpecialite & vbCrLf
    t += ChaineCadreGauche("Libelle Public", 25, ".", 3, 1) & Medicament.LibellePublicSpecialite & vbCrLf

    t += ChaineCadreGauche("Libelle D.C. ", 25, ".", 3, 1) & Medicament.LibelleDci & vbCrLf
    t += ChaineCadreGauche("Classe ATC ", 25, ".", 3, 1) & Medicament.CodeClasseATC & "   " & Medicament.LibelleClasseATC & vbCrLf
    ' Qualifiers are printed only when the numeric Qualificatifs field is positive, even though
    ' the text shown is LibelleQualificatifs.
    If Medicament.Qualificatifs > 0 Then
      t += ChaineCadreGauche("Qualificatifs ", 25, ".", 3, 1) & Medicament.LibelleQualificatifs & vbCrLf
    End If

    If Medicament.NumVigilance > 0 Then
      t += ChaineCadreGauche("Vigilance ", 25, ".", 3, 1) & Medicament.LibelleVigilance & s & "Niveau :" & Medicament.NiveauVigilance & vbCrLf
      ' The vigilance comment goes on its own line, indented by 25 spaces to the value column and
      ' wrapped by MiseEnFormeChaine with that same offset.
      t += Space(25) & MiseEnFormeChaine(Medicament.CommentaireVigilance, 25) & vbCrLf
    End If

    t1 = ""
    ' Flags are appended in a fixed order (psychotrope, dopant, stupefiant). The "Autres" line
    ' appears only if at least one flag is set.
    If Medicament.FlgPsychotrope = True Then
      t1 = t1 & "PSYCHOTROPE" & s
    End If
    If Medicament.FlgDopant = True Then
      t1 = t1 & "DOPANT" & s
    End If
    If Medicament.FlgStupefiant = True Then
      t1 = t1 & "STUPEFIANT"
    End If
    If t1 <> "" Then
      t += ChaineCadreGauche("Autres ", 25, ".", 3, 1) & t1 & vbCrLf
    End If

    t += vbCrLf
    t += ChaineCadreGauche("Dosage ", 25, ".", 3, 1) & Medicament.LibelleDosage & vbCrLf
    t += ChaineCadreGauche("Voie administration ", 25, ".", 3, 1)
    ' Lists every route slot up to NbVoie, skipping slots whose NumVoie is 0. Each route is
    ' followed by five spaces, and the whole list stays on one line.
    For Voie = 0 To Medicament.NbVoie - 1
      With Medicament.Voie(Voie)
        If .NumVoie > 0 Then
          t += .LibelleVoie & "     "
        End If
      End With
    Next Voie
    t += vbCrLf & vbCrLf

    ' Repeats the generic-group block from the sale-unit section for the speciality, labelling the
    ' equivalence comment "Equiv. Générique" instead of "Commentaire".
    t1 = ""
    If Medicament.LibelleGroupeGenerique <> "" Then
      t1 = t1 & ChaineCadreGauche("Groupe Générique ", 25, ".", 3, 1) & Medicament.LibelleGroupeGenerique & vbCrLf
    End If
    If Medicament.LibelleRelationGenerique <> "" Then
      t1 = t1 & ChaineCadreGauche("Relation avec Génér. ", 25, ".", 3, 1) & Medicament.LibelleRelationGenerique & vbCrLf
    End If
    If Medicament.LibelleMedReferent <> "" And Medicament.NumRelationGenerique <> 1 Then
      t1 = t1 & ChaineCadreGauche("Référent. ", 25, ".", 3, 1) & Medicament.LibelleMedReferent & vbCrLf
    End If
    If Medicament.CommentaireEquivalenceGenerique <> "" Then
      t1 = t1 & ChaineCadreGauche("Equiv. Générique ", 25, ".", 3, 1) & Medicament.CommentaireEquivalenceGenerique & vbCrLf
    End If
    If Medicament.CommentaireParticipationGenerique <> "" Then
      t1 = t1 & ChaineCadreGauche("Partic. Générique ", 25, ".", 3, 1) & Medicament.CommentaireParticipationGenerique & vbCrLf
    End If
    If Medicament.DateMajGenerique <> "" Then
      t1 = t1 & ChaineCadreGauche("Date Maj ", 25, ".", 3, 1) & Medicament.DateMajGenerique & vbCrLf
    End If
    If t1 <> "" Then
      t += t1 & vbCrLf
    End If

    ' A UCD price per speciality is shown only for non-DCI specialities.
    If Medicament.FlgSpecialiteDCI = False Then
      t += ChaineCadreGauche("Prix Ucd ", 25, ".", 3, 1) & VB6.Format(Medicament.PrixUcdSpecialite, "0.0000 €") & vbCrLf
      t += vbCrLf
    End If

    '------------------------------------------------------------------------------------------------------------------------------------------------
    '--- Details Medicaments identique au sens SEMP que le medicament choisi
    '------------------------------------------------------------------------------------------------------------------------------------------------

    For PosoSemp = 0 To Medicament.NbPosologieSemp - 1
      ' Each SEMP dosage entry gets a numbered heading starting at 1, followed by a note chosen
      ' from its type letter. An empty type adds no note, and any other letter goes to StopDev.
      With Medicament.PosologieSemp(PosoSemp)
        t += "   Posologie Base SEMP N°" & PosoSemp + 1
        Select Case .TypePosoSemp_Renamed
          Case "S"
            t += " (il faut utiliser la posologie structurée de la table)"
          Case "A"
            t += " (Il faut se référer à la posologie AMM)"
          Case "M"
            t += "( Il faut utiliser le posologie structurée et se référer à la posologie AMM)"
          Case ""
          Case Else
            StopDev("")
        End Select
        t += vbCrLf
        ' Criteria are written on one line after a label indented by 6 instead of 3, nesting them
        ' under the dosage heading.
        t += ChaineCadreGauche("Critère", 25, ".", 6, 1)
        If .NbEpp - 1 > 1 Then
          StopDev("")
        End If
        ' Criterion types 1 to 5 print a range such as "10 à 20 kg" from the bounds and their
        ' unit. Type 6 prints a descriptor label instead, and other types go to StopDev.
        For i = 0 To .NbEpp - 1
          With .Epp(i)
            If i > 0 Then
              t += s
            End If
            t += .LibelleType & " : "
            Select Case .Type
              Case 1 To 5
                t += .BorneInf & " à " & .BorneSup & " " & .LibelleUniteBorne
              Case 6
                t += .LibelleTypeDescripteur
              Case Else
                StopDev("")
            End Select
          End With
        Next i
        ' Routes for this dosage entry are appended to the same criteria line, separated by s. A
        ' route with NumVoie 0 still adds its separator but no label.
        If .NbVoieSEmp > 0 Then
          t += s & " Voie : "
          For i = 0 To .NbVoieSEmp - 1
            With .VoieSemp(i)
              If i > 0 Then
                t += s
              End If
              If .NumVoie > 0 Then
                t += .LibelleVoie
              End If
            End With
          Next i
        End If
        t += vbCrLf

        ' Walks the whole PosoSemp array by index, using the same index into LibellePosoSemp for
        ' the row label, so the two arrays must stay aligned. Invalid rows are shown only in
        ' FlgDev mode with a positive patient quantity, and use a wider label of 45.
        For i = 0 To UBound(.PosoSemp)
          If .PosoSemp(i).FlgValide = True Then
            t += ChaineCadreGauche(LibellePosoSemp(i), 25, ".", 6, 1) & .PosoSemp(i).LibellePosoSempPourMed & vbCrLf
          Else
            If FlgDev = True And .PosoSemp(i).QuantitePatient > 0 Then
              t += ChaineCadreGauche(LibellePosoSemp(i), 45, ".", 6, 1) & .PosoSemp(i).LibellePosoSempPourMed & vbCrLf
            End If
          End If
        Next
      End With
      t += vbCrLf
    Next PosoSemp

    '------------------------------------------------------------------------------------------------------------------------------------------------
    '--- Details Medicament identique au sens DCI que le medicament choisi
    '------------------------------------------------------------------------------------------------------------------------------------------------

    If Medicament.FlgSpecialiteDCI = True Then
      t += ChaineCadreGauche("Spécialités meme D.C.", 25, ".", 3, 1)
      Produit = 1
    Else
      t += ChaineCadreGauche("Produits : ", 25, ".", 3, 1)
      Produit = 0
    End If

    For i = Produit To Medicament.NbProduit - 1
      ' After the first listed product, each further product goes on a new line indented to the
      ' value column, keeping the list aligned under the label.
      If i > Produit Then
        t += vbCrLf & Space(25)
      End If
      t += Medicament.produit(i).LibelleProduit
      If FlgDev = True Then t += " ( " & Medicament.produit(i).CodeProduit & " )"
    Next i

    t += vbCrLf & vbCrLf

    '------------------------------------------------------------------------------------------------------------------------------------------------
    '--- Details Composition du Produit
    '------------------------------------------------------------------------------------------------------------------------------------------------

    For Produit = 0 To Medicament.NbProduit - 1
      With Medicament.produit(Produit)
        t += Space(3) & "Composition du produit: " & .LibelleProduit
        If FlgDev = True Then
          t += " ( " & .CodeProduit & " )"
        End If
        t += vbCrLf

        For Section = 0 To .NbSection - 1
          With .Section(Section)
            t += Space(6) & "- " & .LibelleSection
            ' A per-unit-of-intake section takes precedence; a reference quantity is shown only
            ' when that flag is off and the quantity is positive.
            If .FlgUniteprise = True Then
              t += " Par Unite de Prise : "
            ElseIf .FlgQuantite = True And .Quantite > 0 Then
              t += " pour " & .Quantite & " " & .UniteQuantite.libelle & " "
            End If
            If .QuantiteSpecifique > 0 Then
              t += .QuantiteSpecifique & " " & .UniteQuantiteSpecifique.libelle & " "
            End If
            t += vbCrLf

            For Substance = 0 To .NbSubstance - 1
              With .substance(Substance)
                t += Space(9)
                ' A substance quantity of zero prints only the substance name, without a number or
                ' unit.
                If .QuantiteSubstance > 0 Then
                  t += .QuantiteSubstance & " " & .UniteQuantiteSubstance.libelle & " "
                End If
                t += .LibelleSubstance
                t += vbCrLf
              End With
            Next Substance

          End With
        Next Section
      End With
      t += vbCrLf
      ' For a DCI speciality only the first product's composition is printed before the loop ends.
      If Medicament.FlgSpecialiteDCI = True Then
        Exit For
      End If
    Next Produit

    '-------------------------------------------------------------------------------
    '--- Substances Actives ----------------------------------------------------
    '-------------------------------------------------------------------------------

    If Medicament.NbSubstanceActive > 0 Then

      t += Space(3) & "Substances Actives " & Space(38) & vbCrLf

      NbClasse = Medicament.NbSubstanceActive
      ' Deduplication runs on a copy made by CopyArray, together with the count NbClasse. The loop
      ' below uses NbClasse as SupprimeClasseIdentique leaves it, not the record's own count.
      TabSubstanceActive = VB6.CopyArray(Medicament.SubstanceActive)
      SupprimeClasseIdentique(NbClasse, TabSubstanceActive)

      For i = 0 To NbClasse - 1
        With TabSubstanceActive(i)
          ' t_Classe carries the class number and code only in FlgDev mode; otherwise it is never
          ' assigned and appends nothing.
          If FlgDev = True Then
            t_Classe = "   (NumClasse: " & .NumClasse & "   CodeClasse: " & .CodeClasse & ")"
          End If
          ' Entries with an empty class code are skipped. Labels use width 70, so quantity and
          ' unit line up in a column further right than the 25-wide fields.
          If .CodeClasse <> "" Then
            t += ChaineCadreGauche(.LibelleClasse, 70, ".", 6, 3) & .QuantiteClasse & " " & .LibelleUnite & t_Classe & vbCrLf
          End If
        End With
      Next i
      t += vbCrLf
    End If

    '-------------------------------------------------------------------------------
    '--- Excipients à effets notoires pour l'allergie et l'interaction -----------------
    '-------------------------------------------------------------------------------

    If Medicament.FlgSpecialiteDCI = False And Medicament.NbExcipient > 0 Then
      t += Space(3) & "Excipients à effet notoire " & Space(38) & vbCrLf

      NbClasse = Medicament.NbExcipient
      TabExcipient = VB6.CopyArray(Medicament.Excipient)
      SupprimeClasseIdentique(NbClasse, TabExcipient)

      For i = 0 To NbClasse - 1
        With TabExcipient(i)
          If .CodeClasse <> "" Then
            t += ChaineCadreGauche(.LibelleClasse, 70, ".", 6, 3) & vbCrLf
          End If
        End With
      Next i
      t += vbCrLf
    End If

    '----------------------------------------------------------------------------------
    '--- Interaction -------------------------------------------------------
    '----------------------------------------------------------------------------------

    If Medicament.NbClasseInteractions > 0 Then
      ' The padded header lines up with the rows below: a 70-wide class label, then the severity
      ' level, then the class definition.
      t += Space(3) & "Interaction du Produit" & Space(48) & "gra.   Définition de la classe" & vbCrLf

      For NbClasseInteraction = 0 To Medicament.NbClasseInteractions - 1
        With Medicament.ClasseInteraction(NbClasseInteraction)
          ' Class slots with NumClasse 0 are skipped, here and in the allergy and Incompatex loops
          ' that follow.
          If .NumClasse > 0 Then
            t += ChaineCadreGauche(.LibelleClasse, 70, ".", 6, 0) & "    " & .NiveauClasse & "    " & .DefinitionClasse & vbCrLf
          End If
        End With
      Next NbClasseInteraction
      t += vbCrLf
    End If

    '----------------------------------------------------------------------------------
    '--- Allergie ----------------------------------------------------------------------
    '-------------------------------------------------------------------------------

    If Medicament.NbClasseAllergieMed <> 0 Then
      t += Space(3) & "Allergie du Produit" & vbCrLf
      For NbClasseInteraction = 0 To Medicament.NbClasseAllergieMed - 1
        With Medicament.ClasseAllergieMed(NbClasseInteraction)
          If .NumClasse > 0 Then
            t += Space(6) & .LibelleClasse & " ( " & .DefinitionClasse & " )" & vbCrLf
          End If
        End With
      Next NbClasseInteraction
      t += vbCrLf
    End If

    '----------------------------------------------------------------------------------
    '--- Incompatex -------------------------------------------------------------------
    '-------------------------------------------------------------------------------

    If Medicament.NbClasseIncompatexInterdit <> 0 Then
      t += Space(3) & "Incompatex du Produit" & vbCrLf
      For NbClasseInteraction = 0 To Medicament.NbClasseIncompatexInterdit - 1
        With Medicament.ClasseIncompatexInterdit(NbClasseInteraction)
          If .NumClasse > 0 Then
            t += Space(6) & .LibelleClasse & vbCrLf
          End If
        End With
      Next NbClasseInteraction
      t += vbCrLf
    End If

    t += vbCrLf

    '-------------------------------------------------------------------------------------------------------------------
    '--- Correspondance k -----------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------------------
    t += CorrespondanceK(Medicament)
    t += vbCrLf

    '-------------------------------------------------------------------------------------------------------------------
    '--- Affichage Calcul K --- Si FlgDev ------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------------------
    If FlgDev = True Then
      t += AffichageK(Medicament)
    End If

    '--- Séquence de sortie ---
    DetailsMedicament = t

  End Function

End Module
