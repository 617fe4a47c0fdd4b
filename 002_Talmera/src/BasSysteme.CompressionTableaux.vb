' Converts arrays of one to four dimensions to and from a separator-delimited text form, and also
' holds helpers for saving control state and for per-slice array processing. CompTableau writes
' the rank, a lower/upper bound pair per dimension, then every element with the last index varying
' fastest. DeCompTableau reads that header back, redimensions the target, and fills it field by
' field through AffectationVariable. AffectationVariable converts each text field according to the
' element's current VarType. At the end, DeCompTableau serializes the rebuilt array again and
' passes it with the input string to CompareStringDev. SauveControl and RestaureControl copy the
' same set of control properties into and out of a TypeMemControl record, and TriCroissant probes
' an array's rank before dispatching to a rank-specific routine.
Option Compare Text

Partial Module BasSysteme

    '---------------------------------------------------
    Function CompTableau(
            ByRef tableau As Object,
            Optional ByRef Separateur As Object = Nothing,
            Optional ByRef IndexDebut As Object = Nothing,
            Optional ByRef IndexFin As Object = Nothing
            ) As String
        '---------------------------------------------------
        'But: Chaine_ascii(tableau)
        '       écrire le tableau dans une chaine ascii
        ' séparateurs: Dim : sepTableau2 (sep si 2e niveau Array)
        'note: param optionnels ko

        Dim s As String
        Dim sep As String
        Dim dim_tableau, dim1, dim2, dim3, dim4 As Short
        '----- Ktableau(
        If IsNothing(Separateur) Then sep = SepTableau Else sep = Separateur
        s = sep
        ' The rank from CalculDimensionTableau forms the header, wrapped in separators. Writing
        ' the separator as "|", a one-dimensional array {5, 7} with bounds 0 to 1 becomes
        ' "|1|0|1|5|7|": rank, lower bound, upper bound, then the elements.
        dim_tableau = CalculDimensionTableau(tableau)
        '----- Ktableau)
        s = sep & dim_tableau & sep
        '         1      4      5
        ' tableau(Dim)(Dim)(Dim)
        Dim D1, D2 As Integer

        If dim_tableau > 0 Then
            If IsNothing(IndexDebut) Then
                D1 = LBound(tableau, dim_tableau)
            Else
                D1 = CType(IndexDebut, Integer)
            End If
            If IsNothing(IndexFin) Then
                D2 = UBound(tableau, dim_tableau)
            Else
                D2 = CType(IndexFin, Integer)
            End If
        End If
        ' Each rank appends one lower/upper pair per dimension before any element. A rank of 0
        ' only adds a second separator, giving "|0||". Ranks above 4 report through MsgStop and
        ' return just the header.
        Select Case dim_tableau
            '--------------------------------------------------------
            Case 0
                '--------------------------------------------------------
                s = s & sep
                '--------------------------------------------------------
            Case 1
                '--------------------------------------------------------
                s = s _
                & LBound(tableau, 1) & sep _
                & UBound(tableau, 1) & sep
                ' Each element is written with string concatenation and followed by the separator.
                ' An element whose text contains the separator would split into extra fields when
                ' DeCompTableau reads it back.
                For dim1 = LBound(tableau, 1) To UBound(tableau, 1)
                    s = s & tableau(dim1) & sep
                Next
                '--------------------------------------------------------
            Case 2
                '--------------------------------------------------------
                s = s _
                & LBound(tableau, 1) & sep _
                & UBound(tableau, 1) & sep
                s = s _
                & LBound(tableau, 2) & sep _
                & UBound(tableau, 2) & sep
                ' Elements are written row by row with the last index fastest. A 2x2 array is
                ' written as (0,0), (0,1), (1,0), (1,1), the same order the fill loops in
                ' DeCompTableau read them.
                For dim1 = LBound(tableau, 1) To UBound(tableau, 1)
                    For dim2 = LBound(tableau, 2) To UBound(tableau, 2)
                        s = s & tableau(dim1, dim2) & sep
                    Next
                Next
                '--------------------------------------------------------
            Case 3
                '--------------------------------------------------------
                s = s _
                & LBound(tableau, 1) & sep _
                & UBound(tableau, 1) & sep
                s = s _
                & LBound(tableau, 2) & sep _
                & UBound(tableau, 2) & sep
                s = s _
                & LBound(tableau, 3) & sep _
                & UBound(tableau, 3) & sep
                ' The three-dimensional case writes all three bound pairs first, then the elements
                ' with the third index fastest.
                For dim1 = LBound(tableau, 1) To UBound(tableau, 1)
                    For dim2 = LBound(tableau, 2) To UBound(tableau, 2)
                        For dim3 = LBound(tableau, 3) To UBound(tableau, 3)
                            s = s & tableau(dim1, dim2, dim3) & sep
                        Next
                    Next
                Next
                '--------------------------------------------------------
            Case 4                          ' pdt Y
                '--------------------------------------------------------
                s = s _
                & LBound(tableau, 1) & sep _
                & UBound(tableau, 1) & sep
                s = s _
                & LBound(tableau, 2) & sep _
                & UBound(tableau, 2) & sep
                s = s _
                & LBound(tableau, 3) & sep _
                & UBound(tableau, 3) & sep
                s = s _
                & LBound(tableau, 4) & sep _
                & UBound(tableau, 4) & sep
                ' The four-dimensional case follows the same pattern, with dim4 varying fastest.
                For dim1 = LBound(tableau, 1) To UBound(tableau, 1)
                    For dim2 = LBound(tableau, 2) To UBound(tableau, 2)
                        For dim3 = LBound(tableau, 3) To UBound(tableau, 3)
                            For dim4 = LBound(tableau, 4) To UBound(tableau, 4)
                                s = s & tableau(dim1, dim2, dim3, dim4) & sep
                            Next
                        Next
                    Next
                Next
                '--------------------------------------------------------
            Case Else
                '--------------------------------------------------------
                MsgStop("dimension: " & dim_tableau, "BasBiblio.CompTableau", True)
                '--------------------------------------------------------
        End Select
        '--------------------------------------------------------
        Return s
    End Function
    '--------------------------------------------------------------------------
    Public Sub DeCompTableau(ByRef s As String, ByRef tableau As Object)
        '--------------------------------------------------------------------------
        'But: Faire un tableau_ascii(tableau)
        '   Lire: un tableau ascii (ds chaine) vers un tableau
        'Syntaxe: call (s,tableau)
        'Type de s: sep
        'x,y,z,t
        'NB1creer un tableau df ss var
        'NB2: Select Case DEPASSE TROP DE NB DE SEPARATEUR
        'Ne pas utiliser ABC.DEF
        'e: sg 1 dim + 1 niv dim
        ' 1er niv: dim sg
        ' 2e niv: chaque champ commen 0 et se ter par uu  a prendre...
        Dim s_ As String
        Dim dim_tableau, In1, In2, In3, In4 As Short
        Dim Ind1, Ind2, Ind3, Ind4 As Short
        ' Row d holds dimension d: column 0 is the lower bound and column 1 the upper bound. Rows
        ' 1 to 4 are used, and row 0 stays zero, which is what the rank-0 case passes at the end.
        Dim intervalle(4, 1) As Short
        '----- Protection troisieme niveau
        s_ = s
        ' An empty input is replaced by a fixed header. It declares rank 1 with bounds 0 to 1,
        ' followed by a single field "1", so an empty string still yields a two-element array.
        If s_ = "" Then s_ = SepTableau & "1" & SepTableau & "0" _
                & SepTableau & "1" & SepTableau & "1" & SepTableau
        ' Text that does not start with the separator is treated as a bare one-dimensional list.
        ' Its first number is taken as the upper bound, then s_ is reset to the whole input, so
        ' element reading starts again from the first field.
        If Left(s_, 1) <> SepTableau Then
            dim_tableau = 1
            intervalle(1, 1) = CType(ExtrNum(s_, 0), Short)
            s_ = s
        Else
            ' The loop relies on successive ExtrNum calls on s_ returning successive header
            ' fields: the rank first, then a lower and an upper bound per dimension.
            dim_tableau = CType(ExtrNum(s_, 0), Short)
            For In1 = 1 To dim_tableau
                ' Lower bounds are read here so the element fields that follow line up. However,
                ' the ReDim statements below use only the upper bounds, so the rebuilt array is
                ' always zero-based.
                intervalle(In1, 0) = CType(ExtrNum(s_, 0), Short)
                intervalle(In1, 1) = CType(ExtrNum(s_, 0), Short)
            Next
        End If
        '----- Trap de premier niveau
        On Error Resume Next
        '--- on peut avoir supprimer d'autres niveaux !!!!!!!!!!!!
        Select Case dim_tableau
            '--------------------------------------------------------
            Case 0
                '--------------------------------------------------------
                '--------------------------------------------------------
            Case 1
                '--------------------------------------------------------
                ReDim tableau(intervalle(1, 1))
                '--------------------------------------------------------
            Case 2
                '--------------------------------------------------------
                ReDim tableau(intervalle(1, 1), intervalle(2, 1))
                '--------------------------------------------------------
            Case 3
                '--------------------------------------------------------
                ReDim tableau(intervalle(1, 1), intervalle(2, 1), _
                        intervalle(3, 1))
                '--------------------------------------------------------
            Case 4                          ' pdt Y
                '--------------------------------------------------------
                ReDim tableau(intervalle(1, 1), intervalle(2, 1),
                        intervalle(3, 1), intervalle(4, 1))
                '--------------------------------------------------------
            Case Else
                '--------------------------------------------------------
                MsgStop("dimension: " & dim_tableau, "BasBiblio.DeCompTableau", True)
                ' For an unsupported rank, the sub leaves before any ReDim, so tableau keeps its
                ' previous contents and no round-trip comparison runs.
                Return
                '--------------------------------------------------------
        End Select
        '----- Fin Select Case DEPASSE TROP DE NB DE SEPARATEUR
        '--------------------------------------------------------
        ' On Error GoTo 0 - Correction B2024R496 - Raison:Refus de debugueur -
        On Error GoTo 0
        '--------------------------------------------------------
        Select Case dim_tableau
            '--------------------------------------------------------
            Case 0
                '--------------------------------------------------------
                '--------------------------------------------------------
            Case 1
                '--------------------------------------------------------
                For In1 = LBound(tableau, 1) To UBound(tableau, 1)
                    ' Each element takes the next text field from s_ and is converted through
                    ' AffectationVariable, so the element's existing VarType decides how the field
                    ' is parsed.
                    AffectationVariable(tableau(In1), Extr(s_, 0))
                Next
                '--------------------------------------------------------
            Case 2
                '--------------------------------------------------------
                For In1 = LBound(tableau, 1) To UBound(tableau, 1)
                    ' Two-dimensional filling mirrors CompTableau's row-major order, so fields
                    ' land back at their original (row, column) positions.
                    For In2 = LBound(tableau, 2) To _
                            UBound(tableau, 2)
                        AffectationVariable(tableau(In1, In2), _
                                Extr(s_, 0))
                    Next
                Next
                '--------------------------------------------------------
            Case 3
                '--------------------------------------------------------
                For In1 = LBound(tableau, 1) To UBound(tableau, 1)
                    For In2 = LBound(tableau, 2) To _
                            UBound(tableau, 2)
                        For In3 = LBound(tableau, 3) To _
                                UBound(tableau, 3)
                            AffectationVariable(tableau(In1, In2, In3), _
                                    Extr(s_, 0))
                        Next
                    Next
                Next
                '--------------------------------------------------------
            Case 4                          ' pdt Y
                '--------------------------------------------------------
                For In1 = LBound(tableau, 1) To UBound(tableau, 1)
                    For In2 = LBound(tableau, 2) To _
                            UBound(tableau, 2)
                        For In3 = LBound(tableau, 3) To _
                                UBound(tableau, 3)
                            For In4 = LBound(tableau, 4) To _
                                    UBound(tableau, 4)
                                AffectationVariable(tableau(In1, In2, _
                                        In3, In4), Extr(s_, 0))
                            Next
                        Next
                    Next
                Next
                '--------------------------------------------------------
        End Select
        ' The rebuilt array is serialized again and compared with the original text. The upper
        ' bound of the last dimension is passed as IndexFin.
        CompareStringDev(s, CompTableau(tableau, , , intervalle(dim_tableau, 1)))
    End Sub
    '----------------------------------------------------------------
    Public Sub AffectationVariable(
            ByRef Variable As Object,
            ByRef s As String
            )
        '----------------------------------------------------------------
        'But     :  variable=s
        'Attention: a la langue
        'Credit: b2017r1459
        '            s=10 -> variable=10,00
        '-------------------------------------------------------
        If Not FlgDev Then On Error GoTo Err_Renamed
        '--------- Correction
        Select Case VarType(Variable)
            '-------------------------------------------------------
            Case VariantType.Integer, VariantType.Short, VariantType.Single, VariantType.Double
                '-------------------------------------------------------
                If s = "" Then
                Else
                    ' Numeric targets are parsed as Double with the current culture. An Integer or
                    ' Short element therefore holds a Double afterwards, and an empty field leaves
                    ' the old value in place.
                    Variable = CType(s, Double)
                End If
            ' String targets take the field unchanged, including an empty field.
            Case VariantType.String
                Variable = s
            ' Boolean conversion accepts text such as "True" or "False", or a numeric string,
            ' where zero gives False. In non-development mode, any other text jumps to Err_Renamed
            ' and the variable is left unchanged.
            Case VariantType.Boolean
                Variable = CType(s, Boolean)

            ' Any other VarType is reported through MsgStop and left unassigned; this includes an
            ' element that is Nothing, which reports as Object.
            Case Else
                MsgStop("VarType(Variable): " & VarType(Variable), "BasBiblio.AffectationVariable", True)
                '-------------------------------------------------------
        End Select
        '-------------------------------------------------------
