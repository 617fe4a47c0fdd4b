' Reconciles one receipt against its payment rows, then keeps that receipt's records in the impaye
' table in step with what is still owed or overpaid. Origin type 2 holds the remaining balance and
' origin type 3 holds the overpayment. Every change is written to the journal and also returned as
' text. The reconciliation works on clones of the shared recette, impaye and paiement recordsets,
' so their own current rows stay where they were. Two smaller helpers join a class number and a
' variable number into one integer, and close one eligible open form or ask the user to retry when
' memory is short.
Option Compare Text
Option Explicit On

Imports DMPLibrary.Impression
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module bascommun
    ''' <summary>
    ''' Only dwMemoryLoad is read here, shown as a percentage in the low-resource message; nothing
    ''' in this code fills the structure.
    ''' </summary>
    Private mem As BasSysteme.memoryStatus
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public paiement As DAO.Recordset
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public frm_active As Short
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function ctrl_recette_impaye_paiement(ByRef n_recette As Integer) As String
        ctrl_recette_impaye_paiement = ""
        Dim LRec, LImp, LInd As dao.Recordset
        Dim M_p_P, montant_paiement, montant_impaye, M_imp, m_Ind As Integer, mes As String = ""
        On Error GoTo err_

        ' Receipt numbers up to 1 and the number stored in the recette property sep_demo are never
        ' checked.
        If n_recette <= 1 Or n_recette = recette.Properties("sep_demo").Value Then Exit Function
        LRec = recette.Clone
        If Not selenr(n_recette, LRec, Nothing) Then Exit Function
        LImp = impaye.Clone
        LInd = paiement.Clone

        'controle du ou des paiements pour generer l'indu
        montant_paiement = 0
        ' Seek lands on the first payment of the receipt; since the index is ordered on
        ' num_recette, the loop stops at the first row that belongs to another receipt.
        index_enr(LInd, "num_recette") : LInd.Seek("=", n_recette)
        Do While Not (LInd.EOF Or LInd.NoMatch)
            If LInd.Fields("num_recette").Value <> n_recette Then Exit Do
            montant_paiement += LInd.Fields("montant").Value
            ' Each payment is rewritten so its receipt, doctor and patient match the receipt row.
            edit_enr(LInd, Nothing)
            LInd.Fields("num_recette").Value = LRec.Fields("num").Value
            LInd.Fields("num_medecin").Value = LRec.Fields("num_medecin").Value
            LInd.Fields("num_patient").Value = LRec.Fields("num_patient").Value
            update_enr(LInd, Nothing)
            LInd.MoveNext()
        Loop

        M_imp = 0
        index_enr(LImp, "num_recette") : LImp.Seek("=", n_recette)
        Do While Not (LImp.EOF Or LImp.NoMatch)  'controle du impayé
            If LImp.Fields("num_recette").Value <> n_recette Then Exit Do
            M_imp += LImp.Fields("montant").Value   '(lecture  recette le M_imp=0)
            LImp.MoveNext()
        Loop
        ' The stored unpaid amount must equal the invoice minus the payments, for example 100 - 60
        ' = 40; otherwise it is corrected and logged.
        If LRec.Fields("impaye").Value <> LRec.Fields("montant").Value - montant_paiement Then
            mes += "Modification du montant de la facture de la recette" & Str(n_recette) & vbCrLf
            edit_enr(LRec, n_recette)
            LRec.Fields("impaye").Value = LRec.Fields("montant").Value - montant_paiement
            update_enr(LRec, Nothing)
        End If

        ' With an invoice of 100 and payments of 60, the result is montant_impaye = 40 and
        ' montant_paiement = 0; with payments of 130 the result is montant_impaye = 0 and
        ' montant_paiement = 100 - 130 = -30.
        If LRec.Fields("montant").Value > montant_paiement Then
            montant_impaye = LRec.Fields("montant").Value - montant_paiement
            montant_paiement = 0
        Else
            If LRec.Fields("montant").Value < montant_paiement Then
                montant_impaye = 0
                ' An overpayment is kept as a negative amount, so afterwards montant_paiement is
                ' always either 0 or negative.
                montant_paiement = LRec.Fields("montant").Value - montant_paiement
            Else
                montant_impaye = 0
                montant_paiement = 0
            End If
        End If

        ' Finds the balance row of this receipt, keyed by origin type 2 and the receipt number.
        index_enr(LImp, "type_origine-num_origine") : LImp.Seek("=", 2S, LRec.Fields("num"))

        Dim num_limp As Integer = 0
        ' A row that is not needed is deleted, a missing one is created, and an existing one is
        ' refreshed.
        If montant_impaye = 0 And Not LImp.NoMatch Then
            mes += "Le reliquat n° " & Str(LImp.Fields("num").Value) & " de la recette n° " & Str(n_recette) & " est effacé" & vbCrLf
            delete_enr(LImp, Nothing, Nothing, Nothing, Nothing)
        ElseIf montant_impaye > 0 And LImp.NoMatch Then
            addnew_enr(LImp, Nothing, Nothing)
            LImp.Fields("num_medecin").Value = LRec.Fields("num_medecin").Value
            LImp.Fields("num_patient").Value = LRec.Fields("num_patient").Value
            LImp.Fields("date").Value = LRec.Fields("date").Value
            LImp.Fields("type_origine").Value = 2S
            LImp.Fields("num_origine").Value = LRec.Fields("num").Value
            ' New balance rows are not tied to any paying receipt, so num_recette is set to 0.
            LImp.Fields("num_recette").Value = 0
            LImp.Fields("montant").Value = montant_impaye
            update_enr(LImp, Nothing)
            ' num_limp marks the row to keep. It stays 0 when nothing is owed, so the duplicate
            ' pass then deletes every type-2 row left for this receipt.
            num_limp = CInt(LImp.Fields("num").Value)
            mes += "Le reliquat n° " & Str(LImp.Fields("num").Value) & " de la recette n° " & Str(n_recette) & " est ajouté" & vbCrLf
        ElseIf montant_impaye > 0 Then
            edit_enr(LImp, Nothing)
            LImp.Fields("num_medecin").Value = LRec.Fields("num_medecin").Value
            LImp.Fields("num_patient").Value = LRec.Fields("num_patient").Value
            LImp.Fields("date").Value = LRec.Fields("date").Value
            LImp.Fields("type_origine").Value = 2S
            LImp.Fields("num_origine").Value = LRec.Fields("num").Value
            update_enr(LImp, Nothing)
            ' The amount is rewritten only when it differs, so the log lists real changes only.
            If LImp.Fields("montant").Value <> montant_impaye Then
                mes += "Le reliquat n° " & Str(LImp.Fields("num").Value) & " de la recette n° " & Str(n_recette) & " est modifié" & vbCrLf
                edit_enr(LImp, Nothing)
                LImp.Fields("montant").Value = montant_impaye
                update_enr(LImp, Nothing)
            End If
            num_limp = CInt(LImp.Fields("num").Value)
        End If

        '-------effacement des doublons
        index_enr(LImp, "type_origine-num_origine")
        ' Seeks again because the add or delete above moved the cursor; the pass ends at the first
        ' row of another origin.
        LImp.Seek("=", 2S, LRec.Fields("num"))
        Do While Not (LImp.EOF Or LImp.NoMatch)  'controle du impayé
            If LImp.Fields("num_origine").Value <> LRec.Fields("num").Value Or LImp.Fields("type_origine").Value <> 2S Then Exit Do
            If LImp.Fields("num").Value <> num_limp Then

                mes += "Le reliquat n° " & Str(LImp.Fields("num").Value) &
                  " de la recette n° " & Str(n_recette) & " est en double, il est effacé" & vbCrLf
                delete_enr(LImp, Nothing, Nothing, Nothing, Nothing)
            End If

            LImp.MoveNext()
        Loop

        'check trop percu

        index_enr(LImp, "type_origine-num_origine") : LImp.Seek("=", 3S, LRec.Fields("num"))

        Dim num_lavoir As Integer = 0
        ' Same pattern for the overpayment row of origin type 3, driven by the negative
        ' montant_paiement; a positive value never reaches here.
        If montant_paiement = 0 And Not LImp.NoMatch Then
            mes += "Le trop perçu n° " & Str(LImp.Fields("num").Value) & " de la recette n° " & Str(n_recette) & " est effacé" & vbCrLf
            delete_enr(LImp, Nothing, Nothing, Nothing, Nothing)
        ElseIf montant_paiement < 0 And LImp.NoMatch Then
            addnew_enr(LImp, Nothing, Nothing)
            LImp.Fields("num_medecin").Value = LRec.Fields("num_medecin").Value
            LImp.Fields("num_patient").Value = LRec.Fields("num_patient").Value
            LImp.Fields("date").Value = LRec.Fields("date").Value
            LImp.Fields("type_origine").Value = 3S
            LImp.Fields("num_origine").Value = LRec.Fields("num").Value
            LImp.Fields("num_recette").Value = 0
            LImp.Fields("montant").Value = montant_paiement
            update_enr(LImp, Nothing)
            ' num_lavoir marks the overpayment row to keep; when it stays 0, every type-3 row of
            ' the receipt is deleted below.
            num_lavoir = CInt(LImp.Fields("num").Value)
            mes += "Le trop perçu n° " & Str(LImp.Fields("num").Value) & " de la recette n° " & Str(n_recette) & " est ajouté" & vbCrLf
        ElseIf montant_paiement < 0 Then
            edit_enr(LImp, Nothing)
            LImp.Fields("num_medecin").Value = LRec.Fields("num_medecin").Value
            LImp.Fields("num_patient").Value = LRec.Fields("num_patient").Value
            LImp.Fields("date").Value = LRec.Fields("date").Value
            LImp.Fields("type_origine").Value = 3S
            LImp.Fields("num_origine").Value = LRec.Fields("num").Value
            update_enr(LImp, Nothing)
            If LImp.Fields("montant").Value <> montant_paiement Then
                mes += "Le trop perçu n° " & Str(LImp.Fields("num").Value) & " de la recette n° " & Str(n_recette) & " est modifié" & vbCrLf
                edit_enr(LImp, Nothing)
                LImp.Fields("montant").Value = montant_paiement
                update_enr(LImp, Nothing)
            End If
            num_lavoir = CInt(LImp.Fields("num").Value)
        End If
        '-------effacement des doublons
        index_enr(LImp, "type_origine-num_origine") : LImp.Seek("=", 3S, LRec.Fields("num"))
        Do While Not (LImp.EOF Or LImp.NoMatch)  'controle du impayé
            If LImp.Fields("num_origine").Value <> LRec.Fields("num").Value Or LImp.Fields("type_origine").Value <> 3S Then Exit Do
            If LImp.Fields("num").Value <> num_lavoir Then
                mes += "Le trop perçu n° " & Str(LImp.Fields("num").Value) & " de la recette n° " & Str(n_recette) & " est en double, il est effacé" & vbCrLf
                delete_enr(LImp, Nothing, Nothing, Nothing, Nothing)
            End If
            LImp.MoveNext()
        Loop


        ' The journal entry is written only when at least one correction was made.
        If mes <> "" Then ecr_journal("ctrl_recette_impaye_paiement " & mes)
        LRec.Close()
        LImp.Close()
        LInd.Close()
        ' The returned text is the same as the one written to the journal.
        ctrl_recette_impaye_paiement = mes

        Exit Function
