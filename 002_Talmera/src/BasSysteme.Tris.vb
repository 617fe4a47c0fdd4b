' Sorts arrays into ascending order and provides a few debugging helpers. The TriCroissant
' routines run a gnome sort over one index range, either of a 1-D array or along the last
' dimension of a 3-D or 4-D array. For the multi-dimensional arrays, they recurse through every
' combination of the leading indices the caller leaves out. Each of them clamps the requested
' start and end positions to the array bounds and calls StopDev when a request falls outside.
' TriInsertion, TriBulles and TriShell instead sort positions 1 to n of an object's Ele member.
' Option Compare Text makes string = and > comparisons here ignore case, while
' TriCroissantString1d and CompareStringDev look at raw character codes through Asc.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.DateTime
Partial Module BasSysteme

    ''' <summary>
    ''' Sorts along the third dimension between NumDebut and NumFin, which default to that
    ''' dimension's bounds. If NumDebut is greater than or equal to NumFin, nothing is sorted.
    ''' </summary>
    Public Sub TriCroissant3d(ByRef tableau As Object, Optional ByRef Index1 As Object = Nothing, Optional ByRef Index2 As Object = Nothing, Optional ByRef NumDebut As Object = Nothing, Optional ByRef NumFin As Object = Nothing)
        Dim x As Short
        Dim y As Short
        Dim Ib As Integer
        Dim IbMax As Integer

        If IsNothing(NumDebut) Then
            Ib = LBound(tableau, 3)
        Else
            Ib = CInt(Val(NumDebut))
        End If
        ' A start below the lower bound is raised to it and StopDev is called, so the sort still
        ' runs on the valid part.
        If Ib < LBound(tableau, 3) Then
            Ib = LBound(tableau, 3)
            StopDev("")
        End If

        If IsNothing(NumFin) Then
            IbMax = UBound(tableau, 3)
        Else
            IbMax = CInt(Val(NumFin))
        End If
        If IbMax > UBound(tableau, 3) Then
            IbMax = UBound(tableau, 3)
            StopDev("")
        End If

        ' Gnome sort: compare the pair (x-1, x). When the pair is out of order, it is passed to
        ' Inversion and x steps back to recheck the previous pair; otherwise x moves forward.
        x = Ib + 1
        If Not IsNothing(Index1) Then
            If Not IsNothing(Index2) Then
                While x <= IbMax
                    ' Stepping back from Ib+1 would compare outside the range, so x is pushed back
                    ' to Ib+1. For example, with [3,1,2] from 0 to 2: 3>1 gives x=0, reset to 1;
                    ' then 3>2 gives x=1; the loop ends at x=3.
                    If x <= Ib Then x = Ib + 1
                    If tableau(Index1, Index2, x - 1) > tableau(Index1, Index2, x) Then
                        Inversion(tableau(Index1, Index2, x - 1), tableau(Index1, Index2, x))
                        x = x - 1
                    Else
                        x = x + 1
                    End If
                End While
            Else
                ' With only Index1 given, every row of the second dimension under that Index1 is
                ' sorted by recursion.
                For y = LBound(tableau, 2) To UBound(tableau, 2)
                    TriCroissant3d(tableau, Index1, y, NumDebut, NumFin)
                Next y
            End If
        Else
            ' With Index1 missing, Index2 is ignored and every (first, second) pair is sorted.
            For x = LBound(tableau, 1) To UBound(tableau, 1)
                For y = LBound(tableau, 2) To UBound(tableau, 2)
                    TriCroissant3d(tableau, x, y, NumDebut, NumFin)
                Next y
            Next x
        End If
    End Sub

    ''' <summary>
    ''' Same scheme one level deeper: the sort runs along the fourth dimension, and missing indices
    ''' are filled from left to right by recursion.
    ''' </summary>
    Public Sub TriCroissant4d(ByRef tableau As Object, Optional ByRef Index1 As Object = Nothing, Optional ByRef Index2 As Object = Nothing, Optional ByRef Index3 As Object = Nothing, Optional ByRef NumDebut As Object = Nothing, Optional ByRef NumFin As Object = Nothing)
        Dim x As Short
        Dim y As Short
        Dim z As Short
        Dim Ib As Integer
        Dim IbMax As Integer

        If IsNothing(NumDebut) Then
            Ib = LBound(tableau, 4)
        Else
            Ib = CInt(Val(NumDebut))
        End If
        If Ib < LBound(tableau, 4) Then
            Ib = LBound(tableau, 4)
            StopDev("")
        End If

        If IsNothing(NumFin) Then
            IbMax = UBound(tableau, 4)
        Else
            IbMax = CInt(Val(NumFin))
        End If
        If IbMax > UBound(tableau, 4) Then
            IbMax = UBound(tableau, 4)
            StopDev("")
        End If

        y = Ib + 1
        If Not IsNothing(Index1) Then
            If Not IsNothing(Index2) Then
                If Not IsNothing(Index3) Then
                    While y <= IbMax
                        If y <= Ib Then y = Ib + 1
                        If tableau(Index1, Index2, Index3, y - 1) > tableau(Index1, Index2, Index3, y) Then
                            Inversion(tableau(Index1, Index2, Index3, y - 1), tableau(Index1, Index2, Index3, y))
                            y = y - 1
                        Else
                            y = y + 1
                        End If
                    End While
                Else
                    For z = LBound(tableau, 3) To UBound(tableau, 3)
                        TriCroissant4d(tableau, Index1, Index2, z, NumDebut, NumFin)
                    Next z
                End If
            Else
                ' With Index2 missing, any Index3 passed is ignored; every second/third index pair
                ' under Index1 is visited.
                For x = LBound(tableau, 2) To UBound(tableau, 2)
                    For z = LBound(tableau, 3) To UBound(tableau, 3)
                        TriCroissant4d(tableau, Index1, x, z, NumDebut, NumFin)
                    Next z
                Next x
            End If
        Else
            ' With Index1 missing, all three leading dimensions are enumerated, and each call
            ' sorts one fourth-dimension run.
            For y = LBound(tableau, 1) To UBound(tableau, 1)
                For x = LBound(tableau, 2) To UBound(tableau, 2)
                    For z = LBound(tableau, 3) To UBound(tableau, 3)
                        TriCroissant4d(tableau, y, x, z, NumDebut, NumFin)
                    Next z
                Next x
            Next y
        End If
    End Sub

    ''' <summary>
    ''' Gnome sort of positions NumDebut to NumFin of a single-dimension array, clamped to its
    ''' bounds as in TriCroissant3d.
    ''' </summary>
    Public Sub TriCroissant1d(ByRef tableau As Object, Optional ByRef NumDebut As Object = Nothing, Optional ByRef NumFin As Object = Nothing)
        Dim N As Short
        Dim Ib As Integer
        Dim IbMax As Integer

        If IsNothing(NumDebut) Then
            Ib = LBound(tableau)
        Else
            Ib = CInt(Val(NumDebut))
        End If
        If Ib < LBound(tableau) Then
            Ib = LBound(tableau)
            StopDev("")
        End If

        If IsNothing(NumFin) Then
            IbMax = UBound(tableau)
        Else
            IbMax = CInt(Val(NumFin))
        End If
        If IbMax > UBound(tableau) Then
            IbMax = UBound(tableau)
            StopDev("")
        End If

        N = Ib + 1
        While N <= IbMax
            If N <= Ib Then N = Ib + 1
            If tableau(N - 1) > tableau(N) Then
                Inversion(tableau(N - 1), tableau(N))
                N = N - 1
            Else
                N = N + 1
            End If
        End While

    End Sub

    ''' <summary>
    ''' Gnome sort whose order is decided by character codes rather than by Option Compare Text, so
    ''' it is case sensitive: "a" then "B" gets swapped because 97 &gt; 66.
    ''' </summary>
    Public Sub TriCroissantString1d(ByRef tableau() As String, Optional ByRef NumDebut As Object = Nothing, Optional ByRef NumFin As Object = Nothing)
        Dim x As Short
        Dim N As Short
        Dim FlgChangement As Boolean
        Dim Ib As Integer
        Dim IbMax As Integer

        If IsNothing(NumDebut) Then
            Ib = LBound(tableau)
        Else
            Ib = CInt(Val(NumDebut))
        End If
        If Ib < LBound(tableau) Then
            Ib = LBound(tableau)
            StopDev("")
        End If

        If IsNothing(NumFin) Then
            IbMax = UBound(tableau)
        Else
            IbMax = CInt(Val(NumFin))
        End If
        If IbMax > UBound(tableau) Then
            IbMax = UBound(tableau)
            StopDev("")
        End If

        N = Ib + 1
        While N <= IbMax
            If N <= Ib Then N = Ib + 1
            FlgChangement = False
            ' Only positions up to the length of the later string are examined. A swap happens
            ' only at the first differing character whose code is higher in the earlier string. If
            ' the earlier string runs out first, or no difference is found, the pair stays as it
            ' is; an empty later string never moves.
            For x = 1 To Len(tableau(N))
                If x > Len(tableau(N - 1)) Then
                    FlgChangement = False
                    Exit For
                End If
                If Asc(Mid(tableau(N - 1), x, 1)) > Asc(Mid(tableau(N), x, 1)) Then
                    FlgChangement = True
                    Exit For
                ElseIf Asc(Mid(tableau(N - 1), x, 1)) < Asc(Mid(tableau(N), x, 1)) Then
                    FlgChangement = False
                    Exit For
                End If
            Next x
            If FlgChangement Then
                Inversion(tableau(N - 1), tableau(N))
                N = N - 1
            Else
                N = N + 1
            End If
        End While

    End Sub

    Public Function TestObjetDefini(ByRef obj As Object) As Boolean
        TestObjetDefini = Not IsNothing_Renamed(obj)
    End Function

    Public Sub AfficheBit(ByRef Voyant As Microsoft.VisualBasic.PowerPacks.Shape, ByRef FlgAffichageVert As Boolean)
        On Error Resume Next
    End Sub

    Public Function CompareStringDev(ByVal s1 As String, ByVal s2 As String) As Boolean

        Dim x As Short
        Dim nbMax As Short

        ' Equality follows Option Compare Text, so strings differing only in letter case count as
        ' equal and print nothing.
        CompareStringDev = (s1 = s2)
        If s1 <> s2 And FlgDev Then
            Debug.Print("")
            Debug.Print("len(s1):" & Len(s1))
            Debug.Print(s1)
            Debug.Print("")
            Debug.Print("len(s2):" & Len(s2))
            Debug.Print(s2)
            Debug.Print("")
            nbMax = Len(s1)
            If Len(s2) < nbMax Then nbMax = Len(s2)
            ' Scans only the common length. When no code differs, For leaves x at nbMax+1, which
            ' the test below uses to skip the split printout.
            For x = 1 To nbMax
                If Asc(Mid(s1, x, 1)) <> Asc(Mid(s2, x, 1)) Then
                    Debug.Print(VB6.TabLayout("Difference position: " & x, Asc(Mid(s1, x, 1)), Asc(Mid(s2, x, 1))))
                    Exit For
                End If
            Next x
            ' Prints each string cut at the first difference: for "abc" and "abd", "ab" then "c",
            ' and "ab" then "d".
            If x <= nbMax Then
                Debug.Print(Mid(s1, 1, x - 1))
                Debug.Print(Mid(s1, x))
                Debug.Print("")
                Debug.Print(Mid(s2, 1, x - 1))
                Debug.Print(Mid(s2, x))
            End If
            StopDev("")
        End If

    End Function

    ''' <summary>
    ''' Insertion sort of Ele(1) to Ele(n), with values held as Integer.
    ''' </summary>
    Public Sub TriInsertion(ByRef t As Object, ByRef n As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim ElA As Integer

        ' Slot 0 is a sentinel that stops the backward scan, which works only while every value
        ' being inserted is greater than 0.
        t.Ele(0) = 0
        For i = 2 To n
            ElA = t.Ele(i)
            j = i
            ' Elements equal to ElA are also shifted right, so ElA lands before its equals. For
            ' example, with [5,2,4]: inserting 2 shifts 5 and stops at the sentinel, giving
            ' [2,5,4]; inserting 4 stops at 2, giving [2,4,5].
            While Not t.Ele(j - 1) < ElA
                t.Ele(j) = t.Ele(j - 1)
                j = j - 1
            End While
            t.Ele(j) = ElA
        Next i
    End Sub

    ''' <summary>
    ''' Bubble sort over Ele(1) to Ele(n), swapping adjacent pairs through the Integer k.
    ''' </summary>
    Public Sub TriBulles(ByRef t As Object, ByRef n As Integer)

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Ech As Boolean

        For i = 1 To n
            Ech = True
            For j = 2 To n
                If t.Ele(j - 1) > t.Ele(j) Then
                    k = t.Ele(j - 1)
                    t.Ele(j - 1) = t.Ele(j)
                    t.Ele(j) = k
                    Ech = False
                End If
            Next j
            ' A pass with no exchange means the data is sorted; setting i to n makes Next end the
            ' outer loop.
            If Ech Then i = n
        Next i
    End Sub

    ''' <summary>
    ''' Shell sort over Ele(1) to Ele(n) using gaps 1, 4, 13, 40 and so on.
    ''' </summary>
    Public Sub TriShell(ByRef t As Object, ByRef n As Integer)

        Dim h As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ElA As Integer
        Dim Fin As Boolean

        h = 0
        ' Finds the starting gap: for n=10, (n-1)/3 is 3, so h goes 1, then 4, and stops at 4.
        While h <= CInt((n - 1) / 3)
            h = 3 * h + 1
        End While
        Do While h > 0
            For i = h + 1 To n
                ElA = t.Ele(i)
                j = i
                Fin = True
                ' j > h keeps j-h at 1 or more. Larger elements h apart shift right until one is
                ' no greater than ElA.
                While j > h And Fin
                    If t.Ele(j - h) > ElA Then
                        t.Ele(j) = t.Ele(j - h)
                        j = j - h
                    Else
                        Fin = False
                    End If
                End While
                t.Ele(j) = ElA
            Next i
            ' Each gap has the form 3k+1, so (h-1)/3 divides exactly and walks back down the
            ' sequence to 1, then 0, which ends the loop.
            h = (h - 1) / 3
        Loop
    End Sub

End Module
