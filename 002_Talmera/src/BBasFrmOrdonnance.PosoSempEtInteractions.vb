' Derives and formats dosing data and computes prescription alerts, changing the structures passed
' ByRef in place. The dosing routines reload a unit record only when its stored number no longer
' matches, then rebuild labels and day-based values from it. InitPosoSemp must run before
' LibellePosoSempPatient and LibellePosoSempMed, because those read the FlgValide flag and the
' labels it fills. CalculInteractionsOrdonnance drives the alert pass over the module-level
' OrdonnanceTraitement: it clears the totals and per-drug arrays, skips duplicate and ineligible
' drugs, computes per-drug and cross-drug results, then sums them and copies them back to
' OrdonnanceEnCours. CalculInteractionInterdit fills one alert category for a single drug, and
' LibelleInteraction supplies the category headers.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Partial Module BBasFrmOrdonnance

    
    ''' <summary>
    ''' Recomputes a poso's duration label and its length in days from NbDuree and the duration unit
    ''' number, writing into the caller's structure through ByRef.
    ''' </summary>
    Public Sub MajDureeDansPoso(ByRef poso As TypePoso)
        '----------------------------------------------------------------
        'Fonction qui permet de calculer la duree en fonction de l'unite
        'Utilisee pas frmMedicament
        '----------------------------------------------------------------
        
        If poso.Duree.NumUniteDuree = 0 Then
            ' A unit number of 0 means no duration: both derived fields are cleared and the method
            ' returns before any unit lookup.
            poso.Duree.DureePosoEnJours = 0
            poso.Duree.LibelleDuree = ""
            Exit Sub
        End If
        
        ' The cached unit record is refreshed only when its number no longer matches
        ' NumUniteDuree, so repeated calls with an unchanged unit skip the lookup.
        If poso.Duree.NumUniteDuree <> poso.Duree.UniteDuree.NumUnite Then
            poso.Duree.UniteDuree = razUnite()
            Call getInfosUnitePosoDuree(poso.Duree.UniteDuree, poso.Duree.NumUniteDuree)
        End If
        
        ' A count of 0 clears both fields even when a unit is set.
        If poso.Duree.NbDuree = 0 Then
            poso.Duree.LibelleDuree = ""
            poso.Duree.DureePosoEnJours = 0
        Else
            ' decalage des zeros
            poso.Duree.LibelleDuree = Transformer(poso.Duree.NbDuree, poso.Duree.UniteDuree.libelle) '28/04/00
            ' Day length is the count times the unit's OrdreGrandeur; for example NbDuree 2 with
            ' OrdreGrandeur 7 gives 14.
            poso.Duree.DureePosoEnJours = poso.Duree.NbDuree * poso.Duree.UniteDuree.OrdreGrandeur
        End If
        
    End Sub
    
	''' <summary>
	''' Rebuilds the displayed quantity text of one intake from the entered quantity text, the
	''' unit's singular or plural label and its symbol.
	''' </summary>
	Public Sub MajQuantiteDansPrise(ByRef Prise As TypePrise)
        '--------------------------------------------------------------------------------------
        'Fonction qui permet de calculer la quantite en fonction de l'unite
        'Utilisee pas frmMedicament
        '--------------------------------------------------------------------------------------
        
        If Prise.NumUniteQuantite <> Prise.UniteQuantite.NumUnite Then
            ' The unit record is reloaded by number only when NumUniteQuantite differs from the
            ' one already held.
            Prise.UniteQuantite = vidal.interface_vidal.LectureUniteParNum(Prise.NumUniteQuantite) '03/02/2000
        End If
        
		' Cleared first so that a zero or negative quantity leaves an empty label rather than a
		' stale one.
		Prise.LibelleQuantite = "" '01/04/2000
		If Prise.QuantitePrise > 0 Then
            Prise.LibelleQuantite = Prise.LibelleQuantitePriseSaisie & " " '28/04/00
            ' The plural is used only strictly above 1, so 1 and fractions such as 0.5 take the
            ' singular label; quantity 2 with entered text "2" gives "2 " followed by the plural
            ' label.
            If Prise.QuantitePrise > 1 Then
                Prise.LibelleQuantite = Prise.LibelleQuantite & Prise.UniteQuantite.libellePluriel '20/03/2000
            Else
                Prise.LibelleQuantite = Prise.LibelleQuantite & Prise.UniteQuantite.libelle
            End If
            ' The symbol is appended in parentheses only when it is non-empty.
            If Prise.UniteQuantite.Symbole <> "" Then
                Prise.LibelleQuantite = Prise.LibelleQuantite & " (" & Prise.UniteQuantite.Symbole & ")" '12/05/00
            End If
        End If
        
    End Sub
    
	''' <summary>
	''' Rebuilds every derived field of a PosoSemp from its stored unit numbers, quantities and
	''' frequency label, then decides whether the entry is valid; Medicament is handed on together
	''' with the patient-side quantity unit.
	''' </summary>
	Public Sub InitPosoSemp(ByRef PosoSemp As TypePosoSemp, ByRef Medicament As TypeMedicament)
        '			DESCRIPTION : Initialisation des informations complementaires a la poso du semp
        '			              a partir du format serialise precedemment lu
        '			DATE : 13/7/2000
        '
        Dim ii As Short
        
        ' Derived fields are reset up front so that a failed or skipped lookup below leaves
        ' neutral values instead of those from a previous call.
        PosoSemp.FlgValide = False
        PosoSemp.UniteQuantite = razUnite()
        PosoSemp.LibelleQuantitePatient = ""
        PosoSemp.LibelleQuantitePatientPluriel = ""
        PosoSemp.DebutLibelleUniteQuantite = ""
        PosoSemp.FinLibelleUniteQuantite = ""
        PosoSemp.UniteQuantitePatient = razUnite()
        PosoSemp.UniteFrequence = razUnite()
        PosoSemp.FrequenceSempEnJours = 0 'RealType
        PosoSemp.UniteDuree = razUnite()
        PosoSemp.DureeSempEnJours = 0 'RealType
        
        If PosoSemp.NumUniteQuantite <> PosoSemp.UniteQuantite.NumUnite Then '03/02/2000
            PosoSemp.UniteQuantite = vidal.interface_vidal.LectureUniteParNum(PosoSemp.NumUniteQuantite)
        End If
        
        ' Labels and the patient unit are derived only when the quantity unit lookup yields a
        ' valid record.
        If PosoSemp.UniteQuantite.FlgValide Then
            PosoSemp.LibelleQuantitePatient = PosoSemp.UniteQuantite.libelle
            PosoSemp.LibelleQuantitePatientPluriel = PosoSemp.UniteQuantite.libellePluriel '19/01/2000
            
            PosoSemp.DebutLibelleUniteQuantite = PosoSemp.UniteQuantite.libelle
            PosoSemp.FinLibelleUniteQuantite = "" '07/04/2000
            
            ' A unit label containing "/" is split around the first slash into a start part and an
            ' end part, each trimmed; for example "mg/kg" gives "mg" and "kg".
            ii = InStr(PosoSemp.UniteQuantite.libelle, "/")
            If ii > 0 Then
                PosoSemp.DebutLibelleUniteQuantite = Trim(Mid(PosoSemp.UniteQuantite.libelle, 1, ii - 1)) '07/04/2000
                PosoSemp.FinLibelleUniteQuantite = Trim(Mid(PosoSemp.UniteQuantite.libelle, ii + 1)) '07/04/2000
            End If
            
            ' Without a slash, the first " par " is tried instead: in "mg par kg" it is found at
            ' position 3, Mid up to 3 gives "mg " and Mid from 7 gives " kg", both trimmed. With
            ' neither separator, the start part stays the whole label and the end part stays
            ' empty.
            If ii = 0 Then
                ii = InStr(PosoSemp.UniteQuantite.libelle, " par ")
                If ii > 0 Then
                    PosoSemp.DebutLibelleUniteQuantite = Trim(Mid(PosoSemp.UniteQuantite.libelle, 1, ii)) '07/04/2000
                    PosoSemp.FinLibelleUniteQuantite = Trim(Mid(PosoSemp.UniteQuantite.libelle, ii + 4)) '07/04/2000
                End If
            End If
            ' The patient-side unit is looked up by the start part's label, not by number.
            PosoSemp.UniteQuantitePatient = vidal.interface_vidal.LectureUniteParLibelle(PosoSemp.DebutLibelleUniteQuantite)
            AjouteUniteQuantiteParUnite(PosoSemp.UniteQuantitePatient, Medicament, True) '04/05/00
        End If
        
        If PosoSemp.NumUniteFrequence <> PosoSemp.UniteFrequence.NumUnite Then '03/02/2000
            PosoSemp.UniteFrequence = vidal.interface_vidal.LectureUniteParNum(PosoSemp.NumUniteFrequence)
        End If
        ' When the frequency unit is valid, the label is rebuilt from FrequencePosoSemp and the
        ' unit's plural label, so 6 and "heures" give "Toutes les 6 heures"; otherwise the stored
        ' label is kept.
        If PosoSemp.UniteFrequence.FlgValide Then
            PosoSemp.LibelleFrequenceSemp = "Toutes les " & PosoSemp.FrequencePosoSemp & " " & PosoSemp.UniteFrequence.libellePluriel '30/04/2007
        End If
        
        ' Option Compare Text makes these = and InStr tests case-insensitive, so the capitalised
        ' "Toutes les 6 heures" built above still matches "toutes les 6 heures" and yields 6/24 =
        ' 0.25 day. Each branch turns a known label into an interval in days.
        If PosoSemp.LibelleFrequenceSemp <> "" Then
            If PosoSemp.LibelleFrequenceSemp = "type de fréquence non-spécifié" Then
                ' Labels with no periodic interval map to 0.
                PosoSemp.FrequenceSempEnJours = 0
            ElseIf PosoSemp.LibelleFrequenceSemp = "1 Prise" Or PosoSemp.LibelleFrequenceSemp = "en 1 Prise" Then  '07/04/2000
                PosoSemp.FrequenceSempEnJours = 0
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 2 heures" Then '07/04/2000
                PosoSemp.FrequenceSempEnJours = 1 / 12 '0.083333336
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 3 heures" Then '27/01/2000
                PosoSemp.FrequenceSempEnJours = 0.125 '3/24
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 4 heures" Then
                PosoSemp.FrequenceSempEnJours = 4 / 24 '0.16666667
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 5 heures" Then
                PosoSemp.FrequenceSempEnJours = 5 / 24 '0.20833333
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 4 à 6 heures" Then  '04/05/2000
                ' The 4 to 6 hour range is stored as about 4/24, the lower bound of the range.
                PosoSemp.FrequenceSempEnJours = 0.16666667
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 6 heures" Then
                PosoSemp.FrequenceSempEnJours = 6 / 24  '05/11/2007
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 8 heures" Then
                PosoSemp.FrequenceSempEnJours = 8 / 24 '05/11/2007
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 12 heures" Then
                PosoSemp.FrequenceSempEnJours = 12 / 24 '05/11/2007
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 24 heures" Then
                PosoSemp.FrequenceSempEnJours = 1
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 48 heures" Then
                PosoSemp.FrequenceSempEnJours = 2
            ElseIf PosoSemp.LibelleFrequenceSemp = "toutes les 72 heures" Then
                PosoSemp.FrequenceSempEnJours = 3
            ElseIf InStr(PosoSemp.LibelleFrequenceSemp, "toutes les n heures") = 1 Then
                ii = InStr(PosoSemp.LibelleFrequenceSemp, "(")
                Dim jj As Short = InStr(Mid(PosoSemp.LibelleFrequenceSemp, ii + 1), " ")
                PosoSemp.FrequenceSempEnJours = Val(Mid(PosoSemp.LibelleFrequenceSemp, ii + 1, jj - 1)) / 24
            ElseIf InStr(PosoSemp.LibelleFrequenceSemp, "Par 24 heures") = 1 Then '06/04/2000
                PosoSemp.FrequenceSempEnJours = 1
            ElseIf PosoSemp.LibelleFrequenceSemp = "Par 48 heures" Then
                PosoSemp.FrequenceSempEnJours = 2
            ElseIf PosoSemp.LibelleFrequenceSemp = "Par 72 heures" Then
                PosoSemp.FrequenceSempEnJours = 3
            ElseIf PosoSemp.LibelleFrequenceSemp = "Par an" Then '10/07/2007 modif 16/02/2004
                PosoSemp.FrequenceSempEnJours = 365
            ElseIf PosoSemp.LibelleFrequenceSemp = "Par jour" Then '06/04/2000
                PosoSemp.FrequenceSempEnJours = 1
            ElseIf PosoSemp.LibelleFrequenceSemp = "Par heure" Then '16/02/2004 modif 10/07/2007
                PosoSemp.FrequenceSempEnJours = 1 / 24 '0.041666668
            ElseIf PosoSemp.LibelleFrequenceSemp = "Par minute" Then '16/02/2004
                PosoSemp.FrequenceSempEnJours = 1 / 1440 '0.00069444446
            ElseIf PosoSemp.LibelleFrequenceSemp = "Par mois" Then '30/04/2007
                ' A month is taken as 365/12, about 30.42 days.
                PosoSemp.FrequenceSempEnJours = 365 / 12 '30.416666
            ElseIf PosoSemp.LibelleFrequenceSemp = "Par semaine" Then  '06/04/2000
                PosoSemp.FrequenceSempEnJours = 7
            ElseIf InStr(PosoSemp.LibelleFrequenceSemp, "(espacer les prises") = 1 Then  '06/04/2000
                PosoSemp.FrequenceSempEnJours = 1
            Else
                ' Any other non-empty label is passed to StopDev, and FrequenceSempEnJours keeps
                ' the 0 set at the start.
                StopDev(".LibelleFrequenceSemp :" & PosoSemp.LibelleFrequenceSemp & vbCrLf)
            End If
        End If
        
        
        ' The duration unit follows the same rule of refreshing only on a number mismatch.
        If PosoSemp.NumUniteDuree <> PosoSemp.UniteDuree.NumUnite Then '03/02/2000
            PosoSemp.UniteDuree = vidal.interface_vidal.LectureUniteParNum(PosoSemp.NumUniteDuree)
        End If
        
        If PosoSemp.UniteDuree.FlgValide Then
            ' Dividing by 86400, the number of seconds in a day, treats OrdreGrandeur here as
            ' seconds per unit; for example 3 units with OrdreGrandeur 86400 give 3 days.
            PosoSemp.DureeSempEnJours = PosoSemp.DureePosoSemp * PosoSemp.UniteDuree.OrdreGrandeur / 86400 '05/10/99
        End If
        
        ' An entry is valid when it has a positive quantity or a positive duration in days. The
        ' two rules below can only turn validity off, never on.
        PosoSemp.FlgValide = (PosoSemp.QuantitePosoSemp > 0) Or (PosoSemp.DureeSempEnJours > 0)
        ' Identifiers 9 and above are rejected whatever their content.
        If PosoSemp.IdPosoSemp >= 9 Then PosoSemp.FlgValide = False
        
        'Suppression des posologies "apres chaque repas" et "avant chaque repas" en fonction des preferences 76
        If bpref(76) And (PosoSemp.IdPosoSemp = 3 Or PosoSemp.IdPosoSemp = 4) Then PosoSemp.FlgValide = False
        
    End Sub
    
    
	''' <summary>
	''' Builds the patient-facing text of a PosoSemp: the quantity with its singular or plural label
	''' and the frequency, then the duration, then the drug-side text in parentheses, then any
	''' non-controllable note.
	''' </summary>
	Public Function LibellePosoSempPatient(ByRef PosoSemp As TypePosoSemp) As String
        '			DESCRIPTION : Retourne le libelle de la posologie telle que definie par le semp
        '			DATE : 25/4/2000
        '
        If PosoSemp.FlgValide Then
            LibellePosoSempPatient = ""
            
            ' The singular is used up to 1, and that branch adds a trailing space. For example
            ' QuantitePatient 2 gives the quantity passed through Arrondi with 3, a space, the
            ' plural label, a space and the frequency label.
            If PosoSemp.QuantitePatient > 0 Then
                LibellePosoSempPatient = LibellePosoSempPatient & Arrondi(PosoSemp.QuantitePatient, 3) & " "
                If PosoSemp.QuantitePatient <= 1 Then '13/05/2008
                    LibellePosoSempPatient = LibellePosoSempPatient & PosoSemp.LibelleQuantitePatient & " " '20/03/2000
                Else
                    LibellePosoSempPatient = LibellePosoSempPatient & PosoSemp.LibelleQuantitePatientPluriel '20/03/2000
                End If
                LibellePosoSempPatient = LibellePosoSempPatient & " " & PosoSemp.LibelleFrequenceSemp '06/04/2000
            End If
            
            ' The duration number is followed by the duration unit's singular label when it is at
            ' most 1, otherwise by its plural label.
            If PosoSemp.DureePosoSemp > 0 Then
                LibellePosoSempPatient = LibellePosoSempPatient & Arrondi(PosoSemp.DureePosoSemp, 3) '20/03/2000
                If PosoSemp.DureePosoSemp <= 1 Then '13/05/2008
                    LibellePosoSempPatient = LibellePosoSempPatient & " " & PosoSemp.UniteDuree.libelle
                Else
                    LibellePosoSempPatient = LibellePosoSempPatient & " " & PosoSemp.UniteDuree.libellePluriel
                End If
            End If
            
            ' The drug-side wording from LibellePosoSempMed is added in parentheses in two cases:
            ' when the drug unit label differs from the patient label, or when quantity, quantity
            ' in days and duration are all zero, in which case the text above would otherwise be
            ' empty.
            If (PosoSemp.UniteQuantite.libelle <> PosoSemp.LibelleQuantitePatient) Or ((PosoSemp.QuantitePatient = 0) And (PosoSemp.QuantitePatientEnJours = 0) And (PosoSemp.DureePosoSemp = 0)) Then '13/05/2008
                LibellePosoSempPatient = LibellePosoSempPatient & " ( " & LibellePosoSempMed(PosoSemp)
                LibellePosoSempPatient = LibellePosoSempPatient & " )"
            End If
            
            If Not PosoSemp.FlgControlable Then
                LibellePosoSempPatient = LibellePosoSempPatient & "  NON CONTROLABLE: " & PosoSemp.LibelleNonControlable
            End If
        Else
            ' An invalid entry yields a fixed marker text instead of a dosage.
            LibellePosoSempPatient = "PosoSemp + NON VALIDE"
        End If
        
    End Function
    
	''' <summary>
	''' Drug-side counterpart of LibellePosoSempPatient: it uses QuantitePosoSemp and the drug
	''' quantity unit, writes numbers without rounding and ends each part with a space. For example
	''' quantity 1 and duration 5 give "1 ", the singular unit, the frequency, then "5 " and the
	''' plural duration unit.
	''' </summary>
	Public Function LibellePosoSempMed(ByRef PosoSemp As TypePosoSemp) As String
        '			DESCRIPTION : Retourne le libelle de la posologie telle que definie par le semp
        '			DATE : 4/5/2000
        '
        If PosoSemp.FlgValide Then
            LibellePosoSempMed = ""
            
            If PosoSemp.QuantitePosoSemp > 0 Then
                LibellePosoSempMed = LibellePosoSempMed & PosoSemp.QuantitePosoSemp & " "
                If PosoSemp.QuantitePosoSemp <= 1 Then
                    LibellePosoSempMed = LibellePosoSempMed & PosoSemp.UniteQuantite.libelle & " "
                Else
                    LibellePosoSempMed = LibellePosoSempMed & PosoSemp.UniteQuantite.libellePluriel & " "
                End If
                LibellePosoSempMed = LibellePosoSempMed & PosoSemp.LibelleFrequenceSemp & " "
            End If
            
            If PosoSemp.DureePosoSemp > 0 Then
                LibellePosoSempMed = LibellePosoSempMed & PosoSemp.DureePosoSemp & " "
                If PosoSemp.DureePosoSemp <= 1 Then
                    LibellePosoSempMed = LibellePosoSempMed & PosoSemp.UniteDuree.libelle & " "
                Else
                    LibellePosoSempMed = LibellePosoSempMed & PosoSemp.UniteDuree.libellePluriel & " "
                End If
            End If
        Else
            LibellePosoSempMed = "PosoSemp + NON VALIDE"
        End If
        
    End Function
    
	''' <summary>
	''' Prepares the late-bound print target p for the separator: its colour comes from the OLE
	''' colour value and its font is resized to 6 times the form's KEcran factor. The ordonnance's
	''' HauteurNonAld is then reset to 0.
	''' </summary>
	Public Sub EditionSeparateurAld(ByRef f As Object, ByRef p As Object, ByRef Ordonnance As TypeOrdonnance, ByRef couleur As Integer)
        '-------------------------------------------------------------------------------------
        'Description : Insertion du saut de page pour les medicaments n'engageant pas l'ALD
        'Date        : 9/9/2003
        '-------------------------------------------------------------------------------------
        
        p.ForeColor = System.Drawing.ColorTranslator.FromOle(couleur)
        p.Font = VB6.FontChangeSize(p.Font, 6 * f.KEcran)
        
        For ii As Short = 1 To 100
        Next
        Ordonnance.HauteurNonAld = 0
    End Sub
    
    ''' <summary>
    ''' Counts how many of the patient's forbidden items this drug hits and returns that count: one
    ''' for the drug itself, one for each active substance matching any forbidden substance, and one
    ''' for a forbidden route. The count overwrites the drug's IdInteractionInterdit slot, but the
    ''' message lines are appended to its existing text, so per-drug arrays need clearing between
    ''' runs.
    ''' </summary>
    Public Function CalculInteractionInterdit(ByRef Medicament As TypeMedicament, ByRef patient As TypePatient, Optional ByRef libelle As String = "") As Short
        '-------------------------------------------------------------------------------------
        'Description : Verifie si le med est interdit
        'Date        : 15/06/2020
        '-------------------------------------------------------------------------------------
        Dim i, j As Short
        
        ' libelle is ByRef, so whatever the caller passed in is discarded and it returns only this
        ' call's lines.
        libelle = ""
        CalculInteractionInterdit = 0
        ' Each search uses Exit For, so afterwards i is below the count only if a match was found;
        ' with no match the loop ends with i equal to the count.
        For i = 0 To patient.NbMedicamentInterdit - 1
            If (Medicament.NumMed = patient.MedicamentInterdit(i).NumClasse) Then Exit For
        Next
        If i < patient.NbMedicamentInterdit Then
            CalculInteractionInterdit = CalculInteractionInterdit + 1
            libelle = libelle & "Médicament interdit : " & Medicament.LibelleMed & vbCrLf
        End If
        ' The inner search restarts for every active substance, so a drug with two forbidden
        ' substances adds 2. Each message names the first matching forbidden substance, whose
        ' index is still held in i.
        For j = 0 To Medicament.NbSubstanceActive - 1
            For i = 0 To patient.NbSubstanceInterdit - 1
                If (vidal.interface_vidal.CompareSubstance(patient.SubstanceInterdit(i).CodeClasse, Medicament.SubstanceActive(j).CodeClasse)) Then Exit For
            Next
            If i < patient.NbSubstanceInterdit Then
                CalculInteractionInterdit = CalculInteractionInterdit + 1
                libelle = libelle & "Substance Interdite : " & patient.SubstanceInterdit(i).LibelleClasse & " => " & Medicament.LibelleMed & vbCrLf
            End If
        Next
        ' Only the route number held in the drug's posologie (NuumVoie) is compared.
        For i = 0 To patient.NbVoieInterdit - 1
            If (patient.VoieInterdit(i).NumClasse = Medicament.Posologie.NuumVoie) Then Exit For
        Next
        If i < patient.NbVoieInterdit Then
            CalculInteractionInterdit = CalculInteractionInterdit + 1
            libelle = libelle & "Voie d'administration Interdite : " & patient.VoieInterdit(i).LibelleClasse & " => " & Medicament.LibelleMed & vbCrLf
        End If
        ' For example, a forbidden drug with one forbidden substance and no forbidden route stores
        ' 2 here, with two lines of text.
        Medicament.Interaction_Renamed(IdInteractionInterdit) = CalculInteractionInterdit
        Medicament.LibelleInteraction(IdInteractionInterdit) = Medicament.LibelleInteraction(IdInteractionInterdit) & libelle
        
    End Function
    
    ''' <summary>
    ''' Turns an age in years, read with Val, into text. Below 3 it gives whole months, so 2.5 gives
    ''' "30 mois"; from 3 it gives whole years, so 3.7 gives "3 ans". Non-numeric input reads as 0
    ''' and gives "0 mois".
    ''' </summary>
    Public Function LibelleAge(ByRef age As Object) As String
        '-------------------------------------------------------------------------------------
        'Description : Retourne le libelle de l'age du patient
        'Date        : 31/12/2003
        '-------------------------------------------------------------------------------------
        Dim page As Double
        
        page = Val(age)
        If (page < 3) Then
            LibelleAge = CStr(Int(page * 12)) & " mois"
        Else
            LibelleAge = CStr(Int(page)) & " ans"
        End If
    End Function
    
    ''' <summary>
    ''' Returns the header line shown above each interaction category. For the physiological
    ''' category it also appends the patient's sex, age, weight, and any pregnancy, breastfeeding
    ''' and creatinine clearance values.
    ''' </summary>
    Public Function LibelleInteraction(ByRef IdInteraction As Short, ByRef patient As TypePatient) As String
        '-------------------------------------------------------------------------------------
        'Description : Retourne le libelle de l'interaction
        'Date        : 30/03/2001
        '-------------------------------------------------------------------------------------
        Dim FlgCalculGrossesse As Boolean
        
        ' True only for ages strictly between 15 and 40 combined with one of the three listed sex
        ' codes, so an age of exactly 15 is excluded. It is used below only when no amenorrhoea or
        ' breastfeeding weeks are recorded.
        FlgCalculGrossesse = Val(patient.age) > 15 And Val(patient.age) < 40 And (patient.sexe = sexe_Feminin Or patient.sexe = SexeAvecGrossesse Or patient.sexe = SexeAvecGrossesseOuAllaitement)
        Select Case IdInteraction
            Case IdInteractionPosologie '31/01/2008
                LibelleInteraction = "   ***   POSOLOGIE   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"
            Case IdInteractionEntreMedicament
                LibelleInteraction = "   ***   INTERACTIONS ENTRE MEDICAMENTS   ***" & vbCrLf
                LibelleInteraction = LibelleInteraction & "Référence des informations : " & _
                    "http://ansm.sante.fr/Dossiers/Interactions-medicamenteuses/Interactions-medicamenteuses" '13/02/2006
            Case IdRedondanceSubstance '01/02/2008
                LibelleInteraction = "   ***   REDONDANCE DE SUBSTANCE ACTIVE   ***   ( Référence des informations: Base SEMP-Vidal )"
            Case IdInteractionInterdit
                LibelleInteraction = "   ***   INTERDITS   ***"
            Case IdInteractionPatho
                LibelleInteraction = "   ***   INTERACTIONS AVEC LES PATHOLOGIES DU PATIENT   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"
            Case IdInteractionPhysio
                LibelleInteraction = "   ***   INTERACTIONS AVEC LES VALEURS PHYSIOLOGIQUES OU BIOLOGIQUES DU PATIENT   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"
                LibelleInteraction = LibelleInteraction & "   "
                LibelleInteraction = LibelleInteraction & "Sexe = " & LibelleSexe(patient.sexe)
                LibelleInteraction = LibelleInteraction & "   -   Age = " & CStr(Int(Val(patient.age))) & " ans"
                ' Weight appears only when Poids is positive, and the printed text is taken from
                ' SPoids.
                If patient.Poids > 0 Then LibelleInteraction = LibelleInteraction & "   -   Poids = " & patient.SPoids & " Kg" '13/02/2004
                ' Recorded weeks take priority over the generic childbearing-age mention; the
                ' format "#.0" prints one decimal, for example 12.5.
                If patient.Amenorrhee > 0 Then '31/12/2003
                    LibelleInteraction = LibelleInteraction & "   -   Aménorrhée =  = " & VB6.Format(patient.Amenorrhee, "#.0") & " sem"
                ElseIf FlgCalculGrossesse Then
                    LibelleInteraction = LibelleInteraction & "   -   Femme en age de procréer"
                End If
                If patient.Allaitement > 0 Then '31/12/2003
                    LibelleInteraction = LibelleInteraction & "   -   Allaitement =  = " & VB6.Format(patient.Allaitement, "#.0") & " sem"
                ElseIf FlgCalculGrossesse Then
                    LibelleInteraction = LibelleInteraction & "   -   Femme en age d'allaiter"
                End If
                ' Clearance is shown only when it is positive.
                If patient.ClairanceCreatinine > 0 Then LibelleInteraction = LibelleInteraction & "   -   Clairance de la Créatinine =  = " & patient.ClairanceCreatinine & " ml/min"
            Case IdParticulariteAllergie
                LibelleInteraction = "   ***   ALLERGIE   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"
            Case IdParticulariteMedicament
                LibelleInteraction = "   ***   PARTICULARITE MEDICAMENT   ***   ( Référence des informations: Base SEMP-Vidal )"
            Case IdInteractionPhysicoChimique
                LibelleInteraction = "   ***   INTERACTIONS PHYSICO-CHIMIQUE   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"
            Case IdInteractionAlimentaire
                LibelleInteraction = "   ***   INTERACTIONS ALIMENTAIRE   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"
            ' Unknown identifiers give an empty header and are passed to StopDev.
            Case Else
                LibelleInteraction = ""
                StopDev("")
        End Select
    End Function
    
    ''' <summary>
    ''' Recomputes every interaction count and text of the treatment ordonnance under a wait cursor,
    ''' then updates form f. The steps must run in the order below, because later ones read what
    ''' earlier ones reset or fill.
    ''' </summary>
    Public Sub CalculInteractionsOrdonnance(ByRef f As Object, ByRef Ordonnance As TypeOrdonnance, ByRef patient As TypePatient)
        '-------------------------------------------------------------------------------------
        'Description : Calcul et positionnement des interactions de toute une ordonnance
        '               sur la propriete "Interaction"
        'Date        : 29/3/2001
        '-------------------------------------------------------------------------------------
        Dim n, j As Short
        Dim Curseur As System.Windows.Forms.Cursor
        
        ' The current cursor is saved here and restored at the end, so the wait cursor does not
        ' outlast the calculation.
        Curseur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        
        ' All later work uses the module-level OrdonnanceTraitement, filled from OrdonnanceEnCours
        ' by this call, not the Ordonnance argument.
        Call CompacteAvecOrdonnanceTraitement(OrdonnanceEnCours)
        With OrdonnanceTraitement
            ' ReDim without Preserve clears the totals; indices run from 0 to
            ' IdDerniereInteraction.
            ReDim .Interaction_Renamed(IdDerniereInteraction)
            ReDim .LibelleInteraction(IdDerniereInteraction)
            
            '21/01/2004
            'bloc transposé de fullCalculInteractionOrdo
            For n = 0 To .NbMedicament - 1 '04/04/2003
                ' Every drug starts out eligible. A chronic-prescription entry is switched off
                ' when another entry with the same NumMed is flagged FlgcChronique, so the same
                ' drug is not checked twice.
                .Medicament(n).FlgInteraction = True '14/01/2004
                If .Medicament(n).FlgOrdoChronique Then
                    For j = 0 To .NbMedicament - 1
                        If (n <> j) And (.Medicament(n).NumMed = .Medicament(j).NumMed) Then
                            If .Medicament(j).FlgcChronique Then
                                .Medicament(n).FlgInteraction = False
                                Exit For
                            End If
                        End If
                    Next
                End If
                
            Next
            
            'Raz des Interactions a chaque level
            For n = 0 To .NbMedicament - 1
                ' Per-drug counts and texts must be cleared before calculation, because per-drug
                ' text is appended to, as in CalculInteractionInterdit.
                ReDim .Medicament(n).Interaction_Renamed(IdDerniereInteraction) '14/01/2004
                ReDim .Medicament(n).LibelleInteraction(IdDerniereInteraction) '14/01/2004
            Next
            
            For n = 0 To .NbMedicament - 1
                ' A drug is checked only if all of these hold: the drug base is not flagged
                ' obsolete, today's date lies within its start and end dates inclusive, it is
                ' valid, alerts are on for it or for the whole ordonnance, and it survived the
                ' duplicate step. VB And evaluates every operand.
                If Not base_med_obselete And (.Medicament(n).Posologie.DateDebut <= CDate(sDateJour) And .Medicament(n).Posologie.DateFin >= CDate(sDateJour) And .Medicament(n).FlgValide And (.Medicament(n).FlgAlerte Or .FlgToutesLesAlertes) And .Medicament(n).FlgInteraction) Then '13/10/2011
                    CalculInteractionsMedicament(OrdonnanceTraitement, n, patient)
                End If
            Next
            ' Cross-drug interactions are computed once for the whole ordonnance, after the
            ' per-drug pass.
            vidal.interface_vidal.CalculInteractionEntreTousMedicaments(OrdonnanceTraitement) '05/02/2008
            
            For n = 0 To .NbMedicament - 1 '11/01/2005
                ' This condition must stay identical to the one above, so that only checked drugs
                ' are summed.
                If Not base_med_obselete And (.Medicament(n).Posologie.DateDebut <= CDate(sDateJour) And .Medicament(n).Posologie.DateFin >= CDate(sDateJour) And .Medicament(n).FlgValide And (.Medicament(n).FlgAlerte Or .FlgToutesLesAlertes) And .Medicament(n).FlgInteraction) Then '13/10/2011
                    For j = 0 To UBound(.Interaction_Renamed)
                        ' When the entry comes from the current ordonnance, its results are copied
                        ' back to the matching drug of OrdonnanceEnCours through
                        ' NumMedicamentTraitement.
                        If .Medicament(n).FlgordoEnCours Then
                            OrdonnanceEnCours.Medicament(.Medicament(n).NumMedicamentTraitement).Interaction_Renamed(j) = .Medicament(n).Interaction_Renamed(j) '06/01/2005
                        End If
                        ' Totals add the per-category counts across drugs, so counts of 1 and 2 in
                        ' one category total 3; texts are concatenated only when the count is
                        ' nonzero.
                        .Interaction_Renamed(j) = .Interaction_Renamed(j) + .Medicament(n).Interaction_Renamed(j)
                        If .Medicament(n).Interaction_Renamed(j) <> 0 Then .LibelleInteraction(j) = .LibelleInteraction(j) & .Medicament(n).LibelleInteraction(j)
                    Next
                End If
            Next
            
            ' The ordonnance flag ends True when any category total is nonzero.
            .FlgInteraction = False
            For n = 0 To .NbMedicament - 1
                For j = 0 To UBound(.Interaction_Renamed)
                    .FlgInteraction = .FlgInteraction Or .Interaction_Renamed(j) <> 0 '11/02/2004
                Next
            Next
            ' The form is late-bound: its TOrdoEnV8 control is hidden and the form is repainted.
            f.TOrdoEnV8.Visible = False
            f.Refresh()
        End With
        
        System.Windows.Forms.Cursor.Current = Curseur
        
    End Sub
    
    
    ''' <summary>
    ''' Leaves NumInteractionRmo as a fresh one-element array (index 0) holding the default value,
    ''' discarding any earlier content.
    ''' </summary>
    Public Sub CalculListeRmo(ByRef Ordonnance As TypeOrdonnance)
        '-------------------------------------------------------------------------------------
        'Description : Recherche et cumul de toutes les interactions RMO de l'ordonnance
        'Date        : 14/10/2005
        '-------------------------------------------------------------------------------------
        
        ReDim Ordonnance.NumInteractionRmo(0)
    End Sub
    
End Module
