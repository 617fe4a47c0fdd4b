' Converts stored prescription text into in-memory records. DecompMedicament reads one serialized
' medication: a leading number picks the layout, a boolean picks the full or the short form, and
' fields are then read in a fixed sequence by repeated Extr/ExtrNum/ExtrBool calls, so the order
' of these lines is the record layout. List fields go to the DeCompTableau helpers.
' TransfertOrdonnanceBaseMemoire loads a prescription row, decompresses it, hands the text to
' DecompOrdo, and then fills identifiers, flags and missing labels from the row's other columns.
' Option Compare Text makes the "N07BC" test below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module BBasFrmOrdonnance

	''' <summary>
	''' Returns True when parsing finishes. Any runtime error jumps to Err_Decomp, which returns
	''' False and an emptied record. When FlgControleDecomp is set, the result is replaced by a
	''' check that re-serializing the record matches the input.
	''' </summary>
	Public Function DecompMedicament(ByRef sMedicament As String, ByRef Medicament As TypeMedicament, ByRef patient As TypePatient) As Boolean
		
		Dim ii As Short
		Dim NumForme As Short
		Dim sMedIpm As String
		Dim TypeBase As Short
		Dim s As String
		Dim indice As Short
		Dim SaveIndice As Short
		Dim P As Short
		Dim sMed As String
		
		DecompMedicament = False
		
		' Reset before parsing, so fields a layout does not read keep their empty defaults.
		Medicament = RazMedicament()
		
		On Error GoTo Err_Decomp
		
		' Parsing works on a copy, which leaves sMedicament intact for the comparison at the end.
		sMed = sMedicament
		' The first field selects the layout: 0, 1 or 2. Any other value reaches StopDev.
		TypeBase = CShort(ExtrNum(sMed, 0))
		
		Select Case TypeBase
			
			Case 0 'version nn concerne les medicament non trouvés dans ExtraitMotorBase
				
				Medicament.FlgValide = False 'Le médicament ne doivent plus être utilisé
				Medicament.NumMed = CInt(ExtrNum(sMed, 0))
				' TransfertMedicamentBaseMemoire replaces the whole record, so only the number
				' read just before survives from the string.
				Medicament = TransfertMedicamentBaseMemoire(Medicament.NumMed, patient, 0)
				s = Extr(sMed, 0)
				DecompPosologie(s, Medicament.Posologie)
				'Médicament hors liste
				Extr(sMed, 0)
				' These two fields are read and discarded to stay aligned with the layout.
				Extr(sMed, 0)
				
				Medicament.FlgValide = True
				
			Case 1
				
				' When False, only the number, base type, public label and posology are read
				' (short form below).
				Medicament.FlgMedEnVersion8 = ExtrBool(sMed, 0) ' True si c'est une chaine en version 8
				
				If Medicament.FlgMedEnVersion8 Then
					
					' In the full form, the first field is itself a field list holding the flat
					' attributes. The rest of sMed then holds the posology, the form and the list
					' fields.
					s = Extr(sMed, 0)
					Medicament.NumMed = CInt(ExtrNum(s, 0))
					Medicament.TypeBase = CShort(ExtrNum(s, 0))
					Medicament.LibellePublicMed = Extr(s, 0)
					Medicament.NumUv = CInt(ExtrNum(s, 0))
					Medicament.CodeRegroupement = Extr(s, 0)
					Medicament.LibelleUv = Extr(s, 0)
					Medicament.prix = CSng(ExtrNum(s, 0))
					Medicament.NbUcdParUv = CInt(ExtrNum(s, 0))
					Medicament.PrixUcdUv = CSng(ExtrNum(s, 0))
					Medicament.CodeSpecialiteGlobal = Extr(s, 0)
					Medicament.LibellePublicSpecialite = Extr(s, 0)
					Medicament.CodeClasseATC = Extr(s, 0)
					' Left on a code shorter than five characters returns the whole code, which
					' cannot equal "N07BC", so the flag stays False.
					If Left(Medicament.CodeClasseATC, 5) = "N07BC" Then
						Medicament.FlgTSO = True
					End If
					Medicament.LibelleClasseATC = Extr(s, 0)
					Medicament.FlgPsychotrope = ExtrBool(s, 0)
					Medicament.FlgDopant = ExtrBool(s, 0)
					Medicament.FlgPasDonneeTherapeutique = ExtrBool(s, 0)
					Medicament.NumVigilance = CInt(ExtrNum(s, 0))
					Medicament.LibelleVigilance = Extr(s, 0)
					Medicament.CommentaireVigilance = Extr(s, 0)
					Medicament.PrixUcdSpecialite = CSng(ExtrNum(s, 0))
					Medicament.NbUnitePrise = CInt(ExtrNum(s, 0))
					Medicament.PrixRmbt = CSng(ExtrNum(s, 0))
					Medicament.LibelleRegimePrix = Extr(s, 0)
					Medicament.LibelleModeRmbt = Extr(s, 0)
					' Skipped field; every read after it depends on this position being consumed.
					Extr(s, 0)
					Medicament.LibelleDci = Extr(s, 0)
					Medicament.LibelleDosage = Extr(s, 0)
					Medicament.FlgPrescriptionRestreinte = ExtrBool(s, 0)
					Medicament.LibellePrescriptionRestreinte = Extr(s, 0)
					Medicament.NbBoiteCalcule = CInt(ExtrNum(s, 0))
					Medicament.PrixPosologie = CSng(ExtrNum(s, 0))
					Medicament.PrixRmbtPosologie = CSng(ExtrNum(s, 0))
					Medicament.DateMaj = Extr(s, 0)
					Extr(s, 0)
					Medicament.FlgSpecialiteDCI = ExtrBool(s, 0)
					Medicament.LibelleMed = Extr(s, 0)
					
					DecompPosologie(Extr(sMed, 0), Medicament.Posologie)
					' The form number sits here in layout 1. Layout 2 reads and discards the same
					' position.
					Medicament.NumForme = CInt(ExtrNum(sMed, 0))

                    sMedIpm = Extr(sMed, 0)
                    ' Each list arrives as one field, which the helper splits into a count and an
                    ' array.
                    DeCompTableauClasse(sMedIpm, Medicament.NbSubstanceActive, Medicament.SubstanceActive)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauClasse(sMedIpm, Medicament.NbClasseInteractions, Medicament.ClasseInteraction)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauClasse(sMedIpm, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauUnite(sMedIpm, Medicament.NbUniteQuantite, Medicament.UniteQuantite)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauPosologieSemp(sMedIpm, Medicament.NbPosologieSemp, Medicament.PosologieSemp)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauVoie(sMedIpm, Medicament.NbVoie, Medicament.Voie)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauProduit(sMedIpm, Medicament.NbProduit, Medicament.produit)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauClasse(sMedIpm, Medicament.NbExcipient, Medicament.Excipient)

                    sMedIpm = Extr(sMed, 0)
                    DecompUnite(sMedIpm, Medicament.UnitePrise)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauClasse(sMedIpm, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauUnite(sMedIpm, Medicament.NbUniteQuantiteAutre, Medicament.UniteQuantiteAutre)
						
				Else
					
					s = Extr(sMed, 0)
					Medicament.NumMed = CInt(ExtrNum(s, 0))
					Medicament.TypeBase = CShort(ExtrNum(s, 0))
					Medicament.LibellePublicMed = Extr(s, 0)
					
					DecompPosologie(Extr(sMed, 0), Medicament.Posologie)
					
				End If
				
			Case 2  'version RNB
				
                ' Same sequence as layout 1, plus five trailing attributes, a K table in place of
                ' UniteQuantiteAutre, and optional fields at the end.
                Medicament.FlgMedEnVersion8 = ExtrBool(sMed, 0) ' True si c'est une chaine en version 8
				
				If Medicament.FlgMedEnVersion8 Then
					
					s = Extr(sMed, 0)
					Medicament.NumMed = CInt(ExtrNum(s, 0))
					Medicament.TypeBase = CShort(ExtrNum(s, 0))
					Medicament.LibellePublicMed = Extr(s, 0)
					Medicament.NumUv = CInt(ExtrNum(s, 0))
					Medicament.CodeRegroupement = Extr(s, 0)
					Medicament.LibelleUv = Extr(s, 0)
					Medicament.prix = CSng(ExtrNum(s, 0))
					Medicament.NbUcdParUv = CInt(ExtrNum(s, 0))
					Medicament.PrixUcdUv = CSng(ExtrNum(s, 0))
					Medicament.CodeSpecialiteGlobal = Extr(s, 0)
					Medicament.LibellePublicSpecialite = Extr(s, 0)
					Medicament.CodeClasseATC = Extr(s, 0)
                    ' The length guard means only codes of at least five characters are compared
                    ' with the prefix.
                    If Medicament.CodeClasseATC.Length >= 5 Then
                        If Left(Medicament.CodeClasseATC, 5) = "N07BC" Then
                            Medicament.FlgTSO = True
                        End If
                    End If
				
					Medicament.LibelleClasseATC = Extr(s, 0)
					Medicament.FlgPsychotrope = ExtrBool(s, 0)
					Medicament.FlgDopant = ExtrBool(s, 0)
					Medicament.FlgPasDonneeTherapeutique = ExtrBool(s, 0)
					Medicament.NumVigilance = CInt(ExtrNum(s, 0))
					Medicament.LibelleVigilance = Extr(s, 0)
					Medicament.CommentaireVigilance = Extr(s, 0)
					Medicament.PrixUcdSpecialite = CSng(ExtrNum(s, 0))
					Medicament.NbUnitePrise = CInt(ExtrNum(s, 0))
					Medicament.PrixRmbt = CSng(ExtrNum(s, 0))
					Medicament.LibelleRegimePrix = Extr(s, 0)
					Medicament.LibelleModeRmbt = Extr(s, 0)
					Extr(s, 0)
					Medicament.LibelleDci = Extr(s, 0)
					Medicament.LibelleDosage = Extr(s, 0)
					Medicament.FlgPrescriptionRestreinte = ExtrBool(s, 0)
					Medicament.LibellePrescriptionRestreinte = Extr(s, 0)
					Medicament.NbBoiteCalcule = CInt(ExtrNum(s, 0))
					Medicament.PrixPosologie = CSng(ExtrNum(s, 0))
					Medicament.PrixRmbtPosologie = CSng(ExtrNum(s, 0))
					Medicament.DateMaj = Extr(s, 0)
					Extr(s, 0)
					Medicament.FlgSpecialiteDCI = ExtrBool(s, 0)
					Medicament.LibelleMed = Extr(s, 0)
					Medicament.FlgcChronique = ExtrBool(s, 0)
					Medicament.CIPACL13 = Extr(s, 0)
					Medicament.FlgSurveillanceRenforcee = ExtrBool(s, 0)
					Medicament.BaseMed = Extr(s, 0)
                    Medicament.FlgStupefiant = ExtrBool(s, 0)

                    DecompPosologie(Extr(sMed, 0), Medicament.Posologie)
                    Extr(sMed, 0)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauClasse(sMedIpm, Medicament.NbSubstanceActive, Medicament.SubstanceActive)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauClasse(sMedIpm, Medicament.NbClasseInteractions, Medicament.ClasseInteraction)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauClasse(sMedIpm, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauUnite(sMedIpm, Medicament.NbUniteQuantite, Medicament.UniteQuantite)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauPosologieSemp(sMedIpm, Medicament.NbPosologieSemp, Medicament.PosologieSemp)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauVoie(sMedIpm, Medicament.NbVoie, Medicament.Voie)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauProduit(sMedIpm, Medicament.NbProduit, Medicament.produit)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauClasse(sMedIpm, Medicament.NbExcipient, Medicament.Excipient)

                    sMedIpm = Extr(sMed, 0)
                    DecompUnite(sMedIpm, Medicament.UnitePrise)

                    sMedIpm = Extr(sMed, 0)
                    DeCompTableauClasse(sMedIpm, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)

                    sMedIpm = Extr(sMed, 0)
                    ' The K table occupies the position that layout 1 uses for UniteQuantiteAutre.
                    DeCompTableauK(sMedIpm, Medicament.Nbk, Medicament.k)

                    'Init 
                    Medicament.TypeMedicamentSpecial = eTypeMedicamentSpecial.Normal
                    ' Defaults are set first. With errors ignored, a string that lacks these
                    ' trailing fields keeps Normal and empty codes instead of failing.
                    Medicament.CodeRef13 = ""
                    Medicament.CodeMedicabase = ""
                    On Error Resume Next
                    Medicament.TypeMedicamentSpecial = CInt(ExtrNum(sMed, 0))
                    Medicament.CodeRef13 = Extr(sMed, 0)
                    Medicament.CodeMedicabase = Extr(sMed, 0)
                    On Error GoTo 0

                    ' Runs after every field is read, because it takes the whole record.
                    Medicament.codeMedicamentVirtuel = vidal.interface_vidal.getCodeMedicamentVirtuel(Medicament)

                Else

                    s = Extr(sMed, 0)
                    Medicament.NumMed = CInt(ExtrNum(s, 0))
                    Medicament.TypeBase = CShort(ExtrNum(s, 0))
                    Medicament.LibellePublicMed = Extr(s, 0)

                    DecompPosologie(Extr(sMed, 0), Medicament.Posologie)

                End If

			Case Else
                ' For an unknown type, the record stays as RazMedicament left it, and the code
                ' still continues to the steps below.
                StopDev("")
 
		End Select
		
		'PB posologie
		
		For P = 0 To Medicament.NbPosologieSemp - 1 
			' Each weekly posology entry is initialised against the finished record. When the
			' count is zero, the loop does not run.
			InitPosologieSemp(Medicament.PosologieSemp(P), Medicament)
		Next P
		
		' Patient-dependent updates come after parsing, so they see the complete record.
		MajMedicament(Medicament, patient)
		
		DecompMedicament = True
		' The first character of the input is the layout digit. For example, "2..." passes "2", so
		' CompMedicament rebuilds the string in the same layout for comparison.
		If FlgControleDecomp Then DecompMedicament = stopdevDifferenceString((sMedicament), CompMedicament(Medicament, Left(sMedicament, 1)))
		
		Exit Function
		
' Reached through On Error GoTo. The caller gets False and an emptied record, never a partial one.
Err_Decomp: 
		DecompMedicament = False
		Medicament = RazMedicament()
  
	End Function
		
	''' <summary>
	''' Builds a prescription from its stored row. A number of zero or less yields a reset
	''' prescription that has still passed through MajOrdonnance.
	''' </summary>
	Public Function TransfertOrdonnanceBaseMemoire(NumOrdonnance As Integer, ByRef patient As TypePatient) As TypeOrdonnance
		
		Dim rsd As DAO.Recordset
		Dim i As Short
		Dim tmpString As String
		Dim sError As Boolean
		Dim indice As Short
		Dim SaveIndice As Short
		Dim oldCursor As System.Windows.Forms.Cursor
		Dim Cpt As Short
		
		oldCursor = System.Windows.Forms.Cursor.Current
		' A wait cursor is shown during the load, and the previous cursor is restored at the end.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Dans la base memoire
        TransfertOrdonnanceBaseMemoire = RazOrdonnance()
		
		If NumOrdonnance > 0 Then
			rsd = SQL.SelEnrNum(db_docu, "docu_data", NumOrdonnance)

			' Runs on the recordset before "resultat" is read, so the decompressed text reflects
			' it.
			MajOrdoVersion8(rsd, False) 'Si version 8 patente

			tmpString = baschaine.DeCompresseChaine((rsd.Fields("resultat").Value))
			
			' The parsed prescription fills the return value. The identifiers below are then set
			' from the row's columns.
			sError = DecompOrdo(tmpString, TransfertOrdonnanceBaseMemoire, patient)
			
			TransfertOrdonnanceBaseMemoire.NumOrdo = NumOrdonnance
			
			TransfertOrdonnanceBaseMemoire.NumMedecin = CInt(rsd.Fields("num_medecin").Value)
			TransfertOrdonnanceBaseMemoire.NumPatient = CInt(rsd.Fields("num_patient").Value)
			TransfertOrdonnanceBaseMemoire.Numconsult = CInt(rsd.Fields("num_consult").Value)
			
			' Patient 0 with consultation 0 gives a standard prescription. A nonzero patient with
			' consultation 0 gives a chronic one. Doctor number 999 sets FlgAutreMedecin.
			TransfertOrdonnanceBaseMemoire.FlgStandard = (TransfertOrdonnanceBaseMemoire.NumPatient = 0) And (TransfertOrdonnanceBaseMemoire.Numconsult = 0)
			TransfertOrdonnanceBaseMemoire.FlgAutreMedecin = TransfertOrdonnanceBaseMemoire.NumMedecin = 999
			TransfertOrdonnanceBaseMemoire.FlgChronique = (TransfertOrdonnanceBaseMemoire.NumPatient <> 0) And (TransfertOrdonnanceBaseMemoire.Numconsult = 0)
			
			'le 31 octobre 1997
			If TransfertOrdonnanceBaseMemoire.FlgStandard Or TransfertOrdonnanceBaseMemoire.FlgChronique Then
				' Standard and chronic prescriptions take today's date rather than a stored one.
				TransfertOrdonnanceBaseMemoire.DatePrescription = sDateJour
			End If
			
			' "nom" holds the medication labels separated by " - ". The i-th medication maps to
			' the i-th segment.
			tmpString = rsd.Fields("nom").Value
			rsd.Close()
			' Starts at 1 because InStr and Mid are 1-based.
			indice = 1
			
			For i = 0 To TransfertOrdonnanceBaseMemoire.NbMedicament - 1
				With TransfertOrdonnanceBaseMemoire.Medicament(i)
					' Example with "A - B - C": i=0 finds the separator at 2, giving label "A",
					' and indice becomes 5. i=1 finds it at 6, giving "B", and indice becomes 9.
					' i=2 finds none (0), so no label is set.
					SaveIndice = CShort(InStr(indice, tmpString, " - ", CompareMethod.Text))
					
					If .NumMed = 0 Then
						' A medication with no number gets 1, and the label from "nom" prefixed
						' with "... " when a separator was found.
						.NumMed = 1
						If SaveIndice > 0 Then .LibelleMed = "... " & Mid(tmpString, indice, SaveIndice - indice)
						If .FlgMedEnVersion8 Then StopDev("libellemed : " & .LibelleMed)
					End If
					
					' Skips past the three-character separator. When none was found, this resets
					' indice to 3.
					indice = SaveIndice + 3
				End With
			Next i
		End If
		
		' Runs for both the loaded and the empty prescription before the cursor is restored.
		MajOrdonnance(TransfertOrdonnanceBaseMemoire)
		System.Windows.Forms.Cursor.Current = oldCursor
		
	End Function
	
End Module
