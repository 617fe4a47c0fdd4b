' Three independent helpers work on late-bound Object values: an in-place quicksort over an object
' exposing an Ele indexer, a copy of a scalar or of an array of up to four dimensions with
' optional sign inversion, and a byte-size lookup by variant type. They share no state and need no
' call order.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Partial Module BasSysteme

    ''' <summary>
    ''' Sorts t.Ele(G..d) ascending, both bounds inclusive, with Ele(G) as pivot. Example: 5,2,8 at
    ''' 1..3 gives x=5; i stops at 3 and j at 2, so the scans cross; the pivot swaps with Ele(2),
    ''' giving 2,5,8; then ranges 1..1 and 3..3 are sorted.
    ''' </summary>
    Public Sub TriRapide(ByRef G As Integer, ByRef d As Integer, ByRef t As Object, ByRef n As Integer)
        ' The pivot and swap buffer are Integer, so every moved element passes through an Integer
        ' conversion.
        Dim temp, x, i, j As Integer
        Dim flgContinue As Boolean

        If d > G Then
            x = t.Ele(G)
            i = G + 1
            j = d
            flgContinue = True
            Do While flgContinue
                ' i looks right for the first element not below the pivot, and j looks left for
                ' one below it.
                Do While i <= d AndAlso t.Ele(i) < x
                    i = i + 1
                Loop

                Do While j > G AndAlso t.Ele(j) >= x
                    j = j - 1
                Loop

                ' Once the scans meet or cross, everything left of i is below the pivot.
                If Not (i < j) Then flgContinue = False
                If flgContinue Then
                    temp = t.Ele(i)
                    t.Ele(i) = t.Ele(j)
                    t.Ele(j) = temp
                End If
            Loop

            ' i-1 is the last slot holding a smaller value, so the pivot goes there and that value
            ' goes to G.
            temp = t.Ele(i - 1)
            t.Ele(i - 1) = x
            t.Ele(G) = temp

            ' The pivot at i-1 is left out of both halves, and a call with d <= G does nothing,
            ' which ends the recursion.
            TriRapide(G, i - 2, t, n)
            TriRapide(i, d, t, n)
        End If

    End Sub

    Public Sub CopieTableau(ByRef TableauOrigine As Object, ByRef TableauDestination As Object, Optional ByRef FlgInversionSigne As Object = False)
        Dim i As Short
        Dim n As Short
        Dim I1 As Short
        Dim i2 As Short
        Dim NbDimension As Short

        ' A count of 0 is handled as a plain scalar rather than an array.
        NbDimension = CalculDimensionTableau(TableauOrigine)


        '------ Copie du tableau avec prise en compte de l'inversion de signe
        On Error Resume Next
        Select Case NbDimension
            Case 0
                If CBool(FlgInversionSigne) Then
                    TableauDestination = -TableauOrigine
                Else
                    TableauDestination = TableauOrigine
                End If
            Case 1
                ' Création du nouveau tableau  à la bonne dimension
                ReDim TableauDestination(UBound(TableauOrigine))
                ' Copie de toutes les valeurs de tous les éléments
                For n = LBound(TableauOrigine) To UBound(TableauOrigine)
                    If CBool(FlgInversionSigne) Then
                        TableauDestination(n) = -TableauOrigine(n)
                    Else
                        TableauDestination(n) = TableauOrigine(n)
                    End If
                Next n
            Case 2
                ' Création du nouveau tableau  à la bonne dimension
                ReDim TableauDestination(UBound(TableauOrigine, 1), UBound(TableauOrigine, 2))
                ' Copie de toutes les valeurs de tous les éléments
                For n = LBound(TableauOrigine) To UBound(TableauOrigine)
                    For i = LBound(TableauOrigine, 2) To UBound(TableauOrigine, 2)
                        If CBool(FlgInversionSigne) Then
                            TableauDestination(n, i) = -TableauOrigine(n, i)
                        Else
                            TableauDestination(n, i) = TableauOrigine(n, i)
                        End If
                    Next i
                Next n
            Case 3
                ' Création du nouveau tableau  à la bonne dimension
                ReDim TableauDestination(UBound(TableauOrigine, 1), UBound(TableauOrigine, 2), UBound(TableauOrigine, 3))

                For n = LBound(TableauOrigine) To UBound(TableauOrigine)
                    For i = LBound(TableauOrigine, 2) To UBound(TableauOrigine, 2)
                        For I1 = LBound(TableauOrigine, 3) To UBound(TableauOrigine, 3)
                            If CBool(FlgInversionSigne) Then
                                TableauDestination(n, i, I1) = -TableauOrigine(n, i, I1)
                            Else
                                TableauDestination(n, i, I1) = TableauOrigine(n, i, I1)
                            End If
                        Next I1
                    Next i
                Next n


            Case 4
                ' Création du nouveau tableau  à la bonne dimension
                ReDim TableauDestination(UBound(TableauOrigine, 1), UBound(TableauOrigine, 2), UBound(TableauOrigine, 3), UBound(TableauOrigine, 4))

                ' Copie de toutes les valeurs de tous les éléments
                For n = LBound(TableauOrigine) To UBound(TableauOrigine)
                    For i = LBound(TableauOrigine, 2) To UBound(TableauOrigine, 2)
                        For I1 = LBound(TableauOrigine, 3) To UBound(TableauOrigine, 3)
                            For i2 = LBound(TableauOrigine, 4) To UBound(TableauOrigine, 4)
                                If CBool(FlgInversionSigne) Then
                                    TableauDestination(n, i, I1, i2) = -TableauOrigine(n, i, I1, i2)
                                Else
                                    TableauDestination(n, i, I1, i2) = TableauOrigine(n, i, I1, i2)
                                End If
                            Next i2
                        Next I1
                    Next i
                Next n


            ' Over four dimensions, only a message is shown and the destination is left unchanged.
            Case Else
                MsgBox("dimension: " & NbDimension)
        End Select
        ' Restores normal error raising so later callers are not affected by Resume Next.
        On Error GoTo 0
    End Sub

    'UPGRADE_WARNING: If x() can have different types in different executions, this code may need revision. Click for more: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="06C8E113-8253-477E-AA83-023A16C6A277"'
    Public Function CalculNbOctet(ByRef x As Object) As Integer
        Dim n As Short
        n = VarType(x)
        ' Codes above OF_PROMPT are reduced by it before the lookup, so both forms of a code reach
        ' the same Case.
        If n > OF_PROMPT Then n = CShort(n - OF_PROMPT)
        Select Case n
            Case vbByte
                CalculNbOctet = 1
            ' In .NET, Short is 2 bytes, Integer is 4 and Long is 8, which these sizes follow.
            Case VariantType.Short
                CalculNbOctet = 2
            Case vbInteger
                CalculNbOctet = 4
            Case vbLong
                CalculNbOctet = 8
            Case vbSingle
                CalculNbOctet = 4
            Case vbDouble
                CalculNbOctet = 8
            Case vbDecimal
                CalculNbOctet = 16
            ' Any other type only shows its code, and the function returns 0.
            Case Else
                MsgBox("n: " & n)
        End Select

    End Function

End Module
