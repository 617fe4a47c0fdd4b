' Shows a patient summary received as a CDA document next to the summary held in the local patient
' record, lets the user tick which entries to keep, and writes the ticked ones back. VSM_Load
' reads the patient_data row and the patient's chronic prescriptions from docu_data through
' creerStructureDonneesVSM_Teltarex into a clPathologies. It adds that summary to the list views
' in light green, then adds cda.pathologies in white, skipping keys already listed.
' btIntegrer_Click rebuilds the text fields of the patient row from checked rows and stores each
' checked white long-term treatment as a new chronic prescription. It then rebuilds the in-memory
' pathologies and appends new allergies before TransfertPathoMemoireBase and
' TransfertAllergieMemoireBase run. The form works on shared state it does not declare (patient,
' num_patient, table_pat, the open databases), and the load must run before the integration
' because it fills the patient allergy arrays that the integration extends.
Imports DMPLibrary.Tools.CDAReader
Imports DAO
Imports Teleservices.BaseUtil
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
''' <summary>
''' The patient number, the patient structure and the databases are not fields of this class, so the
''' host sets them, and cda, before the form is shown.
''' </summary>
Public Class VSM
    ''' <summary>
    ''' Must be assigned before the form loads: VSM_Load adds its pathologies as white rows, and
    ''' btIntegrer_Click walks its long-term treatments to find their rows by reference.
    ''' </summary>
    Public cda As CDAFile

    ''' <summary>
    ''' Filled in VSM_Load from the local record.
    ''' </summary>
    Public oldPatho As clPathologies

    Public Delegate Function creerStructureDonneesVSM_MethodeType() As clPathologies
    Public Delegate Sub IntegrerMethodeType(ByRef cda As CDAFile)
    ''' <summary>
    ''' The host's routines that read the local record and write a summary into it, handed in by
    ''' Interface_Communication_Entree. Load and btIntegrer_Click do that same work themselves on
    ''' the Talmera bases, keeping only the checked rows.
    ''' </summary>
    Public creerStructureDonneesVSM_Methode As creerStructureDonneesVSM_MethodeType
    Public IntegrerMethode As IntegrerMethodeType

    ''' <summary>
    ''' Adds each pathology as a pre-checked row with label, code and date in sub-items 1 to 3;
    ''' sub-item 0 stays empty under the check box column. A pathology is skipped when any row
    ''' already in the list, whatever its colour, has the same non-empty code, so a code loaded
    ''' first keeps its row. A pathology with an empty code is never treated as a duplicate and
    ''' always gets a row.
    ''' </summary>
    Private Sub ajouterPathologiesListeView(ByRef listePatho As List(Of clUnePathologie), ByRef l As ListView, ByRef bColor As Drawing.Color)
        Dim alreadyInList As Boolean
        For Each p As clUnePathologie In listePatho
            alreadyInList = False
            For Each it As ListViewItem In l.Items
                If (it.SubItems(2).Text = p.codePatho) And (p.codePatho.Length > 0) Then
                    alreadyInList = True
                End If
            Next
            If alreadyInList = False Then
                Dim itm As New ListViewItem
                itm.BackColor = bColor
                itm.SubItems.Add(p.nomPatho)
                itm.SubItems.Add(p.codePatho)
                itm.SubItems.Add(p.datePatho)
                itm.Checked = True
                l.Items.Add(itm)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds one summary to the eight list views, painting each new row with bColor, which
    ''' btIntegrer_Click later reads to tell CDA rows (white) from local ones (light green). Each
    ''' section skips an entry whose key matches a row already present: the code for pathologies,
    ''' allergies and treatments, the text itself for the three free-text lists. Entries with an
    ''' empty key are always added.
    ''' </summary>
    Private Sub chargerVSM(ByRef vsm As clPathologies, bColor As Drawing.Color)
        '########################################################################
        'ANTECEDANTS Médicaux
        ajouterPathologiesListeView(vsm.antecedantsMedicaux, Me.lATCDMed, bColor)

        '########################################################################
        'ANTECEDANTS Chirugicaux
        ajouterPathologiesListeView(vsm.antecedantsChirurgicaux, Me.lATCDChir, bColor)

        '########################################################################
        'Pathologies
        ajouterPathologiesListeView(vsm.pathologies, Me.lPatho, bColor)

        '########################################################################
        'ATCD Familiaux
        ajouterPathologiesListeView(vsm.antecedantsFamiliaux, Me.lATCDFamil, bColor)

        '########################################################################
        'Allergies
        Dim alreadyInList As Boolean
        ' Allergy rows hold agent, CIS code, manifestation and start date, and only the CIS code
        ' in sub-item 2 is compared, so two allergies with the same agent but different or empty
        ' codes both get a row.
        For Each a As clUneAllergie In vsm.allergies
            alreadyInList = False
            For Each it As ListViewItem In Me.lAll.Items
                If (it.SubItems(2).Text = a.codeCis) And (a.codeCis.Length > 0) Then
                    alreadyInList = True
                End If
            Next
            If alreadyInList = False Then
                Dim itm As New ListViewItem
                itm.BackColor = bColor
                itm.SubItems.Add(a.agent)
                itm.SubItems.Add(a.codeCis)
                itm.SubItems.Add(a.manifestation)
                itm.SubItems.Add(a.dateDebut)
                itm.Checked = True
                Me.lAll.Items.Add(itm)
            End If
        Next
        '########################################################################
        'Traitements au long cours
        For Each t As clTraitementAuLongCours In vsm.traitementAuLongCours
            ' Treatments are matched on their code; a local treatment whose speciality code could
            ' not be resolved has an empty code and does not block a CDA treatment.
            alreadyInList = False
            For Each it As ListViewItem In Me.lALD.Items
                If (it.SubItems(2).Text = t.code) And (t.code.Length > 0) Then
                    alreadyInList = True
                End If
            Next
            If alreadyInList = False Then
                Dim itm As New ListViewItem
                itm.BackColor = bColor
                itm.SubItems.Add(t.medicament)
                itm.SubItems.Add(t.code)
                itm.SubItems.Add(t.posologie)
                itm.SubItems.Add(t.dateDebut)
                ' The row keeps the treatment object itself so btIntegrer_Click can find it by
                ' reference; local treatments are tagged too, but only the CDA treatments are
                ' looked up there.
                itm.Tag = t
                itm.Checked = True
                Me.lALD.Items.Add(itm)
            End If
        Next
        '########################################################################
        'Facteurs de Risques Professionnels
        For Each f As String In vsm.facteursDeRisqueProfessionnels
            ' CRLF pairs are removed from professional risk factors before both the comparison and
            ' the display; the other two free-text lists are compared as they come.
            f = f.Replace(vbCrLf, "")
            alreadyInList = False
            For Each it As ListViewItem In Me.lFactRisquesPro.Items
                ' Single-text lists have one text column, so the label in sub-item 1 is the key.
                If (it.SubItems(1).Text = f) And (f.Length > 0) Then
                    alreadyInList = True
                End If
            Next
            If alreadyInList = False Then
                Dim itm As New ListViewItem
                itm.BackColor = bColor
                itm.SubItems.Add(f)
                itm.Checked = True
                Me.lFactRisquesPro.Items.Add(itm)
            End If
        Next
        '########################################################################
        'Facteurs de Risques Liés au Mode de Vie
        For Each f As String In vsm.facteursDeRisqueModeDeVie
            alreadyInList = False
            For Each it As ListViewItem In Me.lFactRisquesFamil.Items
                If (it.SubItems(1).Text = f) And (f.Length > 0) Then
                    alreadyInList = True
                End If
            Next
            If alreadyInList = False Then
                Dim itm As New ListViewItem
                itm.BackColor = bColor
                itm.SubItems.Add(f)
                itm.Checked = True
                Me.lFactRisquesFamil.Items.Add(itm)
            End If
        Next
        '########################################################################
        'Points de vigilance
        For Each p As String In vsm.pointsDeVigilance
            alreadyInList = False
            For Each it As ListViewItem In Me.lPtVigilance.Items
                If (it.SubItems(1).Text = p) And (p.Length > 0) Then
                    alreadyInList = True
                End If
            Next
            If alreadyInList = False Then
                Dim itm As New ListViewItem
                itm.BackColor = bColor
                itm.SubItems.Add(p)
                itm.Checked = True
                Me.lPtVigilance.Items.Add(itm)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Parses the Allergie field of the patient's record into the four allergy arrays of patient
    ''' (UV, medicament, substance, class), resolving each number through interface_vidal for its
    ''' code and label. Entries that no longer resolve are announced in a message box and dropped
    ''' from the in-memory arrays. The counts are reset to zero first, so after a parse failure they
    ''' reflect only the blocks read before it.
    ''' </summary>
    Private Sub TransfertAllergieBaseMemoire(ByRef patient As TypePatient)

        Dim ChaineAllergie As String '" 8F FC FB FA 0106 1 B0303800504D37387F 40 02 01 02 01 03 01
        Dim Allergie As String '"8F FC FB FA 0106 1 B0303800504D37387F 40 02 01 02 01 03 01

        Dim NumSelect As Short
        Dim i As Short

        ' This read happens before On Error is set, so a failure here is not caught by the Erreur
        ' label.
        ChaineAllergie = SelChampAvecNum(db_pat, "patient_data", "Allergie", patient.NumPatient)

        ' In dev mode no handler is set and errors surface; otherwise any error jumps to Erreur,
        ' which simply ends the sub and leaves the counts and arrays as far as they got.
        If Not FlgDev Then
            On Error GoTo Erreur
        End If

        ' INitialisation
        patient.NbUvAllergieEcran = 0
        patient.NbMedicamentAllergieEcran = 0
        patient.NbSubstanceAllergieEcran = 0
        patient.NbClasseAllergieEcran = 0

        Allergie = ChaineAllergie
        ' An empty field gets a default string before parsing. The first number must then be 1;
        ' any other value jumps to Erreur with all four counts still zero.
        If Allergie = "" Then Allergie = "¤1¤"
        ' 0 :
        NumSelect = ExtrNum(Allergie, 0)

        ' UV allergie
        If NumSelect <> 1 Then
            GoTo Erreur
        End If
        ' Each of the four blocks is the next field of the whole string.
        ChaineAllergie = Allergie
        Allergie = Extr(ChaineAllergie)
        ' The first number of a block is its entry count, and each ExtrNum call in the loop reads
        ' one entry.
        patient.NbUvAllergieEcran = ExtrNum(Allergie)
        ' The array is resized only for a positive count; with zero the loop does not run and the
        ' array is left as it was.
        If patient.NbUvAllergieEcran > 0 Then
            ReDim patient.UvAllergieEcran(patient.NbUvAllergieEcran - 1)
        End If

        For i = 0 To patient.NbUvAllergieEcran - 1
            ' The index subtracts the entries dropped so far (array size minus current count).
            ' With three entries and the first dropped, the count falls to 2, so i = 1 writes slot
            ' 1 - (3 - 2) = 0 and i = 2 writes slot 1. The loop still runs to the original count
            ' because its bound was evaluated once.
            With patient.UvAllergieEcran(i - (UBound(patient.UvAllergieEcran) + 1 - patient.NbUvAllergieEcran))
                .NumClasse = ExtrNum(Allergie) ' UV esculape
                .CodeClasse = interface_vidal.getCodeClasseUVAllergie(.NumClasse, True) ' codif-vidal
                ' An entry with no Vidal code is removed by reducing the count, so the next entry
                ' is read into its slot. The array keeps its size.
                If .CodeClasse = "" Then
                    MessageBox.Show("Une allergie à une UV non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                    For j As Integer = i + 1 To patient.NbUvAllergieEcran - 1
                        patient.UvAllergieEcran(j - 1) = patient.UvAllergieEcran(j)
                    Next
                    patient.NbUvAllergieEcran = patient.NbUvAllergieEcran - 1
                Else
                    .LibelleClasse = interface_vidal.getLibelleClasseUVAllergie(.NumClasse)
                    ' In dev mode the number is appended as " ( n )".
                    ' creerStructureDonneesVSM_Teltarex strips that suffix only for pathologies,
                    ' not for allergies.
                    If FlgDev Then .LibelleClasse = .LibelleClasse & " ( " & .NumClasse & " )"
                End If
            End With
        Next

        'medicaments
        Allergie = Extr(ChaineAllergie)
        ' Same layout as the UV block: count first, then one number per medicament allergy.
        patient.NbMedicamentAllergieEcran = ExtrNum(Allergie)
        If patient.NbMedicamentAllergieEcran > 0 Then
            ReDim patient.MedicamentAllergieEcran(patient.NbMedicamentAllergieEcran - 1)
        End If

        For i = 0 To patient.NbMedicamentAllergieEcran - 1
            With patient.MedicamentAllergieEcran(i - (UBound(patient.MedicamentAllergieEcran) + 1 - patient.NbMedicamentAllergieEcran))
                .NumClasse = ExtrNum(Allergie) ' UV esculape
                .CodeClasse = interface_vidal.getCodeClasseMedicament(.NumClasse, True) ' codif-vidal
                If .CodeClasse = "" Then
                    MessageBox.Show("Une allergie à un médicament non existant a été détectée, cette allergie va être supprimée : " & .NumClasse)
                    For j As Integer = i + 1 To patient.NbMedicamentAllergieEcran - 1
                        patient.MedicamentAllergieEcran(j - 1) = patient.MedicamentAllergieEcran(j)
                    Next
                    patient.NbMedicamentAllergieEcran = patient.NbMedicamentAllergieEcran - 1
                Else
                    ' The label is looked up by the Vidal code here, whereas the UV and substance
                    ' blocks look it up by number.
                    .LibelleClasse = interface_vidal.getLibelleClasseMedicament(.CodeClasse)
                    If FlgDev Then .LibelleClasse = .LibelleClasse & " ( " & .NumClasse & " )"
                End If
            End With
        Next
        'substances
        Allergie = Extr(ChaineAllergie)
        patient.NbSubstanceAllergieEcran = ExtrNum(Allergie)
        If patient.NbSubstanceAllergieEcran > 0 Then
            ReDim patient.SubstanceAllergieEcran(patient.NbSubstanceAllergieEcran - 1)
        End If

        For i = 0 To patient.NbSubstanceAllergieEcran - 1
            With patient.SubstanceAllergieEcran(i - (UBound(patient.SubstanceAllergieEcran) + 1 - patient.NbSubstanceAllergieEcran))
                .NumClasse = ExtrNum(Allergie) ' UV esculape
                .CodeClasse = interface_vidal.getCodeClasseSubstance(.NumClasse, True) ' codif-vidal
                If .CodeClasse = "" Then
                    MessageBox.Show("Une allergie à une substance non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                    For j As Integer = i + 1 To patient.NbSubstanceAllergieEcran - 1
                        patient.SubstanceAllergieEcran(j - 1) = patient.SubstanceAllergieEcran(j)
                    Next
                    patient.NbSubstanceAllergieEcran = patient.NbSubstanceAllergieEcran - 1
                Else
                    .LibelleClasse = interface_vidal.getLibelleAllergieSubstance(.NumClasse)
                    ' For substances the dev-mode suffix shows the code rather than the number.
                    If FlgDev Then .LibelleClasse = .LibelleClasse & " ( " & .CodeClasse & " )"
                End If
            End With
        Next

        ' UV classe pises
        Allergie = Extr(ChaineAllergie)
        patient.NbClasseAllergieEcran = ExtrNum(Allergie)
        If patient.NbClasseAllergieEcran > 0 Then
            ReDim patient.ClasseAllergieEcran(patient.NbClasseAllergieEcran - 1)
        End If
        For i = 0 To patient.NbClasseAllergieEcran - 1
            With patient.ClasseAllergieEcran(i - (UBound(patient.ClasseAllergieEcran) + 1 - patient.NbClasseAllergieEcran))
                .NumClasse = ExtrNum(Allergie) ' UV esculape
                ' Class entries have no separate code; an empty label is what marks one as
                ' unknown.
                .LibelleClasse = interface_vidal.getLibelleClasse(.NumClasse, True) ' libelle du produit
                If .LibelleClasse = "" Then
                    MessageBox.Show("Une allergie à une classe non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                    For j As Integer = i + 1 To patient.NbClasseAllergieEcran - 1
                        patient.ClasseAllergieEcran(j - 1) = patient.ClasseAllergieEcran(j)
                    Next
                    patient.NbClasseAllergieEcran = patient.NbClasseAllergieEcran - 1
                End If
            End With
        Next

' Reached both after normal completion and on error; nothing is reset here.
Erreur:

    End Sub
    ''' <summary>
    ''' Builds the columns of every list view, then fills them: first the local summary in light
    ''' green, then the CDA summary in white. The order matters because duplicates are skipped
    ''' against rows already present, so local entries keep their rows.
    ''' </summary>
    Private Sub VSM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Initialisation de la fréquence du Timer.
        If SQL.FrequenceClock = 0 Then
            ' The clock frequency is queried once and shared with BasSysteme; a non-zero value is
            ' kept.
            QueryPerformanceFrequency(SQL.FrequenceClock)
            BasSysteme.FrequenceClock = SQL.FrequenceClock
        End If

        'ATCD Médicaux
        Me.lATCDMed.Clear()
        ' Clear removes columns as well as items, so the columns are rebuilt on each load. The
        ' first, narrow column holds the check box, and the others take integer shares of the
        ' control width: a width of 400 gives 300, 40 and 60 pixels for label, code and date.
        Me.lATCDMed.View = View.Details
        Me.lATCDMed.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        Me.lATCDMed.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        Me.lATCDMed.Columns.Add("Libellé", Me.lATCDMed.Width * 75 \ 100, HorizontalAlignment.Center)
        Me.lATCDMed.Columns.Add("Code", Me.lATCDMed.Width * 10 \ 100, HorizontalAlignment.Center)
        Me.lATCDMed.Columns.Add("Date", Me.lATCDMed.Width * 15 \ 100, HorizontalAlignment.Center)

        'ATCD Chirrugicaux
        Me.lATCDChir.Clear()
        Me.lATCDChir.View = View.Details
        Me.lATCDChir.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        Me.lATCDChir.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        Me.lATCDChir.Columns.Add("Libellé", Me.lATCDChir.Width * 75 \ 100, HorizontalAlignment.Center)
        Me.lATCDChir.Columns.Add("Code", Me.lATCDChir.Width * 10 \ 100, HorizontalAlignment.Center)
        Me.lATCDChir.Columns.Add("Date", Me.lATCDChir.Width * 15 \ 100, HorizontalAlignment.Center)

        'Antécédents familiaux
        Me.lATCDFamil.Clear()
        Me.lATCDFamil.View = View.Details
        Me.lATCDFamil.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        Me.lATCDFamil.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        Me.lATCDFamil.Columns.Add("Libellé", Me.lATCDFamil.Width * 75 \ 100, HorizontalAlignment.Center)
        Me.lATCDFamil.Columns.Add("Code", Me.lATCDFamil.Width * 10 \ 100, HorizontalAlignment.Center)
        Me.lATCDFamil.Columns.Add("Date", Me.lATCDFamil.Width * 15 \ 100, HorizontalAlignment.Center)

        'Pathologies concernés
        Me.lPatho.Clear()
        Me.lPatho.View = View.Details
        Me.lPatho.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        Me.lPatho.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        Me.lPatho.Columns.Add("Libellé", Me.lPatho.Width * 75 \ 100, HorizontalAlignment.Center)
        Me.lPatho.Columns.Add("Code", Me.lPatho.Width * 10 \ 100, HorizontalAlignment.Center)
        Me.lPatho.Columns.Add("Date", Me.lPatho.Width * 15 \ 100, HorizontalAlignment.Center)

        'Allergie
        Me.lAll.Clear()
        Me.lAll.View = View.Details
        Me.lAll.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        Me.lAll.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        Me.lAll.Columns.Add("Libellé", Me.lAll.Width * 75 \ 100, HorizontalAlignment.Center)
        Me.lAll.Columns.Add("Code", Me.lAll.Width * 10 \ 100, HorizontalAlignment.Center)
        ' Allergy and treatment lists add a fourth 10 percent column, for manifestation or
        ' posology.
        Me.lAll.Columns.Add("Manifestation", Me.lAll.Width * 10 \ 100, HorizontalAlignment.Center)
        Me.lAll.Columns.Add("Date", Me.lAll.Width * 15 \ 100, HorizontalAlignment.Center)

        'Traitement au long cours
        Me.lALD.Clear()
        Me.lALD.View = View.Details
        Me.lALD.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        Me.lALD.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        Me.lALD.Columns.Add("Libellé", Me.lALD.Width * 75 \ 100, HorizontalAlignment.Center)
        Me.lALD.Columns.Add("Code", Me.lALD.Width * 10 \ 100, HorizontalAlignment.Center)
        Me.lALD.Columns.Add("Posologie", Me.lALD.Width * 10 \ 100, HorizontalAlignment.Center)
        Me.lALD.Columns.Add("Date", Me.lALD.Width * 15 \ 100, HorizontalAlignment.Center)

        'Points de vigilance
        Me.lPtVigilance.Clear()
        Me.lPtVigilance.View = View.Details
        Me.lPtVigilance.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        Me.lPtVigilance.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        ' Single-text lists give their label the full control width, matching the label-only rows
        ' chargerVSM adds to them.
        Me.lPtVigilance.Columns.Add("Libellé", Me.lPtVigilance.Width, HorizontalAlignment.Center)

        'ATCD Famil
        Me.lFactRisquesFamil.Clear()
        Me.lFactRisquesFamil.View = View.Details
        Me.lFactRisquesFamil.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        Me.lFactRisquesFamil.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        Me.lFactRisquesFamil.Columns.Add("Libellé", Me.lFactRisquesFamil.Width, HorizontalAlignment.Center)

        'ATCD Pro
        Me.lFactRisquesPro.Clear()
        Me.lFactRisquesPro.View = View.Details
        Me.lFactRisquesPro.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        Me.lFactRisquesPro.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        Me.lFactRisquesPro.Columns.Add("Libellé", Me.lFactRisquesPro.Width, HorizontalAlignment.Center)

        Dim s As String
        ' Any recordset left open in the shared table_pat is closed before it is reused for this
        ' patient's row.
        s = "SELECT * FROM  patient_data WHERE num=" & num_patient
        If table_pat IsNot Nothing Then
            table_pat.Close()
            table_pat = Nothing
        End If
        table_pat = base_pat.OpenRecordset(s, , , )

        ' Must be set before creerStructureDonneesVSM_Teltarex, because the allergy and pathology
        ' transfers it calls work on this patient.
        patient.NumPatient = num_patient
        oldPatho = creerStructureDonneesVSM_Teltarex(table_pat)
        chargerVSM(oldPatho, Color.LightGreen)
        ' Only needed for building the local summary; btIntegrer_Click reopens the row for
        ' editing.
        table_pat.Close()
        table_pat = Nothing
        '########################################################################
        'VSM Vidal
        chargerVSM(cda.pathologies, Color.White)
    End Sub
    ''' <summary>
    ''' Builds a clPathologies from local data: the text fields of the given patient_data row, the
    ''' allergy and pathology arrays of the shared patient, and the patient's chronic prescriptions
    ''' in docu_data. All nine lists are created first, so a caller can iterate any of them even
    ''' when nothing is found.
    ''' </summary>
    Public Function creerStructureDonneesVSM_Teltarex(ByRef rsPatient As Recordset) As clPathologies

        ' Created on first use; every code and label lookup below goes through it.
        If interface_vidal Is Nothing Then interface_vidal = New VidalOrdonnanceIntegre

        Dim oldVSM As New clPathologies
        oldVSM.pointsDeVigilance = New List(Of String)
        oldVSM.facteursDeRisqueModeDeVie = New List(Of String)
        oldVSM.facteursDeRisqueProfessionnels = New List(Of String)
        oldVSM.pathologies = New List(Of clUnePathologie)
        oldVSM.traitementAuLongCours = New List(Of clTraitementAuLongCours)
        oldVSM.allergies = New List(Of clUneAllergie)
        oldVSM.antecedantsChirurgicaux = New List(Of clUnePathologie)
        oldVSM.antecedantsFamiliaux = New List(Of clUnePathologie)
        oldVSM.antecedantsMedicaux = New List(Of clUnePathologie)




        ' Each line of the field has the form label, Chr(1), code, as btIntegrer_Click writes it;
        ' reduc is applied to the raw value before splitting into lines.
        Dim ant_med_rst = rsPatient.Fields("ant_med").Value
        Dim ant_med As String = reduc(ant_med_rst)
        Dim ant_med_array As String() = ant_med.Split(vbCrLf)
        For index = 0 To ant_med_array.Length - 1
            Dim currentPatho As New clUnePathologie
            ' VB's Trim removes only spaces, so a line feed left over from the split is removed
            ' separately.
            ant_med_array(index) = Trim(ant_med_array(index))
            ant_med_array(index) = ant_med_array(index).Replace(vbLf, "")

            ' Without Chr(1) the whole line is the label, and the code stays as the new object
            ' holds it.
            Dim patho_array As String() = ant_med_array(index).Split(Chr(1))
            If patho_array.Length > 1 Then
                currentPatho.codePatho = patho_array(1)
                ant_med_array(index) = patho_array(0)

            End If
            currentPatho.nomPatho = ant_med_array(index)
            ' Labels saved with the dev-mode suffix have it removed: with code J45, the label
            ' "Asthme ( J45 )" becomes "Asthme".
            Dim sep As String = " ( " & currentPatho.codePatho & " )"
            If currentPatho.nomPatho.Contains(sep) Then
                currentPatho.nomPatho = currentPatho.nomPatho.Replace(sep, "")
            End If
            ' Empty lines, such as the part after the trailing CRLF that btIntegrer_Click writes,
            ' are dropped.
            If currentPatho.nomPatho.Length > 0 Then
                oldVSM.antecedantsMedicaux.Add(currentPatho)
            End If

        Next

        ' Surgical history uses the same line format and parsing as the medical history.
        Dim ant_chir_rst = rsPatient.Fields("ant_chir").Value
        Dim ant_chir As String = reduc(ant_chir_rst)
        Dim ant_chir_array As String() = ant_chir.Split(vbCrLf)
        For index = 0 To ant_chir_array.Length - 1
            Dim currentPatho As New clUnePathologie
            ant_chir_array(index) = Trim(ant_chir_array(index))
            ant_chir_array(index) = ant_chir_array(index).Replace(vbLf, "")

            Dim patho_array As String() = ant_chir_array(index).Split(Chr(1))
            If patho_array.Length > 1 Then
                currentPatho.codePatho = patho_array(1)
                ant_chir_array(index) = patho_array(0)

            End If
            currentPatho.nomPatho = ant_chir_array(index)
            Dim sep As String = " ( " & currentPatho.codePatho & " )"
            If currentPatho.nomPatho.Contains(sep) Then
                currentPatho.nomPatho = currentPatho.nomPatho.Replace(sep, "")
            End If
            If currentPatho.nomPatho.Length > 0 Then
                oldVSM.antecedantsChirurgicaux.Add(currentPatho)
            End If
        Next

        ' Fills the four allergy arrays of patient from the record before they are copied into the
        ' list below.
        TransfertAllergieBaseMemoire(patient)

        ' medicament allergie
        With patient
            ' Medicament allergies get a CIS code derived from their Vidal code; only entries with
            ' a non-empty label are kept.
            For i = 0 To .NbMedicamentAllergieEcran - 1
                Dim uneallergie As New clUneAllergie
                uneallergie.codeCis = CStr(interface_vidal.getCodeCIS_CodeSpecialiteGlobale(.MedicamentAllergieEcran(i).CodeClasse))
                uneallergie.agent = Trim(.MedicamentAllergieEcran(i).LibelleClasse)
                uneallergie.agent = uneallergie.agent.Replace(vbLf, "")
                If uneallergie.agent.Length > 0 Then
                    oldVSM.allergies.Add(uneallergie)
                End If
            Next 'i
        End With
        ' substance allergie
        With patient
            ' Substance allergies keep only their label; no CIS code is set for them.
            For i = 0 To .NbSubstanceAllergieEcran - 1
                Dim uneallergie As New clUneAllergie
                uneallergie.agent = Trim(.SubstanceAllergieEcran(i).LibelleClasse)
                uneallergie.agent = uneallergie.agent.Replace(vbLf, "")
                If uneallergie.agent.Length > 0 Then
                    oldVSM.allergies.Add(uneallergie)
                End If
            Next 'i
        End With
        ' uv allergie
        With patient
            ' UV allergies reach a CIS code in two steps, number to speciality code, then
            ' speciality code to CIS.
            For i = 0 To .NbUvAllergieEcran - 1
                Dim uneallergie As New clUneAllergie
                uneallergie.agent = Trim(.UvAllergieEcran(i).LibelleClasse)
                uneallergie.agent = uneallergie.agent.Replace(vbLf, "")
                Dim codeSpecialite As String = interface_vidal.getCodeSpecialiteUVAllergie(.UvAllergieEcran(i).NumClasse, True)
                uneallergie.codeCis = CStr(interface_vidal.getCodeCIS_CodeSpecialiteGlobale(codeSpecialite))
                If uneallergie.agent.Length > 0 Then
                    oldVSM.allergies.Add(uneallergie)
                End If
            Next 'i
        End With
        ' classedemarqueurallergie
        With patient
            ' Class allergies, like substances, carry only a label.
            For i = 0 To .NbClasseAllergieEcran - 1
                Dim uneallergie As New clUneAllergie
                uneallergie.agent = Trim(.ClasseAllergieEcran(i).LibelleClasse)
                uneallergie.agent = uneallergie.agent.Replace(vbLf, "")
                If uneallergie.agent.Length > 0 Then
                    oldVSM.allergies.Add(uneallergie)
                End If
            Next 'i
        End With

        'ATCD Familiaux
        Dim ant_famil_rst = rsPatient.Fields("ant_famil").Value
        Dim ant_famil As String = reduc(ant_famil_rst)
        Dim ant_famil_array As String() = ant_famil.Split(vbCrLf)
        For index = 0 To ant_famil_array.Length - 1
            Dim currentPatho As New clUnePathologie
            ant_famil_array(index) = Trim(ant_famil_array(index))
            ant_famil_array(index) = ant_famil_array(index).Replace(vbLf, "")

            Dim patho_array As String() = ant_famil_array(index).Split(Chr(1))
            If patho_array.Length > 1 Then
                currentPatho.codePatho = patho_array(1)
                ant_famil_array(index) = patho_array(0)

            End If
            currentPatho.nomPatho = ant_famil_array(index)
            Dim sep As String = " ( " & currentPatho.codePatho & " )"
            If currentPatho.nomPatho.Contains(sep) Then
                currentPatho.nomPatho = currentPatho.nomPatho.Replace(sep, "")
            End If
            If currentPatho.nomPatho.Length > 0 Then
                oldVSM.antecedantsFamiliaux.Add(currentPatho)
            End If
        Next
        'Points de vigilance 
        Dim postit_rst = rsPatient.Fields("post_it").Value
        ' Post-it lines have no code part; each non-empty line becomes a vigilance point.
        Dim postit As String = reduc(postit_rst)
        Dim postit_array As String() = postit.Split(vbCrLf)
        For index = 0 To postit_array.Length - 1
            postit_array(index) = Trim(postit_array(index))
            postit_array(index) = postit_array(index).Replace(vbLf, "")
            If postit_array(index).Length > 0 Then
                oldVSM.pointsDeVigilance.Add(postit_array(index))
            End If

        Next

        'pathologies
        TransfertPathoBaseMemoire(patient)
        ' Reads the pathology array that TransfertPathoBaseMemoire has just filled.
        With patient
            For i As Integer = 0 To .NbClassePatho - 1
                Dim currentPatho As New clUnePathologie

                currentPatho.nomPatho = Trim(.ClassePatho(i).LibelleClasse)
                currentPatho.nomPatho = currentPatho.nomPatho.Replace(vbLf, "")
                ' NumClasse 0 with a definition is how a free code is held, the form
                ' btIntegrer_Click uses for codes starting with "F-"; other entries are mapped
                ' from their numeric id to a CIM-10 code.
                If patient.ClassePatho(i).NumClasse = 0 And patient.ClassePatho(i).DefinitionClasse IsNot Nothing Then
                    currentPatho.codePatho = patient.ClassePatho(i).DefinitionClasse
                Else
                    currentPatho.codePatho = CStr(interface_vidal.getCim10ParId(patient.ClassePatho(i).NumClasse))
                End If

                Dim sep As String = " ( " & currentPatho.codePatho & " )"
                If currentPatho.nomPatho.Contains(sep) Then
                    currentPatho.nomPatho = currentPatho.nomPatho.Replace(sep, "")
                End If
                If currentPatho.nomPatho.Length > 0 Then
                    oldVSM.pathologies.Add(currentPatho)
                End If
            Next i
        End With


        'facteurs risques famil
        Dim factfamil_rst = rsPatient.Fields("fact_famil").Value
        ' Stored in fact_famil but listed as lifestyle risk factors; btIntegrer_Click writes that
        ' list back to the same field.
        Dim factfamil As String = reduc(factfamil_rst)
        Dim factfamil_array As String() = factfamil.Split(vbCrLf)
        For index = 0 To factfamil_array.Length - 1
            factfamil_array(index) = Trim(factfamil_array(index))
            factfamil_array(index) = factfamil_array(index).Replace(vbLf, "")
            If factfamil_array(index).Length > 0 Then
                oldVSM.facteursDeRisqueModeDeVie.Add(factfamil_array(index))
            End If

        Next

        'facteurs risques pro
        Dim factpro_rst = rsPatient.Fields("fact_pro").Value
        Dim factpro As String = reduc(factpro_rst)
        Dim factpro_array As String() = factpro.Split(vbCrLf)
        For index = 0 To factpro_array.Length - 1
            factpro_array(index) = Trim(factpro_array(index))
            factpro_array(index) = factpro_array(index).Replace(vbLf, "")
            If factpro_array(index).Length > 0 Then
                oldVSM.facteursDeRisqueProfessionnels.Add(factpro_array(index))
            End If
        Next

        ' The documents base is opened on first use from the local path.
        If db_docu Is Nothing Then
            OuvertureBase(db_docu, chemin_local & "basedocu.mdb")
        End If

        ' Selects this patient's rows flagged chronique = -1; the patient number is taken from the
        ' recordset, not from num_patient.
        Dim sql_o As String = "chronique = -1 AND num_patient =" & rsPatient.Fields("num").Value
        Dim rsOrdoChronique As Recordset = SQL.SqlSelect(db_docu, "docu_data", sql_o, "", "", "", "", 0, False)

        ' Each chronic prescription yields one treatment built from its first medicament only;
        ' other medicaments in the same prescription are not listed.
        While Not rsOrdoChronique.EOF
            Dim o As TypeOrdonnance = Nothing
            sDateJour = Date.Now.ToShortDateString
            ' The stored text is decompressed and parsed back into an ordonnance, the reverse of
            ' CompOrdo and CompresseChaine in btIntegrer_Click.
            Dim txt As String = DeCompresseChaine(rsOrdoChronique.Fields("texte").Value)
            DecompOrdo(txt, o, patient)
            Dim a As New clTraitementAuLongCours
            a.medicament = rsOrdoChronique.Fields("nom").Value
            a.code = ""
            ' The medicament is updated before its global speciality code is read; the CIS code
            ' stays empty when that code is Nothing.
            interface_vidal.MajUvDansMedicament(o.Medicament(0))
            If o.Medicament(0).CodeSpecialiteGlobal IsNot Nothing Then
                a.code = CStr(interface_vidal.getCodeCIS_CodeSpecialiteGlobale(o.Medicament(0).CodeSpecialiteGlobal))
            End If
            a.posologie = o.Medicament(0).Posologie.LibellePosologie
            a.dateDebut = rsOrdoChronique.Fields("date").Value
            ' Duration comes in days, so the unit is always J here; btIntegrer_Click maps J and M
            ' to frequency units.
            a.period = o.Medicament(0).Posologie.DureeEnJours
            a.periodUnit = "J"
            a.quantite = o.Medicament(0).Posologie.QuantiteTotalPosologie
            a.route = o.Medicament(0).Posologie.LibelleVoie
            oldVSM.traitementAuLongCours.Add(a)

            rsOrdoChronique.MoveNext()
        End While
        rsOrdoChronique.Close()
        rsOrdoChronique = Nothing

        Return oldVSM
    End Function

    ''' <summary>
    ''' Writes the user's selection back and closes the form. The history, post-it and risk factor
    ''' fields of patient_data are replaced outright by the checked rows, so unchecking a row, local
    ''' or CDA, removes it from the record. Checked white treatments become new chronic
    ''' prescriptions, checked pathologies replace patient.ClassePatho, and checked white allergies
    ''' are appended to the medicament allergies.
    ''' </summary>
    Private Sub btIntegrer_Click(sender As Object, e As EventArgs) Handles btIntegrer.Click
        '########################################################################
        Dim s As String
        s = "SELECT * FROM  patient_data WHERE num=" & num_patient
        If table_pat IsNot Nothing Then
            table_pat.Close() : table_pat = Nothing
        End If
        table_pat = base_pat.OpenRecordset(s)
        ' Changes to the row are only saved by table_pat.Update after the treatments loop, so an
        ' error before that point leaves the patient row unsaved.
        table_pat.Edit()
        'Maj des antecedants médicaux
        Dim n_ant_med As String = ""
        For Each it As ListViewItem In Me.lATCDMed.Items
            If it.Checked = True Then
                ' Written in the same label, Chr(1), code, CRLF format that
                ' creerStructureDonneesVSM_Teltarex parses.
                n_ant_med = n_ant_med & it.SubItems(1).Text & Chr(1) & it.SubItems(2).Text & vbCrLf
            End If
        Next
        table_pat.Fields("ant_med").Value = n_ant_med
        '########################################################################
        'Maj des antécedants Chirurgicaux
        Dim n_ant_chir As String = ""
        For Each it As ListViewItem In Me.lATCDChir.Items
            If it.Checked = True Then
                n_ant_chir = n_ant_chir & it.SubItems(1).Text & Chr(1) & it.SubItems(2).Text & vbCrLf
            End If
        Next
        table_pat.Fields("ant_chir").Value = n_ant_chir
        '########################################################################
        'Maj des antécedants familiaux
        Dim n_ant_famil As String = ""
        For Each it As ListViewItem In Me.lATCDFamil.Items
            If it.Checked = True Then
                n_ant_famil = n_ant_famil & it.SubItems(1).Text & Chr(1) & it.SubItems(2).Text & vbCrLf
            End If
        Next
        table_pat.Fields("ant_famil").Value = n_ant_famil
        '########################################################################
        'Maj des postit
        Dim n_postit As String = ""
        ' Post-its and risk factors have no code, so each checked label is written alone on its
        ' line.
        For Each it As ListViewItem In Me.lPtVigilance.Items
            If it.Checked = True Then
                n_postit = n_postit & it.SubItems(1).Text & vbCrLf
            End If
        Next

        table_pat.Fields("post_it").Value = n_postit
        '########################################################################
        'Maj des facteurs risques famil
        Dim n_fact_famil As String = ""
        For Each it As ListViewItem In Me.lFactRisquesFamil.Items
            If it.Checked = True Then
                n_fact_famil = n_fact_famil & it.SubItems(1).Text & vbCrLf
            End If
        Next
        ' The lifestyle list is saved to fact_famil, the field the load reads it from.
        table_pat.Fields("fact_famil").Value = n_fact_famil
        '########################################################################
        'Maj des facteurs risques Pro
        Dim n_fact_pro As String = ""
        For Each it As ListViewItem In Me.lFactRisquesPro.Items
            If it.Checked = True Then
                n_fact_pro = n_fact_pro & it.SubItems(1).Text & vbCrLf
            End If
        Next
        table_pat.Fields("fact_pro").Value = n_fact_pro
        '########################################################################
        f_cache = "fCache" & VB6.Format(Int(num_medecin / 100), "0")
        If db_docu Is Nothing Then
            OuvertureBase(db_docu, chemin_local & "basedocu.mdb")
        End If
        If db_med Is Nothing Then
            OuvertureBase(db_med, chemin_local & "basesemp.mdb")
        End If

        ' New rows continue from the highest num in docu_data: with 57 as the highest, two new
        ' treatments get 58 and 59. An empty table starts at 1.
        Dim rs As Recordset = db_docu.OpenRecordset("select * from docu_data order by num DESC")
        Dim max_docu As Integer = 0
        If rs.EOF = False Then
            max_docu = rs.Fields("num").Value
        End If
        rs.Close()
        Dim rs_1 As Recordset = db_docu.OpenRecordset("docu_data")

        '########################################################################
        'ALD
        ' Each row added for a shared treatment holds that treatment in its Tag. A treatment
        ' dropped as already listed has no row and is skipped.
        For Each t As clTraitementAuLongCours In cda.pathologies.traitementAuLongCours
            Dim it As ListViewItem = Nothing 'using the tag to find the row of the ald
            For Each row As ListViewItem In Me.lALD.Items
                If row.Tag Is t Then it = row
            Next

            ' Only checked white rows, the treatments taken from the CDA, are written; light green
            ' rows already exist as chronic prescriptions.
            If it IsNot Nothing AndAlso it.Checked = True Then
                If it.BackColor = Color.White Then


                    max_docu = max_docu + 1
                    rs_1.AddNew()
                    rs_1.Fields("num").Value = max_docu
                    rs_1.Fields("nom").Value = t.medicament
                    rs_1.Fields("date").Value = t.dateDebut
                    rs_1.Fields("num_medecin").Value = num_medecin
                    rs_1.Fields("num_patient").Value = num_patient
                    rs_1.Fields("num_consult").Value = 0
                    rs_1.Fields("titre").Value = "Ordonnance"
                    rs_1.Fields("num_rubrique").Value = 7
                    ' Stored as chronic so the query in creerStructureDonneesVSM_Teltarex loads it
                    ' again next time.
                    rs_1.Fields("chronique").Value = -1
                    rs_1.Fields("classe").Value = 12


                    '###################################################################
                    'Creation de l'objet ordonnance pour enregistrer la donnee en base
                    Dim o As New TypeOrdonnance
                    o.NumPatient = num_patient
                    o.NumMedecin = num_medecin
                    o.NbMedicament = 1
                    ' ReDim with 1 gives slots 0 and 1, while NbMedicament marks only the first as
                    ' used.
                    ReDim o.Medicament(1)
                    Dim str_pro_num As String = interface_vidal.getNumProduitParCIP(t.code)
                    ' Drops the first character, the 1 that marks a match, before CInt. No match
                    ' (-1) leaves NumMed at 0.
                    If str_pro_num = "-1" Then str_pro_num = "0" Else str_pro_num = Strings.Right(str_pro_num, str_pro_num.Length - 1)
                    ' Initialize runs on the first medicament before any of its fields are set.
                    o.Medicament(0).Initialize()

                    o.Medicament(0).FlgMedEnVersion8 = True
                    o.Medicament(0).NumMed = CInt(str_pro_num)
                    o.Medicament(0).TypeBase = 4
                    o.Medicament(0).LibelleMed = t.medicament
                    o.Medicament(0).LibellePublicMed = t.medicament
                    o.Medicament(0).Posologie.LibellePosologie = t.posologie
                    o.Medicament(0).Posologie.UniteQuantitePrescription = New TypeUnite
                    o.Medicament(0).Posologie.UniteQuantitePrescription.libelle = "unite"
                    o.Medicament(0).Posologie.NbPoso = 1
                    ReDim o.Medicament(0).Posologie.poso(0)
                    o.Medicament(0).Posologie.poso(0).LibellePoso = t.posologie
                    o.Medicament(0).Posologie.poso(0).NbPrise = 1
                    ReDim o.Medicament(0).Posologie.poso(0).Prise(0)
                    ' Quantity, frequency and duration unit come from the CDA treatment; the
                    ' posology label is stored both on the posology and on its single poso entry.
                    o.Medicament(0).Posologie.poso(0).Prise(0).QuantitePrise = t.quantite
                    o.Medicament(0).Posologie.poso(0).Prise(0).LibelleQuantitePriseSaisie = CStr(t.quantite)
                    o.Medicament(0).Posologie.poso(0).Prise(0).FrequencePrise = t.period

                    ' Only J and M are mapped; any other unit leaves NumUniteFrequence at its
                    ' default.
                    Select Case t.periodUnit
                        Case "J"
                            o.Medicament(0).Posologie.poso(0).Prise(0).NumUniteFrequence = 6
                        Case "M"
                            o.Medicament(0).Posologie.poso(0).Prise(0).NumUniteFrequence = 8
                    End Select

                    o.Medicament(0).Posologie.poso(0).Duree.UniteDuree = New TypeUnite
                    o.Medicament(0).Posologie.poso(0).Duree.UniteDuree.libelle = t.periodUnit
                    ' The ordonnance is serialised with Chr(2) and compressed according to
                    ' FlgCompresseTexteDeDocuData, the form the load decodes with
                    ' DeCompresseChaine and DecompOrdo.
                    rs_1.Fields("texte").Value = CompresseChaine(CompOrdo(o, Chr(2)), FlgCompresseTexteDeDocuData)
                    rs_1.Update()

                End If
            End If
        Next
        rs_1.Close()

        ' Commits the patient_data field changes made since Edit.
        table_pat.Update()
        table_pat.Close()
        table_pat = Nothing

        '########################################################################
        'Pathologies
        Dim strPatho As String = ""
        ' The array always ends one slot past the count: ReDim to 0 gives one slot, and each
        ' checked row grows it before filling slot idx_p - 1. Two checked rows fill slots 0 and 1
        ' of a three-slot array and set NbClassePatho to 2. Unchecked pathologies, local ones
        ' included, are left out.
        ReDim patient.ClassePatho(0)
        Dim idx_p As Integer = 0

        For Each it As ListViewItem In Me.lPatho.Items
            If it.Checked = True Then
                idx_p = idx_p + 1
                ReDim Preserve patient.ClassePatho(idx_p)
                ' Codes of two characters or fewer leave NumClasse and DefinitionClasse at their
                ' defaults, so only the label is kept. A code starting with "F-" is kept as text
                ' with NumClasse 0, which the load recognises; any other is converted back to a
                ' Vidal id from its CIM-10 code.
                If it.SubItems(2).Text.Length > 2 Then
                    If Microsoft.VisualBasic.Left(it.SubItems(2).Text, 2) = "F-" Then
                        patient.ClassePatho(idx_p - 1).DefinitionClasse = it.SubItems(2).Text
                        patient.ClassePatho(idx_p - 1).NumClasse = 0
                    Else
                        patient.ClassePatho(idx_p - 1).NumClasse = interface_vidal.getIdParCim10(it.SubItems(2).Text)
                    End If
                End If
                patient.ClassePatho(idx_p - 1).LibelleClasse = it.SubItems(1).Text
            End If
        Next
        patient.NbClassePatho = idx_p
        ' Writes the rebuilt pathology array back to the base.
        TransfertPathoMemoireBase(patient)

        '########################################################################
        'Allergies
        Dim i_allergieCourante As Integer = patient.NbMedicamentAllergieEcran
        For Each it As ListViewItem In Me.lAll.Items
            If it.Checked = True Then
                If it.BackColor = Color.White Then
                    i_allergieCourante = i_allergieCourante + 1
                    ' Same growth pattern as the pathologies: with 2 existing allergies the first
                    ' new one goes to slot 2 of an array resized to slots 0 to 3.
                    ReDim Preserve patient.MedicamentAllergieEcran(i_allergieCourante)
                    If it.SubItems(2).Text.Length > 2 Then
                        ' Codes starting with "F-" get only a label; other codes are looked up as
                        ' CIP and reduced to a product number as for treatments.
                        If Microsoft.VisualBasic.Left(it.SubItems(2).Text, 2) = "F-" Then
                        Else
                            Dim str_pro_num As String = interface_vidal.getNumProduitParCIP(it.SubItems(2).Text)
                            If str_pro_num = "-1" Then str_pro_num = "0" Else str_pro_num = Strings.Right(str_pro_num, str_pro_num.Length - 1)
                            patient.MedicamentAllergieEcran(i_allergieCourante - 1).NumClasse = CInt(str_pro_num)
                        End If
                    End If
                    patient.MedicamentAllergieEcran(i_allergieCourante - 1).LibelleClasse = it.SubItems(1).Text
                    patient.NbMedicamentAllergieEcran = patient.NbMedicamentAllergieEcran + 1
                End If
            End If
        Next
        TransfertAllergieMemoireBase(patient)
        ' The form closes only after all writes above have run.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing; all saving happens in btIntegrer_Click, so the record and docu_data
    ''' keep their prior content.
    ''' </summary>
    Private Sub btAnnuler_Click(sender As Object, e As EventArgs) Handles btAnnuler.Click
        Me.Close()
    End Sub


End Class