Err_Renamed: Exit Sub
    End Sub
    '-------------------------------------------------------
    Public Sub SauveControl(ByRef ControlOrigine As Control, ByRef ControlDestination As TypeMemControl)
        '-------------------------------------------------------
        On Error Resume Next
        ' On Error Resume Next means a property the control cannot supply is skipped, and the
        ' remaining properties are still copied.
        ControlDestination.Enabled = ControlOrigine.Enabled
        ControlDestination.Visible = ControlOrigine.Visible
        ' Caption and text both receive the control's Text, so the record holds the same string
        ' twice.
        ControlDestination.Caption = ControlOrigine.Text
        ControlDestination.text = ControlOrigine.Text
        ControlDestination.tag = ControlOrigine.Tag
        ' Colors are stored as OLE color integers. RestaureControl reverses this with FromOle, so
        ' a save/restore round trip gives back the same RGB color.
        ControlDestination.ForeColor = System.Drawing.ColorTranslator.ToOle(ControlOrigine.ForeColor)
        ControlDestination.BackColor = System.Drawing.ColorTranslator.ToOle(ControlOrigine.BackColor)
    End Sub
    '----------------------------------------------------------------------------------
    Public Sub RestaureControl(ByRef ControlOrigine As TypeMemControl, ByRef ControlDestination As Control)
        '-------------------------------------------------------
        On Error Resume Next
        ' Each property is restored independently under On Error Resume Next, so one failing
        ' assignment does not stop the others.
        With ControlDestination
            .Enabled = ControlOrigine.Enabled
            .Visible = ControlOrigine.Visible
            ' Text is assigned from Caption and then from text. The second assignment wins, so
            ' text decides the final value.
            .Text = ControlOrigine.Caption
            .Text = ControlOrigine.text
            .Tag = ControlOrigine.tag
            .ForeColor = System.Drawing.ColorTranslator.FromOle(ControlOrigine.ForeColor)
            .BackColor = System.Drawing.ColorTranslator.FromOle(ControlOrigine.BackColor)
        End With
    End Sub
    '----------------------------------------------------------------------------------
    Public Sub TriCroissant(ByRef tableau As Object)
        On Error GoTo Err_Renamed
        Dim i, dim_tableau, dim1, dim2, dim3, dim4 As Short
        dim_tableau = 0
        ' The loop has no exit condition of its own. It raises dimension by dimension until UBound
        ' fails; for a 2-D array, dimensions 1 and 2 succeed and dimension 3 raises, leaving
        ' dim_tableau at 2. A non-array fails immediately and gives 0.
        Do
            dim1 = UBound(tableau, dim_tableau + 1)
            dim_tableau = dim_tableau + 1
        Loop

