Option Compare Text
Option Strict Off
Option Explicit On

Partial Module BasSysteme

    '----------------------------------------------------------------------------------
    ' Ajout d'une nouvelle valeur a un tableau de type variant
    '-------------------------------------------------------------------------------
    '   -> Valeur : A rechercher dans le tableau.
    '   -> Tableau : Tableau dans lequel doit etre ajoute la valeur a rechercher.
    '   -> Index1, Index2, Index3, Index4 : Index a trouver ou rechercher.
    '   <- Retour : Index courant dans le tableau contenant la valeur a rechercher.
    '----------------------------------------------------------------------------------
    Public Function AjoutDansTableau(ByRef Valeur As Object, ByRef tableau As Object, Optional ByRef Index1 As Object = Nothing, Optional ByRef Index2 As Object = Nothing, Optional ByRef Index3 As Object = Nothing, Optional ByRef Index4 As Object = Nothing) As Short
        ' The return value is the value's position in the row named by the indexes given. If the
        ' value is already in that row, nothing is written and its existing position is returned,
        ' so a row never gets the same value twice through this function.
        Dim index As Short
        ' Calcul de l'index du tableau.
        index = CalculIndexTableau(Valeur, tableau, Index1, Index2, Index3, Index4)

        ' La recherche ne doit pas generer d'erreur.
        If index = 0 Then
            '-- Valeur non trouvee
            ' => La valeur n'existe pas.
            ' On est donc sur le niveau du dernier index.
            ' Verification des differentes dimensions du tableau.
            If Not IsNothing(Index4) Then
                ' Passing 0 rather than Nothing still selects the full number of dimensions, so
                ' this searches row (0,0,0,0). Before filling the target row, the value is also
                ' registered in each prefix row: (0,0,0,0), (Index1,0,0,0), (Index1,Index2,0,0)
                ' and (Index1,Index2,Index3,0). Those rows thus list every value seen beneath
                ' them, and each one is searched first so it gets no duplicate.
                index = CalculIndexTableau(Valeur, tableau, 0, 0, 0, 0)
                ' Verifie index 1
                If index = 0 Then 'Si Index non trouve, Index = 0
                    ' Ajout d'un nouvel element.
                    index = tableau(0, 0, 0, 0, 0) + 1
                    ' Memorisation du nouvel index.
                    If index > UBound(tableau, 5) Then
                        ' ReDim Preserve may only change the last dimension, so growing one row
                        ' widens every row by one slot. Tableau is ByRef so the caller receives
                        ' the reallocated array.
                        ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), UBound(tableau, 3), UBound(tableau, 4), index)
                    End If
                    ' The count is written only after the array is large enough, because the new
                    ' count is also the slot that receives the value.
                    tableau(0, 0, 0, 0, 0) = index
                    ' Memorisation de la valeur.
                    tableau(0, 0, 0, 0, index) = Valeur
                End If
                ' Verifie index 2
                index = CalculIndexTableau(Valeur, tableau, Index1, 0, 0, 0)
                If index = 0 Then 'Si Index non trouve, Index = 0
                    ' Ajout d'un nouvel element.
                    index = tableau(Index1, 0, 0, 0, 0) + 1
                    ' Memorisation du nouvel index.
                    If index > UBound(tableau, 5) Then
                        ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), UBound(tableau, 3), UBound(tableau, 4), index)
                    End If
                    tableau(Index1, 0, 0, 0, 0) = index
                    ' Memorisation de la valeur.
                    tableau(Index1, 0, 0, 0, index) = Valeur
                End If
                ' Verifie index 3
                index = CalculIndexTableau(Valeur, tableau, Index1, Index2, 0, 0)
                If index = 0 Then 'Si Index non trouve, Index = 0
                    ' Ajout d'un nouvel element.
                    index = tableau(Index1, Index2, 0, 0, 0) + 1
                    ' Memorisation du nouvel index.
                    If index > UBound(tableau, 5) Then
                        ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), UBound(tableau, 3), UBound(tableau, 4), index)
                    End If
                    tableau(Index1, Index2, 0, 0, 0) = index
                    ' Memorisation de la valeur.
                    tableau(Index1, Index2, 0, 0, index) = Valeur
                End If
                ' Verifie index 4
                index = CalculIndexTableau(Valeur, tableau, Index1, Index2, Index3, 0)
                If index = 0 Then 'Si Index non trouve, Index = 0
                    ' Ajout d'un nouvel element.
                    index = tableau(Index1, Index2, Index3, 0, 0) + 1
                    ' Memorisation du nouvel index.
                    If index > UBound(tableau, 5) Then
                        ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), UBound(tableau, 3), UBound(tableau, 4), index)
                    End If
                    tableau(Index1, Index2, Index3, 0, 0) = index
                    ' Memorisation de la valeur.
                    tableau(Index1, Index2, Index3, 0, index) = Valeur
                End If
                'Ajout d'une nouvelle valeur
                index = tableau(Index1, Index2, Index3, Index4, 0) + 1
                ' Memorisation du nouvel index.
                If index > UBound(tableau, 5) Then
                    ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), UBound(tableau, 3), UBound(tableau, 4), index)
                End If
                tableau(Index1, Index2, Index3, Index4, 0) = index
                ' Memorisation de la valeur.
                tableau(Index1, Index2, Index3, Index4, index) = Valeur
            ElseIf Not IsNothing(Index3) Then
                ' Three indexes select a four-dimensional lookup. The prefix rows are registered
                ' here in the same way as in the five-dimensional branch.
                index = CalculIndexTableau(Valeur, tableau, 0, 0, 0)
                ' Verifie index 1
                If index = 0 Then 'Si Index non trouve, Index = 0
                    ' Ajout d'un nouvel element.
                    index = tableau(0, 0, 0, 0) + 1
                    ' Memorisation du nouvel index.
                    If index > UBound(tableau, 4) Then
                        ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), UBound(tableau, 3), index)
                    End If
                    tableau(0, 0, 0, 0) = index
                    ' Memorisation de la valeur.
                    tableau(0, 0, 0, index) = Valeur
                End If
                ' Verifie index 2
                index = CalculIndexTableau(Valeur, tableau, Index1, 0, 0)
                If index = 0 Then 'Si Index non trouve, Index = 0
                    ' Ajout d'un nouvel element.
                    index = tableau(Index1, 0, 0, 0) + 1
                    ' Memorisation du nouvel index.
                    If index > UBound(tableau, 4) Then
                        ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), UBound(tableau, 3), index)
                    End If
                    tableau(Index1, 0, 0, 0) = index
                    ' Memorisation de la valeur.
                    tableau(Index1, 0, 0, index) = Valeur
                End If
                ' Verifie index 3
                index = CalculIndexTableau(Valeur, tableau, Index1, Index2, 0)
                If index = 0 Then 'Si Index non trouve, Index = 0
                    ' Ajout d'un nouvel element.
                    index = tableau(Index1, Index2, 0, 0) + 1
                    ' Memorisation du nouvel index.
                    If index > UBound(tableau, 4) Then
                        ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), UBound(tableau, 3), index)
                    End If
                    tableau(Index1, Index2, 0, 0) = index
                    ' Memorisation de la valeur.
                    tableau(Index1, Index2, 0, index) = Valeur
                End If

                'Ajout d'une nouvelle valeur
                index = tableau(Index1, Index2, Index3, 0) + 1
                ' Memorisation du nouvel index.
                If index > UBound(tableau, 4) Then
                    ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), UBound(tableau, 3), index)
                End If
                tableau(Index1, Index2, Index3, 0) = index
                ' Memorisation de la valeur.
                tableau(Index1, Index2, Index3, index) = Valeur

            ElseIf Not IsNothing(Index2) Then
                ' Same prefix registration for three dimensions: row (0,0) first, then (Index1,0).
                index = CalculIndexTableau(Valeur, tableau, 0, 0)
                ' Verifie index 1
                If index = 0 Then 'Si Index non trouve, Index = 0
                    ' Ajout d'un nouvel element.
                    index = tableau(0, 0, 0) + 1
                    ' Memorisation du nouvel index.
                    If index > UBound(tableau, 3) Then
                        ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), index)
                    End If
                    tableau(0, 0, 0) = index
                    ' Memorisation de la valeur.
                    tableau(0, 0, index) = Valeur
                End If
                ' Verifie index 2
                index = CalculIndexTableau(Valeur, tableau, Index1, 0)
                If index = 0 Then 'Si Index non trouve, Index = 0
                    ' Ajout d'un nouvel element.
                    index = tableau(Index1, 0, 0) + 1
                    ' Memorisation du nouvel index.
                    If index > UBound(tableau, 3) Then
                        ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), index)
                    End If
                    tableau(Index1, 0, 0) = index
                    ' Memorisation de la valeur.
                    tableau(Index1, 0, index) = Valeur
                End If
                'Ajout d'une nouvelle valeur
                index = tableau(Index1, Index2, 0) + 1
                ' Memorisation du nouvel index.
                If index > UBound(tableau, 3) Then
                    ReDim Preserve tableau(UBound(tableau, 1), UBound(tableau, 2), index)
                End If
                tableau(Index1, Index2, 0) = index
                ' Memorisation de la valeur.
                tableau(Index1, Index2, index) = Valeur

            ElseIf Not IsNothing(Index1) Then
                ' Row 0 of a two-dimensional array collects every value added to any row.
                index = CalculIndexTableau(Valeur, tableau, 0)
                If index = 0 Then 'Si Index non trouve, Index = 0
                    ' Ajout d'un nouvel element.
                    index = tableau(0, 0) + 1
                    ' Memorisation du nouvel index.
                    If index > UBound(tableau, 2) Then
                        ReDim Preserve tableau(UBound(tableau, 1), index)
                    End If
                    tableau(0, 0) = index
                    ' Memorisation de la valeur.
                    tableau(0, index) = Valeur
                End If
                'Ajout d'une nouvelle valeur
                index = tableau(Index1, 0) + 1
                ' Memorisation du nouvel index.
                If index > UBound(tableau, 2) Then
                    ReDim Preserve tableau(UBound(tableau, 1), index)
                End If
                tableau(Index1, 0) = index
                ' Memorisation de la valeur.
                tableau(Index1, index) = Valeur

            Else
                ' Dimension 1 = tableau normal
                '-> ajout d'un nouvel element dans le tableau
                'Ajout d'une nouvelle valeur
                index = tableau(0) + 1
                ' Memorisation du nouvel index.
                If index > UBound(tableau) Then
                    ReDim Preserve tableau(index)
                End If
                tableau(0) = index
                ' Memorisation de la valeur.
                tableau(index) = Valeur
            End If
        End If
        AjoutDansTableau = index
    End Function

    '-------------------------------------------------------------------------------
    ' Calcul de l'index d'une valeur dans un tableau de variant
    '-------------------------------------------------------------------------------
    '   -> Valeur : A rechercher dans le tableau.
    '   -> Tableau : Tableau dans lequel doit s'effectuer la recherche.
    '   -> Index1, Index2, Index3, Index4 : Index à trouver ou à rechercher.
    '   <- Retour : Index courant dans le tableau contenant la valeur à rechercher.
    '-------------------------------------------------------------------------------
    Public Function CalculIndexTableau(ByRef Valeur As Object, ByRef tableau As Object, Optional ByRef Index1 As Object = Nothing, Optional ByRef Index2 As Object = Nothing, Optional ByRef Index3 As Object = Nothing, Optional ByRef Index4 As Object = Nothing) As Short
        ' Counts and positions are Short, so a row cannot hold more than 32767 elements.
        Dim i, NbMax As Short
        i = 0
        If Not IsNothing(Index4) Then
            NbMax = tableau(Index1, Index2, Index3, Index4, 0)
            ' The search runs from the last element down to 1. When nothing matches, or the count
            ' is 0, the loop leaves i at 0, and 0 therefore means "not found". Slot 0 (the count)
            ' is never compared.
            For i = NbMax To 1 Step -1
                ' Under Option Compare Text, string values match regardless of case.
                If Valeur = tableau(Index1, Index2, Index3, Index4, i) Then
                    Exit For
                End If
            Next i
        Else
            If Not IsNothing(Index3) Then
                NbMax = tableau(Index1, Index2, Index3, 0)
                For i = NbMax To 1 Step -1
                    If Valeur = tableau(Index1, Index2, Index3, i) Then
                        Exit For
                    End If
                Next i
            Else
                If Not IsNothing(Index2) Then
                    NbMax = tableau(Index1, Index2, 0)
                    For i = NbMax To 1 Step -1
                        If Valeur = tableau(Index1, Index2, i) Then
                            Exit For
                        End If
                    Next i
                Else
                    If Not IsNothing(Index1) Then
                        NbMax = tableau(Index1, 0)
                        For i = NbMax To 1 Step -1
                            If Valeur = tableau(Index1, i) Then
                                Exit For
                            End If
                        Next i
                    Else
                        NbMax = tableau(0)
                        For i = NbMax To 1 Step -1
                            If Valeur = tableau(i) Then
                                Exit For
                            End If
                        Next i
                    End If
                End If
            End If
        End If
        CalculIndexTableau = i
    End Function

    'Renvoie l'index dans un tableau en rechercheant les valeurs "<" par rapport a "valeur"
    'Permet de retrouver dans le tableau la valeur de parcours inferieure ou egale a "Valeur"
    'Retour : Index dans le tableau pour la valeur valeur
    Public Function CalculIndexSupTableau(ByRef Valeur As Object, ByRef tableau As Object) As Short
        Dim I As Short
        ' Tableau(1..count) must be sorted ascending. This returns the first index whose element
        ' is greater than or equal to Valeur. If none of elements 1 to count-1 qualifies, the
        ' result is count, even without testing that last element. Example: {4, 10,20,30,40} gives
        ' 3 for 25, 1 for 5 and 4 for 50. A count of 0 or 1 gives 1.
        For I = 1 To CShort(tableau(0) - 1)
            If Valeur <= tableau(I) Then Exit For
        Next I
        'On renvoie le premier index pour lequel la premiere valeur superieure a ete trouvee
        CalculIndexSupTableau = I
    End Function

    'Renvoie l'index dans un tableau en rechercheant les valeurs ">" par rapport a "valeur"
    'Permet de retrouver dans le tableau la valeur de parcours superieure ou egale a "Valeur"
    'Retour : Index dans le tableau pour la valeur valeur
    Public Function CalculIndexInfTableau(ByRef Valeur As Object, ByRef tableau As Object) As Short
        Dim I As Short
        Dim MaxIndex As Short

        ' This needs the same ascending counted layout as CalculIndexSupTableau.
        MaxIndex = tableau(0)

        ' Scans downward and returns the last index whose element is less than or equal to Valeur.
        ' If none of elements 2 to count qualifies, it returns 1. Example: {4, 10,20,30,40} gives
        ' 2 for 25, 4 for 45 and 1 for 5. A count of 1 returns 1, and a count of 0 returns 0.
        For I = MaxIndex To 2 Step -1
            If Valeur >= tableau(I) Then Exit For
        Next I
        'On renvoie le dernier index pour lequel la premiere valeur inferieure ou egale a ete trouvee
        CalculIndexInfTableau = I
    End Function

    '-------------------------------------------------------------------------------
    ' Function de determination du Nom de la base de
    ' production en fonction des dates de debut et fin choisies.
    '
    ' Retourne le nom de la base de production en fonction des dates de production.
    '-------------------------------------------------------------------------------
    Public Function NomBaseProduction(ByRef d As Object) As String
        Dim NomBase As String

        ' The name depends only on the year and month of d, so every date in the same month gives
        ' the same file. D must be convertible to a date for Year and Month.
        NomBase = "Production"

        ' Ajout de l'annee
        Dim Année As String = "00" & CStr(Year(d))
        ' Only the last two digits of the year are kept, so years a century apart give the same
        ' name.
        NomBase = NomBase & Right(Année, 2)

        ' Ajout du mois
        Dim Mois As String = "00" & CStr(Month(d))
        ' The "00" prefix pads month 3 to "03", so the name is always Production followed by YY,
        ' MM and .mdb.
        NomBase = NomBase & Right(Mois, 2)

        ' Ajout de l'extension.
        NomBase = NomBase & ".mdb"
        ' Retour du nom de base.
        NomBaseProduction = NomBase
    End Function

    '-------------------------------------------------------------------------------
    ' Function d'affichage des bits des sorties ToR
    '-------------------------------------------------------------------------------
    '   -> f : Feuille contenant les indicateurs de sortie.
    '   -> IndexBit : Numero du bit a tester dans l'octet.
    '   -> octet : Octet contenant l'etat des sorties.
    '   -> IndexSortie : Index de l'indicateur de sortie a colorer.
    '   -> FlgColorGris : Affichage en couleurs grisees.
    '-------------------------------------------------------------------------------
    Public Sub AfficheBitSortie(ByRef f As Object, ByRef IndexBit As Short, ByRef octet As Byte, ByRef IndexSortie As Object, Optional ByRef FlgColorGris As Boolean = False)
        ' F is late-bound, relying on Option Strict Off. It must expose an indexable Sortie whose
        ' items have BackColor.
        Dim Fond, CouleurBit As Integer

        ' Affecte les couleurs
        If FlgColorGris Then
            ' The greyed mode swaps both colours: OrangeFonce stands in for the set-bit colour and
            ' a system grey for the clear-bit colour.
            Fond = OrangeFonce
            CouleurBit = &H8000000F 'BackColorGrisé
        Else
            Fond = &HFF&
            CouleurBit = Vert
        End If

        ' Affiche
        If (octet And Math.Pow(2, IndexBit)) = 0 Then
            f.Sortie(IndexSortie).BackColor = CouleurBit
        Else
            f.Sortie(IndexSortie).BackColor = Fond
        End If

    End Sub

End Module
