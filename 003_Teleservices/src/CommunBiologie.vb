Imports DAO
Imports DMPLibrary.Tools.CDAReader

''' <summary>
''' The lab-result entry screen's data: one type_biologie per field (3 pages of 33), each tied to
''' a variable of bio_base, and what fills the label, the unit and the input box of a field.
''' </summary>
Public Module CommunBiologie

    ''' <summary>
    ''' OLE colours of the colour codes 0 to 9 (black, red, green, yellow, blue, magenta, cyan,
    ''' white, dark grey, light grey), as the variable-definition screen sets them.
    ''' </summary>
    Public color8() As Integer = {0, 255, 65280, 65535, 16711680, 16711935, 16776960, 16777215, 8421504, 12632256}

    ''' <summary>
    ''' Background of a field that takes no input (empty field, or title of a group).
    ''' </summary>
    Private Const COULEUR_SANS_SAISIE As Integer = &HC0C0C0

    ''' <summary>
    ''' One field of the screen.
    ''' </summary>
    Public Class type_biologie
        ''' <summary>num of the bio_base variable; 0 for an empty field.</summary>
        Public IdExType As Integer
        ''' <summary>Number of the variable in the patient's tracked values.</summary>
        Public num_var_ext As Integer
        ''' <summary>Colour code "0" to "9" of the value.</summary>
        Public couleur As String
        ''' <summary>Chosen entry of a choice list (numForme 4), 0 for none.</summary>
        Public iIndex As Short
        ''' <summary>"R" once shown or typed, "E" for a value received and still to record.</summary>
        Public Etat As String
        ''' <summary>Number of entries in Item.</summary>
        Public nbitem As Short
        ''' <summary>
        ''' Entries of param1 from 1: lower and upper norm for numbers and dates, choices for a
        ''' choice list, member variables for a group; each starts with its colour code.
        ''' </summary>
        Public Item() As String
        Public variable As uneVariable
        ''' <summary>The entry of variable.uniteVariable shown in the field.</summary>
        Public indexParcoursLie As Integer

        Public Sub Initialize()
            IdExType = 0
            num_var_ext = 0
            couleur = "0"
            iIndex = 0
            Etat = ""
            nbitem = 0
            ReDim Item(10)
            variable = New uneVariable
            indexParcoursLie = 0
        End Sub
    End Class

    ''' <summary>
    ''' Fills tb from the bio_base record bio_var stands on (the variable tb.IdExType): label,
    ''' form, unit and the entries of param1. An empty field (IdExType 0) is cleared. False when
    ''' the form is unknown.
    ''' </summary>
    Public Function maj_var_interne(ByRef tb As type_biologie, ByRef bio_var As Recordset) As Boolean
        Dim unite As uneUniteVariable = tb.variable.uniteVariable.Item(tb.indexParcoursLie)
        If tb.IdExType = 0 Then
            If tb.variable.codeVariable = "" Then tb.variable.libelleVariable = ""
            unite.numForme = 0
            unite.uniteVariable = ""
            tb.nbitem = 0
            Return True
        End If

        Dim libelle As String = Reduc(bio_var.Fields("libelle_ordo").Value)
        If tb.variable.codeVariable = "" Then
            tb.variable.libelleVariable = libelle
        ElseIf tb.variable.libelleVariable = "" Then
            tb.variable.libelleVariable = Mid(libelle, 2)
        End If
        unite.numForme = bio_var.Fields("num_forme").Value
        unite.uniteVariable = Reduc(bio_var.Fields("unite").Value)

        ' param1 opens with its separator, e.g. "¤03.5¤05¤" or "¤2¤1rouge¤2vert¤".
        Dim param1 As String = Reduc(bio_var.Fields("param1").Value)
        Dim entrees() As String = If(param1.Length > 1, param1.Substring(1).Split(param1(0)), New String() {})
        Select Case unite.numForme
            Case 0, 5
                tb.nbitem = 0
            Case 2, 3
                tb.nbitem = Math.Min(entrees.Length, 2)
                ReDim tb.Item(2)
                For i As Integer = 1 To tb.nbitem
                    tb.Item(i) = entrees(i - 1)
                Next
            Case 1, 4
                tb.nbitem = Math.Min(CInt(Val(If(entrees.Length > 0, entrees(0), ""))), entrees.Length - 1)
                ReDim tb.Item(Math.Max(tb.nbitem, 10))
                For i As Integer = 1 To tb.nbitem
                    tb.Item(i) = entrees(i)
                Next
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Shows the field tb in its label, input box and unit: label text and colour, unit, input
    ''' allowed or greyed (empty field, group title), then the value as init_saisie shows it.
    ''' </summary>
    Public Sub maj_masque_champ_interne(ByVal libelle As Control, ByVal saisie As TextBox, ByVal unite As Control, ByVal tb As type_biologie)
        Dim uniteVariable As uneUniteVariable = tb.variable.uniteVariable.Item(tb.indexParcoursLie)
        Dim texte As String = videsinothing(tb.variable.libelleVariable)
        If tb.IdExType = 0 Then
            libelle.Text = ""
            unite.Text = ""
        ElseIf videsinothing(tb.variable.codeVariable) = "" Then
            libelle.Text = Mid(texte, 2)
            libelle.ForeColor = ColorTranslator.FromOle(color8(CInt(Val(Left(texte, 1)))))
            unite.Text = videsinothing(uniteVariable.uniteVariable)
        Else
            libelle.Text = texte
            libelle.ForeColor = ColorTranslator.FromOle(color8(0))
            unite.Text = videsinothing(uniteVariable.uniteVariable)
        End If
        If tb.IdExType = 0 Or uniteVariable.numForme = 1 Then
            saisie.BackColor = ColorTranslator.FromOle(COULEUR_SANS_SAISIE)
        Else
            saisie.BackColor = SystemColors.Window
        End If
        init_saisie(saisie, tb)
    End Sub

    ''' <summary>
    ''' Shows the value of tb in its input box, in the colour of its code: the chosen entry for a
    ''' choice list, the value otherwise.
    ''' </summary>
    Public Sub init_saisie(ByVal saisie As TextBox, ByVal tb As type_biologie)
        Dim uniteVariable As uneUniteVariable = tb.variable.uniteVariable.Item(tb.indexParcoursLie)
        If uniteVariable.numForme = 4 And tb.iIndex > 0 And tb.iIndex <= tb.nbitem Then
            saisie.Text = Mid(tb.Item(tb.iIndex), 2)
        Else
            saisie.Text = videsinothing(uniteVariable.valeurVariable)
        End If
        saisie.ForeColor = ColorTranslator.FromOle(color8(CInt(Val(tb.couleur))))
    End Sub

    ''' <summary>
    ''' Writes the filled fields of exam n_data (up to nbMax of them) as lines of BioLigneExamen in
    ''' db (the bio_base variable, its value and unit), in place of the exam's former lines.
    ''' Nothing is written when db has no such table.
    ''' </summary>
    Public Sub sauvegardeBiologie(ByRef db As Database, ByRef ts As List(Of type_biologie), ByVal nbMax As Integer, ByVal n_data As Integer)
        If Not BaseUtil.TestPresenceTable(db, "BioLigneExamen") Then Exit Sub

        Dim requete As QueryDef = db.CreateQueryDef("", "PARAMETERS pExamen Long; select * from BioLigneExamen where id_exam = pExamen")
        requete.Parameters("pExamen").Value = n_data
        Dim anciennes As Recordset = requete.OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
        Do While Not anciennes.EOF
            anciennes.Delete()
            anciennes.MoveNext()
        Loop
        anciennes.Close()

        Dim lignes As Recordset = db.OpenRecordset("BioLigneExamen", RecordsetTypeEnum.dbOpenTable)
        For i As Integer = 0 To Math.Min(ts.Count, nbMax) - 1
            If ts(i).IdExType > 0 Then
                Dim unite As uneUniteVariable = ts(i).variable.uniteVariable.Item(ts(i).indexParcoursLie)
                lignes.AddNew()
                lignes.Fields("id_exam").Value = n_data
                lignes.Fields("num_var").Value = ts(i).IdExType
                lignes.Fields("valeur").Value = videsinothing(unite.valeurVariable)
                lignes.Fields("unite").Value = videsinothing(unite.uniteVariable)
                lignes.Update()
            End If
        Next
        lignes.Close()
    End Sub

    ''' <summary>
    ''' Reads back the lines sauvegardeBiologie wrote for exam n_data (up to nbMax of them, in the
    ''' order written): one field per line, its bio_base variable, value and unit, shown as read.
    ''' </summary>
    Public Function lectureBiologie(ByRef db As Database, ByVal n_data As Integer, ByVal nbMax As Integer) As List(Of type_biologie)
        lectureBiologie = New List(Of type_biologie)
        If Not BaseUtil.TestPresenceTable(db, "BioLigneExamen") Then Exit Function

        Dim requete As QueryDef = db.CreateQueryDef("", "PARAMETERS pExamen Long; select * from BioLigneExamen where id_exam = pExamen order by num")
        requete.Parameters("pExamen").Value = n_data
        Dim lignes As Recordset = requete.OpenRecordset(RecordsetTypeEnum.dbOpenSnapshot)
        Do While Not lignes.EOF And lectureBiologie.Count < nbMax
            Dim tb As New type_biologie
            tb.Initialize()
            Dim unite As New uneUniteVariable
            unite.valeurVariable = Reduc(lignes.Fields("valeur").Value)
            unite.uniteVariable = Reduc(lignes.Fields("unite").Value)
            tb.variable.codeVariable = ""
            tb.variable.uniteVariable.Add(unite)
            tb.IdExType = lignes.Fields("num_var").Value
            tb.Etat = "R"
            lectureBiologie.Add(tb)
            lignes.MoveNext()
        Loop
        lignes.Close()
    End Function

    ''' <summary>
    ''' Colour code of the numeric value of tb against its norms, as the entry screen colours a
    ''' value typed: the code of the lower norm below it, of the upper norm above it, "0" between;
    ''' tb's own code when it has no norm or the value is no number.
    ''' </summary>
    Public Function couleur_norme(ByVal tb As type_biologie) As String
        Dim unite As uneUniteVariable = tb.variable.uniteVariable.Item(tb.indexParcoursLie)
        Dim valeur As String = VerifSepDeci(videsinothing(unite.valeurVariable))
        couleur_norme = tb.couleur
        If unite.numForme <> 2 Or Not IsNumeric(valeur) Or tb.nbitem < 2 Then Exit Function
        Dim mini As Double = Val(Replace(Mid(tb.Item(1), 2), ",", "."))
        Dim maxi As Double = Val(Replace(Mid(tb.Item(2), 2), ",", "."))
        If mini = 0 And maxi = 0 Then Exit Function
        If CDbl(valeur) < mini Then
            couleur_norme = Left(tb.Item(1), 1)
        ElseIf CDbl(valeur) > maxi Then
            couleur_norme = Left(tb.Item(2), 1)
        Else
            couleur_norme = "0"
        End If
    End Function

End Module
