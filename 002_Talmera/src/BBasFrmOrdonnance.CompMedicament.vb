' Serializes one medication record into a single text string, using nested separators so each
' level of the record stays distinct. The outer level uses the caller's separator, while scalar
' fields and each sub-structure use the separator returned by SepSuivant for the next level down.
' Fields are positional, so changing the order of any concatenation shifts every later field for
' whatever splits the string.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Module BBasFrmOrdonnance
#Region "Routines privées et publiques"
    
    ''' <summary>
    ''' Returns the composed string; the same sep value is used for the outer level throughout, so
    ''' the caller must pass a separator that does not occur inside field text.
    ''' </summary>
    Public Function CompMedicament(ByRef Medicament As TypeMedicament, ByRef sep As String) As String
        Dim retour As String
        Dim StrComp As String
        Dim SepEnreg As String

        ' Scalar fields in the main block are separated by this next-level separator so they do
        ' not collide with the outer sep.
        SepEnreg = SepSuivant(sep)
        ' The header is always sep, the literal 2, sep, the flag text, sep, so readers can check
        ' the flag before parsing anything else.
        retour = sep & CStr(2) & sep & CStr(Medicament.FlgMedEnVersion8) & sep

        ' When the flag is set, the full field set is written; otherwise only three scalar fields
        ' and the posology are written.
        If (Medicament.FlgMedEnVersion8) Then
            StrComp = SepEnreg
            ' The block opens with a leading SepEnreg, so splitting it on SepEnreg yields an empty
            ' first field before NumMed.
            StrComp = StrComp & CStr(Medicament.NumMed) & SepEnreg & CStr(Medicament.TypeBase) & SepEnreg & Medicament.LibellePublicMed & SepEnreg
            StrComp = StrComp & CStr(Medicament.NumUv) & SepEnreg & Medicament.CodeRegroupement & SepEnreg & Medicament.LibelleUv & SepEnreg & CStr(Medicament.prix) & SepEnreg & CStr(Medicament.NbUcdParUv) & SepEnreg & CStr(Medicament.PrixUcdUv) & SepEnreg
            StrComp = StrComp & Medicament.CodeSpecialiteGlobal & SepEnreg & Medicament.LibellePublicSpecialite & SepEnreg & Medicament.CodeClasseATC & SepEnreg & Medicament.LibelleClasseATC & SepEnreg
            StrComp = StrComp & CStr(Medicament.FlgPsychotrope) & SepEnreg & CStr(Medicament.FlgDopant) & SepEnreg & CStr(Medicament.FlgPasDonneeTherapeutique) & SepEnreg
            StrComp = StrComp & CStr(Medicament.NumVigilance) & SepEnreg & Medicament.LibelleVigilance & SepEnreg & Medicament.CommentaireVigilance & SepEnreg
            StrComp = StrComp & CStr(Medicament.PrixUcdSpecialite) & SepEnreg & CStr(Medicament.NbUnitePrise) & SepEnreg & CStr(Medicament.PrixRmbt) & SepEnreg
            StrComp = StrComp & Medicament.LibelleRegimePrix & SepEnreg & Medicament.LibelleModeRmbt & SepEnreg
            ' The doubled SepEnreg at the start of this line leaves an empty field between
            ' LibelleModeRmbt and LibelleDci.
            StrComp = StrComp & SepEnreg & Medicament.LibelleDci & SepEnreg & Medicament.LibelleDosage & SepEnreg
            StrComp = StrComp & CStr(Medicament.FlgPrescriptionRestreinte) & SepEnreg & Medicament.LibellePrescriptionRestreinte & SepEnreg
            ' The trailing pair of SepEnreg leaves another empty field after DateMaj.
            StrComp = StrComp & CStr(Medicament.NbBoiteCalcule) & SepEnreg & CStr(Medicament.PrixPosologie) & SepEnreg & CStr(Medicament.PrixRmbtPosologie) & SepEnreg & Medicament.DateMaj & SepEnreg & SepEnreg

            '8.05
            StrComp = StrComp & CStr(Medicament.FlgSpecialiteDCI) & SepEnreg
            StrComp = StrComp & Medicament.LibelleMed & SepEnreg
            StrComp = StrComp & CStr(Medicament.FlgcChronique) & SepEnreg
            StrComp = StrComp & Medicament.CIPACL13 & SepEnreg
            StrComp = StrComp & CStr(Medicament.FlgSurveillanceRenforcee) & SepEnreg

            StrComp = StrComp & Medicament.BaseMed & SepEnreg
            'Rustine pour cacher les valeurs pas à prendre en compte dans Oscar
            StrComp = StrComp & CStr(Medicament.FlgStupefiant) & SepEnreg

            '/8.05

            retour = retour & StrComp & sep

            ' Each sub-structure is written by its own composer at the next separator level and is
            ' followed by an outer sep.
            retour = retour & CompPosologie(Medicament.Posologie, SepSuivant(sep)) & sep
            retour = retour & CStr(Medicament.NumForme) & sep

            ' Arrays are passed together with their count, so the element count is written
            ' alongside the array contents.
            retour = retour & CompTableauClasse(Medicament.NbSubstanceActive, Medicament.SubstanceActive, SepSuivant(sep)) & sep
            retour = retour & CompTableauClasse(Medicament.NbClasseInteractions, Medicament.ClasseInteraction, SepSuivant(sep)) & sep
            retour = retour & CompTableauClasse(Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed, SepSuivant(sep)) & sep
            retour = retour & CompTableauUnite(Medicament.NbUniteQuantite, Medicament.UniteQuantite, SepSuivant(sep)) & sep
            retour = retour & CompTableauPosologieSemp(Medicament.NbPosologieSemp, Medicament.PosologieSemp, SepSuivant(sep)) & sep
            retour = retour & CompTableauVoie(Medicament.NbVoie, Medicament.Voie, SepSuivant(sep)) & sep
            retour = retour & CompTableauProduit(Medicament.NbProduit, Medicament.produit, SepSuivant(sep)) & sep
            retour = retour & CompTableauClasse(Medicament.NbExcipient, Medicament.Excipient, SepSuivant(sep)) & sep
            retour = retour & CompUnite(Medicament.UnitePrise, SepSuivant(sep)) & sep
            retour = retour & CompTableauClasse(Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed, SepSuivant(sep)) & sep
            retour = retour & CompTableauK(Medicament.Nbk, Medicament.k, SepSuivant(sep)) & sep
            ' These final three fields close the full form, each followed by sep like every other
            ' outer item.
            retour = retour & CStr(Medicament.TypeMedicamentSpecial) & sep
            retour = retour & (Medicament.CodeRef13) & sep
            retour = retour & (Medicament.CodeMedicabase) & sep
        Else

            ' With outer sep S and SepEnreg T, the short form gives S2S<flag>S, then
            ' T<NumMed>T<TypeBase>T<LibellePublicMed>T, then S<posologie>S.
            StrComp = SepEnreg
            StrComp = StrComp & CStr(Medicament.NumMed) & SepEnreg & CStr(Medicament.TypeBase) & SepEnreg & Medicament.LibellePublicMed & SepEnreg

            retour = retour & StrComp & sep

            retour = retour & CompPosologie(Medicament.Posologie, SepSuivant(sep)) & sep

        End If
        ' In the full form, the string ends with an outer sep after CodeMedicabase.
        Return retour

    End Function


#End Region
End Module
