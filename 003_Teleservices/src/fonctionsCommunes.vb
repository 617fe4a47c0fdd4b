Public Module fonctionsCommunes

    ''' <summary>
    ''' Builds a clause that opens with " (" on the first piece and is closed by passing DBNull.
    ''' Example: "" plus "a=1" gives " (a=1"; adding "b=2" with "AND" gives " (a=1 AND b=2"; then
    ''' DBNull gives " (a=1 AND b=2)".
    ''' </summary>
    Public Function AddWhereClause(ByRef pWhereClause As String, ByRef pOperator As Object, ByRef pWhereClauseToAdd As Object) As String
        'Classe de fonctions standards pour la manipulation des chaines entre autres

        If IsDBNull(pWhereClauseToAdd) Then
            ' With nothing started and DBNull to add, no empty "()" is produced.
            If (Len(pWhereClause) = 0) Or IsDBNull(pWhereClause) Then
                AddWhereClause = ""
            Else
                AddWhereClause = pWhereClause & ")"
            End If
        Else
            If (Len(pWhereClause) = 0) Or IsDBNull(pWhereClause) Then
                AddWhereClause = " ("
            Else
                AddWhereClause = pWhereClause & " " & pOperator & " "
            End If
            AddWhereClause = AddWhereClause & pWhereClauseToAdd
        End If

    End Function
    ''' <summary>
    ''' Maps codes 192 to 255 onto plain letters and leaves codes up to 191 unchanged. Example:
    ''' "Éléa" gives "Elea".
    ''' </summary>
    Friend Function EffaceAccent(ByVal s As String) As String
        Dim i As Short
        Dim CodeCar As Short
        Dim Res As String

        Res = ""

        For i = 1 To Len(s)
            CodeCar = Asc(Mid(s, i, 1))
            ' Maj immédiat
            If CodeCar > 191 Then
                Select Case CodeCar
                    Case 192 To 198 ' Supprime accent majuscule
                        CodeCar = 65  ' Code ASCII de "A"
                    Case 224 To 230 ' Supprime accent minuscule
                        CodeCar = 97  ' Code ASCII de "a"
                    Case 199 ' Ç
                        CodeCar = 67  ' Code ASCII de "C"
                    Case 231 ' ç
                        CodeCar = 99  ' Code ASCII de "c"
                    Case 200 To 203 ' Supprime accent majuscule
                        CodeCar = 69  ' Code ASCII de "E"
                    Case 232 To 235 ' Supprime accent minuscule
                        CodeCar = 101  ' Code ASCII de "e"
                    Case 204 To 207 ' Supprime accent majuscule
                        CodeCar = 73  ' Code ASCII de "I"
                    Case 236 To 239 ' Supprime accent minuscule
                        CodeCar = 105  ' Code ASCII de "i"
                    Case 208
                        CodeCar = 68  ' Code ASCII de "D"
                    Case 240
                        CodeCar = 100  ' Code ASCII de "d"
                    Case 209
                        CodeCar = 78  ' Code ASCII de "N"
                    Case 241
                        CodeCar = 110  ' Code ASCII de "n"
                    Case 210 To 214, 216
                        CodeCar = 79  ' Code ASCII de "O"
                    Case 242 To 246, 248
                        CodeCar = 111  ' Code ASCII de "o"
                    Case 217 To 220 ' Supprime accent majuscule
                        CodeCar = 85  ' Code ASCII de "U"
                    Case 249 To 252 ' Supprime accent minuscule
                        CodeCar = 117  ' Code ASCII de "u"
                    Case 221
                        CodeCar = 89  ' Code ASCII de "Y"
                    Case 253, 255
                        CodeCar = 121  ' Code ASCII de "y"
                    Case 223
                        CodeCar = 66  ' Code ASCII de "B"
                    Case Else
                        CodeCar = 32
                End Select
            End If
            Res = Res & Chr(CodeCar)
        Next
        EffaceAccent = Res
    End Function
    ''' <summary>
    ''' idModif is ByRef and is lowered as each flag is consumed, so the caller's variable comes
    ''' back holding only the final case. Example: 52 truncates at Chr(0), trims, turns "_" into
    ''' spaces, then lowercases, and returns 2.
    ''' </summary>
    Public Function Reduc(ByVal t As Object, Optional ByRef idModif As Short = 0) As String
        'Fonction reduction minuscule  et élimination des espaces superflus (idModif = 0)
        'Par convention
        '   idModif < 10 rien
        '   10 <= idModif < 20 soulignement --> espace
        '   20 <= idModif < 30 nettoie la chaine
        '   40 <= idModif Recherche chr(0) et coupe si existe

        Dim t1 As Object
        Dim i As Short
        Dim z As Short

        If t Is Nothing Then
            Reduc = ""
        Else

            Select Case VarType(t)
                Case VariantType.Short, vbInteger, vbSingle, vbDouble, vbBoolean, vbDecimal, vbByte
                    Reduc = t
                Case vbDate
                    Reduc = t
                Case vbString
                    t1 = t
                    If idModif >= 40 Then
                        i = InStr(t1, vbNullChar)
                        If i > 0 Then
                            t1 = Left(t1, i - 1)
                        End If
                        idModif = idModif - 40
                    End If

                    ' Values from 20 skip the right trim, so trailing spaces are kept.
                    If idModif >= 20 Then
                        idModif = idModif - 20
                    Else
                        t1 = RTrim(t1)
                    End If

                    If idModif >= 10 Then
                        idModif = idModif - 10
                        z = Len(t1)
                        i = 1
                        ' Each replacement keeps the length unchanged, so z stays valid.
                        While i <= z
                            If Mid(t1, i, 1) = "_" Then
                                t1 = Mid(t1, 1, i - 1) & " " & Mid(t1, i + 1)
                            End If
                            i = i + 1
                        End While
                    End If

                    Select Case idModif
                        Case 0
                            Reduc = t1
                        Case 1 : Reduc = UCase(t1)
                        Case 2 : Reduc = LCase(t1)
                        Case 3 : Reduc = UCase(Mid(t1, 1, 1)) & LCase(Mid(t1, 2))
                        Case 4 : Reduc = EffaceAccent(CStr(t1))
                        Case Else : Reduc = ""
                    End Select

                ' Any type not listed above, DBNull included, yields an empty string.
                Case Else
                    Reduc = ""
            End Select
        End If
    End Function
    ''' <summary>
    ''' Reads .value late-bound, so the argument must expose that member. DBNull and non-numeric
    ''' values give 0.
    ''' </summary>
    Public Function zerosinull(ByVal champbdd As Object) As Integer
        If IsDBNull(champbdd.value) Or Not IsNumeric(champbdd.value) Then
            Return 0
        Else
            ' CInt rounds halves to even: 2.5 gives 2 and 3.5 gives 4.
            Return CInt(champbdd.value)
        End If
    End Function
    Friend Function videsinull(ByVal entree As Object) As String
        If TypeOf (entree) Is String _
Or TypeOf (entree) Is Short _
Or TypeOf (entree) Is Date _
Or TypeOf (entree) Is Boolean _
Or TypeOf (entree) Is Double _
Or TypeOf (entree) Is Integer _
Or TypeOf (entree) Is Byte Then
            If IsDBNull(entree) Then
                Return ""
            Else
                Return CStr(entree)
            End If
        End If
        ' Objects other than the listed primitives are read through their late-bound .value
        ' member.
        If IsDBNull(entree.value) Then
            Return ""
        Else
            Return CStr(entree.value)
        End If
    End Function
    ''' <summary>
    ''' True for the ini value 1 of an on/off setting.
    ''' </summary>
    Friend Function truesiun(ByVal valeur As Integer) As Boolean
        Return valeur = 1
    End Function
    Public Function videsinothing(ByVal entree As String) As String
        If IsNothing(entree) Then
            Return ""
        Else
            Return entree
        End If
    End Function
End Module