Err_Renamed:
        ' Resume Suite leaves error-handler mode before On Error GoTo 0. Without it, later errors
        ' would be raised while still inside the handler.
        Resume Suite

Suite:
        On Error GoTo 0
        Select Case dim_tableau
            Case 0
            Case 1
                ' The one-dimensional case makes a single call for the whole array, passing
                ' element 0 as the last argument.
                TriCroissant1d(tableau, 1, tableau(0))
            Case 2
                For dim1 = LBound(tableau, 1) To UBound(tableau, 1)
                    ' Each row dim1 is passed separately with its first element. Sorting-related
                    ' work therefore stays within a row and never moves values between rows.
                    TriCroissant2d(tableau, dim1, 1, tableau(dim1, 0), False) ' modif 2008 01 21
                Next
            Case 3
                For dim1 = LBound(tableau, 1) To UBound(tableau, 1)
                    For dim2 = LBound(tableau, 2) To UBound(tableau, 2)
                        ' Every (dim1, dim2) slice of a three-dimensional array is handled on its
                        ' own, along the third index.
                        TriCroissant3d(tableau, dim1, dim2, 1, tableau(dim1, dim2, 0)) ' modif 2008 01 21
                    Next
                Next
            Case 4
                For dim1 = LBound(tableau, 1) To UBound(tableau, 1)
                    For dim2 = LBound(tableau, 2) To UBound(tableau, 2)
                        For dim3 = LBound(tableau, 3) To UBound(tableau, 3)
                            ' For four dimensions, each slice along the last index is passed to
                            ' TriCroissant4d with its element 0.
                            TriCroissant4d(tableau, dim1, dim2, dim3, 1, tableau(dim1, dim2, dim3, 0)) ' modif 2008 01 21
                        Next
                    Next
                Next
            Case Else
                ' Ranks above 4, including those found by probing, are only reported with MsgBox,
                ' and the array is not processed.
                MsgBox("dimension: " & dim_tableau)
        End Select
    End Sub

End Module
