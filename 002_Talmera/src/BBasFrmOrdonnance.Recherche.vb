' Module-level helpers for the prescription form. Seven search functions each clear a ComboBox or
' ListBox and then hand the typed text to an interface_vidal search that fills that list. They
' rerun as long as the shared flag FlgNewRecherche is raised while the search or its DoEvents is
' running. Two string helpers tidy a DCI label and qualify column names in a where clause with a
' table name.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Removes every " *" pair (the space and the star) from a copy of s, and leaves s unchanged.
    ''' Only at the first removal, everything before that point is upper-cased. For example, "abc *
    ''' def" finds " *" at 4, becomes "abc def", then "ABC def"; text with no " *" comes back as it
    ''' was.
    ''' </summary>
    Public Function ModifLibelleDci(ByRef s As String) As String

        Dim st As String
        Dim i As Short
        Dim Indice As Short

        st = s

        Indice = 0
        Do

            ' Searches from the start on each pass, because earlier removals have shifted every
            ' later position; the loop ends when no pair is left.
            i = InStr(st, " *", CompareMethod.Text)

            If i = 0 Then
                Exit Do
            End If

            ' Joins the part before the space to the part after the star, so two characters are
            ' dropped at position i.
            st = Mid(st, 1, i - 1) & Mid(st, i + 2)
            ' Indice counts removals, so only the text before the first marker is upper-cased;
            ' later markers are just deleted.
            If Indice = 0 Then
                st = UCase(Mid(st, 1, i - 1)) & Mid(st, i)
            End If

            Indice = Indice + 1
        Loop

        ModifLibelleDci = st

    End Function


    ''' <summary>
    ''' Fills liste with substances matching SRecherche. The whole pass restarts when
    ''' FlgNewRecherche is found True after the search and its DoEvents. An empty search text only
    ''' clears the list and returns 0. liste is late-bound, so it must be a ComboBox or ListBox.
    ''' </summary>
    Public Function RechercheSubstance(ByVal SRecherche As String, ByRef liste As Object) As Integer

        Dim selectionStart As Short
        Dim selectionLength As Short
        Dim Text As String

        Dim MinLettre As Integer

        Dim sRechercheSauv As String

        Do

            sRechercheSauv = SRecherche

            ' Lowered before the search so that only a raise during this pass, such as one from an
            ' event handled in DoEvents, causes another pass.
            FlgNewRecherche = False


            ' Reset on every pass so that a rerun does not start from an earlier pass's result;
            ' this 0 is what an empty search returns.
            RechercheSubstance = 0

            'Sauvegarde des données du combo
            Select Case TypeName(liste)
                ' Selection and text are saved before Items.Clear and put back after it, so what
                ' the user is typing is kept. The selection is applied after Text, since setting
                ' Text moves the caret.
                Case "ComboBox"
                    selectionStart = liste.SelectionStart
                    selectionLength = liste.SelectionLength
                    Text = liste.Text
                    liste.items.Clear()

                    liste.Text = Text
                    liste.SelectionLength = selectionLength
                    liste.SelectionStart = selectionStart
                Case "ListBox"
                    liste.items.Clear()
                ' Any other control type goes to StopDev and then continues to the Refresh and
                ' Items calls below, which are late-bound.
                Case Else
                    Call StopDev("")
            End Select
            liste.Refresh()


            ' Stops after the list has been cleared, so an empty query leaves an empty list and
            ' the default cursor.
            If sRechercheSauv = "" Then
                Exit Do
            End If

            'comptage du nombre de lettre minimum
            'On s'arrete à tel nombre de lettre saisies s'il reste du temps
            If Len(sRechercheSauv) < 3 Then
                ' One or two typed characters send 30 as the last argument and three or more send
                ' 0; for example "pa" gives 30 and "par" gives 0.
                MinLettre = 30
            Else
                MinLettre = 0
            End If

            ' The function's own result variable is passed as an argument, so the value this
            ' function returns is whatever the callee leaves in it.
            interface_vidal.RechercheSubstanceParLibelle(sRechercheSauv, liste, RechercheSubstance, MinLettre)

            ' Lets pending UI events run, and those events may raise FlgNewRecherche. The wait
            ' cursor is set again afterwards because DoEvents can let it change.
            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' The flag is read only after DoEvents; if nothing raised it, the pass just completed
            ' is final.
            If FlgNewRecherche = False Then
                Exit Do
            End If

        Loop

        ' Reached on both exits, the empty-text exit and the normal one, so the cursor is always
        ' restored.
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Function


    ''' <summary>
    ''' Same clear, search and rerun cycle as RechercheSubstance, but for UV labels and without a
    ''' Refresh after clearing. The empty and length tests read SRecherche directly, which holds the
    ''' same value as sRechercheSauv.
    ''' </summary>
    Public Function RechercheUv(ByVal SRecherche As String, ByRef liste As Object) As Integer

        Dim selectionStart As Short
        Dim selectionLength As Short
        Dim Text As String

        Dim MinLettre As Integer

        Dim sRechercheSauv As String

        Do

            sRechercheSauv = SRecherche

            FlgNewRecherche = False


            RechercheUv = 0

            'Sauvegarde des données du combo
            Select Case TypeName(liste)
                Case "ComboBox"
                    selectionStart = liste.SelectionStart
                    selectionLength = liste.SelectionLength
                    Text = liste.Text
                    liste.items.Clear()

                    liste.Text = Text
                    liste.SelectionLength = selectionLength
                    liste.SelectionStart = selectionStart
                Case "ListBox"
                    liste.items.Clear()
                Case Else
                    Call StopDev("")
            End Select


            If SRecherche = "" Then
                Exit Do
            End If

            'comptage du nombre de lettre minimum
            'On s'arrete à tel nombre de lettre saisies s'il reste du temps
            If Len(SRecherche) < 3 Then
                MinLettre = 30
            Else
                MinLettre = 0
            End If

            ' Passes False and Nothing in the fourth and fifth arguments and True as the last one,
            ' where RechercheMedicament passes FlgTriPrix and FlgClasseSemp(2).
            interface_vidal.RechercheUVParLibelle(sRechercheSauv, liste, RechercheUv, False, Nothing, MinLettre, True)

            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If FlgNewRecherche = False Then
                Exit Do
            End If
        Loop

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Function

    ''' <summary>
    ''' Same cycle as RechercheSubstance, searching ATC classes by label, without the Refresh after
    ''' clearing the list.
    ''' </summary>
    Public Function RechercheClasseAtc(ByVal sRecherche As String, ByRef liste As Object) As Integer

        Dim selectionStart As Short
        Dim selectionLength As Short
        Dim Text As String

        Dim minlettre As Integer

        Dim sRechercheSauv As String

        Do

            sRechercheSauv = sRecherche

            FlgNewRecherche = False


            RechercheClasseAtc = 0

            'Sauvegarde des données du combo
            Select Case TypeName(liste)
                Case "ComboBox"
                    selectionStart = liste.SelectionStart
                    selectionLength = liste.SelectionLength
                    Text = liste.Text
                    liste.items.Clear()

                    liste.Text = Text
                    liste.SelectionLength = selectionLength
                    liste.SelectionStart = selectionStart
                Case "ListBox"
                    liste.items.Clear()
                Case Else
                    Call StopDev("")
            End Select


            If sRechercheSauv = "" Then
                Exit Do
            End If

            'comptage du nombre de lettre minimum
            'On s'arrete à tel nombre de lettre saisies s'il reste du temps
            If Len(sRechercheSauv) < 3 Then
                minlettre = 30
            Else
                minlettre = 0
            End If

            interface_vidal.RechercheClasseAtcParLibelle(sRechercheSauv, liste, RechercheClasseAtc, minlettre)

            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If FlgNewRecherche = False Then
                Exit Do
            End If

        Loop

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Function


    ''' <summary>
    ''' Same cycle as RechercheSubstance, searching motifs by label.
    ''' </summary>
    Public Function RechercheMotif(ByVal srecherche As String, ByRef liste As Object) As Integer

        Dim selectionStart As Short
        Dim selectionLength As Short
        Dim Text As String

        Dim minlettre As Integer

        Dim sRechercheSauv As String

        Do

            sRechercheSauv = srecherche

            FlgNewRecherche = False


            RechercheMotif = 0

            'Sauvegarde des données du combo
            Select Case TypeName(liste)
                Case "ComboBox"
                    selectionStart = liste.SelectionStart
                    selectionLength = liste.SelectionLength
                    Text = liste.Text
                    liste.items.Clear()

                    liste.Text = Text
                    liste.SelectionLength = selectionLength
                    liste.SelectionStart = selectionStart
                Case "ListBox"
                    liste.items.Clear()
                Case Else
                    Call StopDev("")
            End Select


            If sRechercheSauv = "" Then
                Exit Do
            End If

            'comptage du nombre de lettre minimum
            'On s'arrete à tel nombre de lettre saisies s'il reste du temps
            If Len(sRechercheSauv) < 3 Then
                minlettre = 30
            Else
                minlettre = 0
            End If

            interface_vidal.RechercheMotifParLibelle(sRechercheSauv, liste, RechercheMotif, minlettre)

            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If FlgNewRecherche = False Then
                Exit Do
            End If

        Loop

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Function

    ''' <summary>
    ''' Same cycle as RechercheSubstance, searching pathologies by label.
    ''' </summary>
    Public Function RecherchePathologie(ByVal sRecherche As String, ByRef liste As Object) As Integer

        Dim selectionStart As Short
        Dim selectionLength As Short
        Dim Text As String

        Dim minlettre As Integer

        Dim sRechercheSauv As String

        Do

            sRechercheSauv = sRecherche

            FlgNewRecherche = False


            RecherchePathologie = 0

            'Sauvegarde des données du combo
            Select Case TypeName(liste)
                Case "ComboBox"
                    selectionStart = liste.SelectionStart
                    selectionLength = liste.SelectionLength
                    Text = liste.Text
                    liste.items.Clear()

                    liste.Text = Text
                    liste.SelectionLength = selectionLength
                    liste.SelectionStart = selectionStart
                Case "ListBox"
                    liste.items.Clear()
                Case Else
                    Call StopDev("")
            End Select


            If sRechercheSauv = "" Then
                Exit Do
            End If

            'comptage du nombre de lettre minimum
            'On s'arrete à tel nombre de lettre saisies s'il reste du temps
            If Len(sRechercheSauv) < 3 Then
                minlettre = 30
            Else
                minlettre = 0
            End If

            interface_vidal.RecherchePathologieParLibelle(sRechercheSauv, liste, RecherchePathologie, minlettre)

            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If FlgNewRecherche = False Then
                Exit Do
            End If

        Loop

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Function

    ''' <summary>
    ''' Same cycle as the other searches, but IdTypeMed chooses which interface_vidal search fills
    ''' the list. FlgTriPrix and FlgClasseSemp(2) are passed through to it.
    ''' </summary>
    Public Function RechercheMedicament(ByVal sRecherche As String, ByRef liste As Object, ByRef IdTypeMed As Short, ByRef FlgTriPrix As Boolean) As Integer

        Dim selectionStart As Short
        Dim selectionLength As Short
        Dim Text As String

        Dim minlettre As Integer

        Dim sRechercheSauv As String

        Do

            sRechercheSauv = sRecherche

            FlgNewRecherche = False


            RechercheMedicament = 0

            'Sauvegarde des données du combo
            Select Case TypeName(liste)
                Case "ComboBox"
                    selectionStart = liste.SelectionStart
                    selectionLength = liste.SelectionLength
                    Text = liste.Text
                    liste.items.Clear()

                    liste.Text = Text
                    liste.SelectionLength = selectionLength
                    liste.SelectionStart = selectionStart
                Case "ListBox"
                    liste.items.clear()
                Case Else
                    Call StopDev("")
            End Select

            If sRecherche = "" Then
                Exit Do
            End If

            'comptage du nombre de lettre minimum
            'On s'arrete à tel nombre de lettre saisies s'il reste du temps
            If Len(sRecherche) < 3 Then
                minlettre = 30
            Else
                minlettre = 0
            End If

            ' Only the values 1 to 4 start a search. Any other value leaves the list cleared and
            ' returns 0, and so does 3 when FlgClasseSemp(0) is False.
            Select Case IdTypeMed

                Case 3
                    If FlgClasseSemp(0) = True Then
                        ' The Short argument is 1 here and 0 for type 2. The sixth argument is
                        ' True here and False for type 2.
                        interface_vidal.RechercheDcParLibelle(sRechercheSauv, liste, CType(1, Short), RechercheMedicament, FlgTriPrix, True, minlettre, FlgClasseSemp(2))
                    End If
                Case 2
                    interface_vidal.RechercheProduitParLibelle(sRechercheSauv, liste, CType(0, Short), RechercheMedicament, FlgTriPrix, False, minlettre, FlgClasseSemp(2))
                Case 1
                    ' Types 1 and 4 use the UV and LPP searches, which take Nothing in place of
                    ' the Short and Boolean pair used by types 2 and 3.
                    interface_vidal.RechercheUVParLibelle(sRechercheSauv, liste, RechercheMedicament, FlgTriPrix, Nothing, minlettre, FlgClasseSemp(2))
                Case 4
                    interface_vidal.RechercheLPPParLibelle(sRechercheSauv, liste, RechercheMedicament, FlgTriPrix, Nothing, minlettre, FlgClasseSemp(2))
            End Select

            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If FlgNewRecherche = False Then
                Exit Do
            End If

        Loop

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Function

    ''' <summary>
    ''' Same clear, search and rerun cycle, for DCI entries. SRecherche is taken ByRef, but this
    ''' function only reads it.
    ''' </summary>
    Public Function RechercheDci(ByRef SRecherche As String, ByRef liste As Object) As Integer

        'permet de trouver une DCI

        Dim sRechercheSauv As String
        Dim selectionStart As Short
        Dim selectionLength As Short
        Dim Text As String
        Dim minlettre As Integer

        Do

            sRechercheSauv = SRecherche

            FlgNewRecherche = False

            RechercheDci = 0

            Select Case TypeName(liste)
                Case "ComboBox"
                    selectionStart = liste.SelectionStart
                    selectionLength = liste.SelectionLength
                    Text = liste.Text
                    liste.items.Clear()

                    liste.Text = Text
                    liste.SelectionLength = selectionLength
                    liste.SelectionStart = selectionStart
                Case "ListBox"
                    liste.items.Clear()
                Case Else
                    Call StopDev("")
            End Select

            If sRechercheSauv = "" Then
                Exit Do
            End If

            'comptage du nombre de lettre minimum
            'On s'arrete à tel nombre de lettre saisies s'il reste du temps
            If Len(sRechercheSauv) < 3 Then
                minlettre = 30
            Else
                minlettre = 0
            End If

            ' Reuses the product search with 8 as the Short argument, False as the sort argument
            ' and True as the last argument, instead of calling a dedicated DCI search.
            interface_vidal.RechercheProduitParLibelle(sRechercheSauv, liste,
                CType(8, Short), RechercheDci, False, Nothing, minlettre, True)

            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If FlgNewRecherche = False Then
                Exit Do
            End If

        Loop

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Function

    ''' <summary>
    ''' Returns sw with NomTable &amp; "." put in front of the column names fRetire, fHopital,
    ''' fClasseSemp and fcache. The match ignores case because of CompareMethod.Text. A name is
    ''' changed only when a space comes before it, so a name at the very start of sw is left alone.
    ''' </summary>
    Public Function AjouteTablesw(ByRef sw As String, ByRef NomTable As String) As String

        Dim i As Short
        Dim st As String

        st = sw

        Do

            ' The trailing space limits the match to the exact word. For example, " fRetireX" does
            ' not match.
            i = InStr(st, " fRetire ", CompareMethod.Text)
            If i = 0 Then
                Exit Do
            End If
            ' i points at the space, so Left keeps it and the prefix goes in just before the name.
            ' For example, NomTable "P" turns "where fRetire = 0" into "where P.fRetire = 0". The
            ' loop ends because the name then follows "." instead of a space.
            st = Left(st, i) & NomTable & "." & Mid(st, i + 1)

        Loop

        Do
            i = InStr(st, " fHopital ", CompareMethod.Text)
            If i = 0 Then
                Exit Do
            End If
            st = Left(st, i) & NomTable & "." & Mid(st, i + 1)

        Loop

        Do
            i = InStr(st, " fClasseSemp ", CompareMethod.Text)
            If i = 0 Then
                Exit Do
            End If
            st = Left(st, i) & NomTable & "." & Mid(st, i + 1)

        Loop


        Do
            ' No trailing space here, so every word that starts with fcache and follows a space
            ' gets the prefix.
            i = InStr(st, " fcache", CompareMethod.Text)
            If i = 0 Then
                Exit Do
            End If
            st = Left(st, i) & NomTable & "." & Mid(st, i + 1)

        Loop

        AjouteTablesw = st

    End Function

End Module