err_:
        err_dao(Err.Number, Err.Description, Nothing)
        ' After err_dao reports the error, Resume runs the failing statement again instead of
        ' leaving the function.
        Resume
    End Function

    Public Function calcul_num_var_ext(ByRef num_classe As Short, ByRef num_var As Integer) As Integer
        ' The class number is written with at least one digit and the variable with at least two,
        ' then both are joined and parsed, for example 3 and 7 give "307", so 307, and 3 and 125
        ' give 3125.
        calcul_num_var_ext = CInt(Val(VB6.Format(num_classe, "0") & VB6.Format(num_var, "#00")))
    End Function
    ''' <summary>
    ''' Frees resources by closing one open form at a time, and otherwise keeps asking the user
    ''' until they retry successfully or quit.
    ''' </summary>
    Public Sub ctrl_memoire(ByRef f As Form)
        Dim i As Short, s As String
retry:

        For i = 0 To My.Application.OpenForms.Count - 1
            ' A form is eligible only if its Tag is not empty, does not start with "0", differs
            ' from the calling form's Tag and does not equal frm_active numerically; Option
            ' Compare Text makes these comparisons case-insensitive.
            If My.Application.OpenForms.Item(i).Tag <> "" And Mid(My.Application.OpenForms.Item(i).Tag, 1, 1) <> "0" _
            And My.Application.OpenForms.Item(i).Tag <> f.Tag And Val(My.Application.OpenForms.Item(i).Tag) <> frm_active Then
                ecr_journal("efface form " & My.Application.OpenForms.Item(i).Name)
                My.Application.OpenForms.Item(i).Close()
                BasSysteme.sp_beep()
                ' i = -1 flags that a form was closed, and Exit For leaves at once so the loop
                ' does not go on over a collection that just shrank.
                i = -1
                BasSysteme.sp_beep()

                Exit For
            End If
        Next
        ' At most one form is closed per call. When no form qualifies the loop ends with i equal
        ' to the form count, and the user is prompted.
        If i = -1 Then Exit Sub
        s = "form en cours : " & f.Name & "  " & f.Tag & vbCrLf
        s &= "form encore chargées : " & vbCrLf
        For i = 0 To My.Application.OpenForms.Count - 1
            s = s & My.Application.OpenForms.Item(i).Name & " " & My.Application.OpenForms.Item(i).Tag & vbCrLf
        Next
        ' Answering No ends the whole program; Yes scans the open forms again from the start.
        If MsgBox("Window n'a plus assez de ressources ( mem = " & mem.dwMemoryLoad & "% )" & vbCrLf &
       "Fermer des applications et reessayer" & vbCrLf & "Voulez-vous reessayer ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then End
        GoTo retry
    End Sub
End Module
