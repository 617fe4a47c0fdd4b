''' <summary>
''' Holds shared module state for CPS cards: a holder block and eleven situation blocks, plus a
''' second set of the same shape, together with values for replacement and practice modes. Two
''' groups of named constants give field indexes. The first group addresses the holder block and the
''' second addresses a situation block, which is why both groups start at 0. estCarteCentreDeSante
''' reads bloc1cps and situcps directly, so both must be filled before it is called. The remaining
''' types carry practitioner options and the enumerations those options use.
''' </summary>
Public Module structures_publiques_cps
	
	Public indbcps As Integer
	Public bloc1cps As Structures_publiques_services.SSVBloc
	Public bloc1cps2 As Structures_publiques_services.SSVBloc
	Public situec2 As Short
	Public cpspresente As Short
	Public identtableprat As Integer

    Public moderemplacement As Short
    Public identremplacant As String
    Public cleidentremplacant As String
    Public identremplace As String
    Public cleidentremplace As String
    Public identNatRemplace As String
    Public modecentredesante As Boolean

    Public enlecturecps As Short
    Public enlecturecps2 As Short

    Public gestionCCAM As Boolean
    Public gestionNGAP As Boolean
    Public gestionExecutant As Boolean
    Public rsPraticien As DAO.Recordset

    Public situec As Short = 0
    ''' <summary>
    ''' situcps(10) declares 11 slots, indexes 0 to 10, so any situation number used with these
    ''' arrays must stay within that range.
    ''' </summary>
    Public situcps(10) As Structures_publiques_services.SSVBloc
    Public situcps2(10) As Structures_publiques_services.SSVBloc

    ''' <summary>
    ''' Field indexes into the holder block. CPS_NOM (5) is the index that estCarteCentreDeSante
    ''' checks in bloc1cps.
    ''' </summary>
    Public Const CPS_TYPE_CARTE As Short = 0
    Public Const CPS_TYPE_IDENT As Short = 1
    Public Const CPS_NUMERO_IDENT As Short = 2
    Public Const CPS_CLE_IDENT As Short = 3
    Public Const CPS_CIVILITE As Short = 4
    Public Const CPS_NOM As Short = 5
    Public Const CPS_PRENOM As Short = 6

    ''' <summary>
    ''' Field indexes into a situation block. They restart at 0 because they address a different
    ''' block from the group above.
    ''' </summary>
    Public Const CPS_NUMERO_SITUATION As Short = 0
    Public Const CPS_MODE_EXERCICE As Short = 1
    Public Const CPS_STATUT_EXERCICE As Short = 2
    Public Const CPS_SECTEUR_ACTIVITE As Short = 3
    Public Const CPS_TYPE_IDENT_STRUCTURE As Short = 4
    Public Const CPS_IDENT_STRUCTURE As Short = 5
    Public Const CPS_CLE_IDENT_STRUCTURE As Short = 6
    Public Const CPS_RAISON_SOCIALE_STRUCTURE As Short = 7
    Public Const CPS_IDENT_FACTURATION As Short = 8
    Public Const CPS_CLE_IDENT_FACTURATION As Short = 9
    Public Const CPS_IDENT_REMPLACE As Short = 10
    Public Const CPS_CLE_IDENT_REMPLACE As Short = 11
    Public Const CPS_CODE_CONVENTION As Short = 12
    Public Const CPS_CODE_SPECIALITE As Short = 13
    Public Const CPS_ZONE_TARIFAIRE As Short = 14
    Public Const CPS_ZONE_IK As Short = 15
    Public Const CPS_AGREMENT1 As Short = 16
    Public Const CPS_AGREMENT2 As Short = 17
    Public Const CPS_AGREMENT3 As Short = 18
    Public Const CPS_HABILITATION_FSE As Short = 19
    Public Const CPS_HABILITATION_LOT As Short = 20

    ' Publiques
    Public carte_de_test As Boolean = False
    ''' <summary>
    ''' Gets its result by testing one situation block against fixed values; all tests must pass for
    ''' True. A situation above 10 throws IndexOutOfRangeException.
    ''' </summary>
    Public Function estCarteCentreDeSante(ByVal situation As Short) As Boolean

        ' By the constants above, indexes 12 to 15 are the convention, speciality, tarif zone and
        ' IK zone codes. Index 8 is the billing identifier, whose third character must be "0".
        ' Index 10 is the replaced identifier, which must be blank, and the holder's name field
        ' must be non-empty. The inner pair uses And, so both sides are evaluated. Mid returns ""
        ' for a field shorter than three characters, which fails that test.
        If situcps(situation).Fields(13) = "99" _
            AndAlso situcps(situation).Fields(14) = "99" _
            AndAlso situcps(situation).Fields(12) = "9" _
            AndAlso situcps(situation).Fields(15) = "09" _
            AndAlso (Mid(situcps(situation).Fields(8), 3, 1) = "0" And Trim(situcps(situation).Fields(10)) = "") _
            AndAlso bloc1cps.Fields(5) <> "" Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Fields have no initialisers, so the Booleans start False, the Integers 0 and caisseexecutant
    ''' Nothing.
    ''' </summary>
    Public Class optionsPraticienStr
        Public gestionCCAM As Boolean

        Public gestionNGAP As Boolean

        Public utilisationSTS As Boolean
        Public stsassistanceauto As Boolean
        Public stsaffichageinformation As Boolean

        Public gestionexecutant As Boolean
        Public caisseexecutant As String

        Public detailoptionRechCCAM As Integer
        Public detailcadrerechccam As Integer
        Public defautcodeactivite As Integer
        Public defautcodephase As Integer
    End Class

    ''' <summary>
    ''' NonDefini = 0 is the value an unassigned typeCps variable holds, and the same holds for
    ''' etypeOptionCoordination below.
    ''' </summary>
    Public Enum typeCps As Integer
        NonDefini = 0
        Prescripteur = 1
        Auxiliaire = 2
        Biologiste = 3
        Pharmacien = 4
    End Enum

    Public Enum eTarifsOutreMer As Integer
        Metropole = 0
        Antilles = 1
        Guyane_Reunion = 2
        Mayotte = 3
    End Enum

    Public Enum etypeOptionCoordination As Integer
        NonDefini = 0
        Aucun = 1
        Optam = 2
        OptamCo = 3
    End Enum

    ''' <summary>
    ''' A structure, so assigning it copies every field. Its strings start as Nothing,
    ''' optionCoordination as NonDefini and tarifsOutreMer as Metropole.
    ''' </summary>
    Public Structure optionsPraticien
        Public idPs As String
        Public nomPs As String
        Public prenomPs As String
        Public codeCivilite As String
        Public noIdentFact As String
        Public cleIdentFact As String
        Public codeConventionnel As String
        Public specialite As String
        Public zoneTarifaire As String
        Public zoneIk As String
        Public agrement1 As String
        Public agrement2 As String
        Public agrement3 As String
        Public depassementCMU As Boolean
        Public referent As Boolean

        Public motDePasse As String

        Public telephone As String
        Public mail As String
        Public optionCoordination As etypeOptionCoordination
        Public dateGeneralisteNouveau As String
        Public dateZoneSousMedicalisee As String
        Public tarifsOutreMer As eTarifsOutreMer
        Public desactive As Boolean
    End Structure

End Module
