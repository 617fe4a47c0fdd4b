' Loads a batch of received laboratory results into the form's shared message tables and into the
' ListViewResult list, one file at a time. chargeResultats reads each result's extension and
' flags, then sorts the file into one of three cases: an undecryptable file, a header-only folder,
' or an HPRIM text file that may hold several messages. HPRIM messages are matched against the
' non-cancelled doctors in medecin_base and, for the current doctor, against the patient table.
' Every entry raises nbTotalMess, adds one list row and calls creerDonneesMessage, so list row
' nbTotalMess - 1 and res_donnees(nbTotalMess) stay aligned. Option Compare Text makes the plain
' string tests below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices.TablesCommunes
Imports Teleservices.Services.ApiService
Imports Teleservices.SynhtReception
Imports Talmera.nsANA
Imports Teleservices
Partial Friend Class frmHPRIM2
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Appends entries to the form-level counters and arrays and does not reset them first, so
    ''' successive calls accumulate; at the end nbTotFich holds the number of files in this call
    ''' only.
    ''' </summary>
    Public Sub chargeResultats(listeResultats As List(Of hprStr))

        ' Counts the files already handled; it drives the progress bar and is passed to
        ' creerDonneesMessage as the 1-based file index.
        Dim compteur As Integer = 0
        Dim c As Double
        'VARIABLES REMOTE BASE (BACKEND)
        Dim nom_table As DAO.Recordset = Nothing
        ' Set only when an HPRIM message names a doctor found in medecin_base; it is reset for
        ' each message.
        Dim trouve As Boolean
        ' Counts encrypted and header-folder entries, but only within this method.
        Dim nb_fich_crypt As Double = 0

        Dim i As Double
        Dim k As Integer
        Dim mess_crypte As Short

        For Each monResultat As hprStr In listeResultats

            'affectation de struct_mess pour chaque messages récuperées
            nombre_total_de_messages += 1
            ' Grows the per-file array so that the index nombre_total_de_messages, just
            ' incremented, is valid; ReDim Preserve keeps the earlier files' records.
            ReDim Preserve liste_str_mess(nombre_total_de_messages)
            Application.DoEvents()
            ' Progress before this file is read, e.g. 2 files done out of 5 gives 100 * 2 / 5 =
            ' 40.
            SSPb.Value = 100 * compteur / listeResultats.Count
            Application.DoEvents()

            'extension du fichier temporaire
            Dim ExtensionFichiers As String = IO.Path.GetExtension(monResultat.cheminFichier).ToUpper()
            ' Un fichier sans extension (RESUTEXT reçu par modem) n'est pas un dossier : il a le type lu dans son contenu.
            If ExtensionFichiers = "" And IO.File.Exists(monResultat.cheminFichier) Then ExtensionFichiers = "." & UCase(monResultat.nomExtension)
            ' A folder keeps an empty extension because IO.File.Exists is False for a directory,
            ' so its flags are not read here.
            Select Case ExtensionFichiers
                Case "", "."
                    'ce fichier est un répertoire
                Case Else
                    'on conserve les conditions sur les message propositionnels, consultés et patient connu
                    lesMessTraites = monResultat.messTraites
                    ' When a flag field has no value, proposal and consulted default to "N" and
                    ' known patient to "O".
                    lesMessProp = getValeurChampHprim(nomChampProp, monResultat.prop, "N")
                    lesMessConsult = getValeurChampHprim(nomChampConsulte, monResultat.consulte, "N")
                    lesMessPatConnu = getValeurChampHprim(nomChampPatConnu, monResultat.patConnu, "O")
            End Select

            'quand type d'HPRIM = "HPRIM" et "signature" on va/vient pour prise d'information
            'Calcul du nombre de message contemus dans le fichier *** Attention, sans enveloppe
            If (ExtensionFichiers <> ".TXT") And (ExtensionFichiers <> ".HPM") And (ExtensionFichiers <> ".HPB") And (ExtensionFichiers <> ".HPR") Then
                ' Any extension other than the four HPRIM ones is handled as a single message.
                leNbMessDansEnvoi = 1  ' cas où fichier issue de Doctissimo, Cerise ou Weborga
            Else
                'on copie le fichier en dur dans 'mon_fichier'
                champDansFichierTemp(monResultat.numMess, monResultat.contenu, monResultat.nomExtension)
            End If
            ' Kept in shared fields so that the helpers called below can work on the current file.
            cheminFichierTemporaire = monResultat.cheminFichier
            contenuFichierTemporaire = monResultat.contenu

            ' Incremented before any entry is built, so the first file is passed to
            ' creerDonneesMessage as 1.
            compteur = compteur + 1

            ' impossDecrypt is read after champDansFichierTemp has run; an undecryptable file
            ' gives exactly one entry and skips the message loop.
            If impossDecrypt Then
                nb_fich_crypt = nb_fich_crypt + 1
                nbTotalMess += 1
                resulSelect = resulSelect + 1
                ReDim Preserve liste_nb_mess(nbTotalMess)
                ' One message per entry, unlike HPRIM entries, which store the file's message
                ' count.
                liste_nb_mess(nbTotalMess) = 1

                ' The per-file position arrays are cut back to index 0 and the counts zeroed,
                ' since no message boundaries are known for this file.
                ReDim Preserve liste_str_mess(nombre_total_de_messages).finResult(0)
                ReDim Preserve liste_str_mess(nombre_total_de_messages).debutCodage(0)
                liste_str_mess(nombre_total_de_messages).valable = True
                liste_str_mess(nombre_total_de_messages).nb_fr = 0
                liste_str_mess(nombre_total_de_messages).nb_dc = 0


                'on remplit les données du fichier vers le programme pour affichage
                Call creerDonneesMessage(monResultat, compteur, True, True)
                res_donnees(nbTotalMess).place_dans_fich = 1


                'affichage du messages crypté dans SSListView2
                ListViewResult.Items.Add("mess" & CStr(nbTotalMess), "Résultat crypté", 7)
                ' Adds one empty subitem per column so that the column-indexed lookups below stay
                ' in range; Items(nbTotalMess - 1) assumes every earlier increment added exactly
                ' one row.
                For k = 1 To ListViewResult.Columns.Count
                    ListViewResult.Items(CInt(nbTotalMess) - 1).SubItems.Add("")
                Next

                'ajout du nom du laboratoire
                If ListViewResult.Items(nbTotalMess - 1).SubItems.Count > ListViewResult.Columns.Item("nom_labo").Index Then
                    ListViewResult.Items(nbTotalMess - 1).SubItems.Item(ListViewResult.Columns.Item("nom_labo").Index).Text = laboHPRIM
                Else
                    ListViewResult.Items(nbTotalMess - 1).SubItems.Insert(ListViewResult.Columns.Item("nom_labo").Index, New ListViewItem.ListViewSubItem(Nothing, laboHPRIM))
                End If

                ' For an encrypted file the type column shows the raw extension, such as ".HPR".
                ListViewResult.Items(CInt(nbTotalMess) - 1).SubItems.Item(ListViewResult.Columns.Item("type_document").Index).Text = ExtensionFichiers

                ' Jumps past the message loop to the reset of impossDecrypt.
                GoTo Suivant
            End If

            If (ExtensionFichiers <> ".TXT") And (ExtensionFichiers <> ".HPM") And (ExtensionFichiers <> ".HPB") And (ExtensionFichiers <> ".HPR") Then
                ' Only files with an HPRIM extension are checked for HPRIM1 content.
                hprim1 = False
            Else
                'cas d'une entrée en base
                hprim1 = isHPRIM1(monResultat.contenu)

                Application.DoEvents()
                ' Replaces the value 1 set earlier with the real count of messages found in the
                ' content.
                leNbMessDansEnvoi = NbMessDansEnvoi(monResultat.contenu)
                Application.DoEvents()
            End If

            tousMessTraites = ""
            tousMessProp = ""
            tousMessConsult = ""
            tousMessPatConnu = ""
            ' Builds one "O" per message, e.g. 3 messages give "OOO".
            For c = 1 To leNbMessDansEnvoi
                ' concatènation de conditions sur les message propositionnels, consultés et patient connu
                tousMessProp = tousMessProp & "O"
                tousMessTraites = tousMessTraites & "O"
                tousMessConsult = tousMessConsult & "O"
                tousMessPatConnu = tousMessPatConnu & "O"
            Next
            Application.DoEvents()

            ' Makes the per-file array one slot longer than the message count; slot 0 is left
            ' unused because the copies start at 1.
            ReDim Preserve liste_str_mess(nombre_total_de_messages).finResult(leNbMessDansEnvoi)
            ' cmptDC only grows, so it keeps the largest message count seen in any file so far.
            If cmptDC < leNbMessDansEnvoi Then
                cmptDC = leNbMessDansEnvoi
            End If
            ReDim Preserve liste_str_mess(nombre_total_de_messages).debutCodage(cmptDC)

            ' The shared arrays are created only on first use and are then reused for later files.
            If debutCodage Is Nothing Then
                ReDim debutCodage(cmptDC)
                For i = 1 To cmptDC
                    debutCodage(cmptDC) = 0
                Next i
            End If

            If finResult Is Nothing Then
                'on associe les tableaux du message à un tableau général avant cryptage 
                ReDim finResult(leNbMessDansEnvoi + 1)
                For i = 1 To leNbMessDansEnvoi
                    finResult(leNbMessDansEnvoi) = debutCodage(leNbMessDansEnvoi)
                Next i
            Else
                ' Preserve keeps the existing values while fitting the array to this file's count
                ' plus one.
                ReDim Preserve finResult(leNbMessDansEnvoi + 1)
            End If

            ' Copies the shared values into this file's record from index 1 up to the message
            ' count.
            For i = 1 To leNbMessDansEnvoi
                liste_str_mess(nombre_total_de_messages).finResult(CInt(i)) = finResult(i)
            Next

            Application.DoEvents() : For i = 1 To cmptDC
                liste_str_mess(nombre_total_de_messages).debutCodage(CInt(i)) = debutCodage(i)
            Next i
            Application.DoEvents()

            ' The record keeps both counts so that readers know how many slots in each array are
            ' filled.
            liste_str_mess(nombre_total_de_messages).nb_fr = leNbMessDansEnvoi
            liste_str_mess(nombre_total_de_messages).nb_dc = cmptDC

            ' From here resulSelect counts only within the current file.
            resulSelect = 0
            mess_crypte = 0

            'boucle principale
            For compteurGlobal = 1 To leNbMessDansEnvoi
                'VERIF ENTETE ET FRISE

                If (ExtensionFichiers = "") Or (ExtensionFichiers = ".") Then
                    'On test s'il s'agit de l'entete
                    If Not IO.File.Exists(monResultat.cheminFichier & "/entete.txt") Then
                        ' A folder without entete.txt produces no entry now and is only listed
                        ' once that header file exists.
                        Continue For 'Continue for on passe à la suite, On doit donc attendre que le fichier entete.txt soit ajouté pour avancer.
                    End If

                    ' The folder's header is read whole and closed at once, before it is parsed.
                    Dim fluxEntete As New IO.FileStream(monResultat.cheminFichier & "/entete.txt", IO.FileMode.Open)
                    Dim contenuEntete As String = Teleservices.StreamUtil.getStandardStringFromStream(fluxEntete)

                    fluxEntete.Close()

                    Dim isCDA As Boolean = False
                    Dim typeEntete As String = "XDM/1.0/DDM"
                    ' The type comes from markers in the header text; a header may hold both
                    ' markers.
                    If contenuEntete.Contains(typeEntete) Then
                        isCDA = True
                    End If

                    Dim isBIO As Boolean = False
                    Dim typeEnteteBio As String = "HNET.1/MSG"
                    If contenuEntete.Contains(typeEnteteBio) Then
                        isBIO = True
                    End If

                    Dim NomLabo As String = contenuEntete
                    ' Lines are split on CR, and the third line with its LF removed becomes the
                    ' lab name; with fewer than three lines the whole header is kept.
                    Dim words As String() = contenuEntete.Split(ControlChars.Cr)
                    If words.Length > 2 Then
                        Dim LabCharReturn As String = words(2)
                        LabCharReturn = LabCharReturn.Replace(ControlChars.Lf, "") ' remove linefeed
                        NomLabo = LabCharReturn
                    End If
                    ' The patient identity is read from the same header lines.
                    Dim patientInfos As Teleservices.Structures_publiques_services.INDIVIDU_INS = CommunicationLibrary.OutilsCDA.getInformationsPatient(words)

                    nb_fich_crypt = nb_fich_crypt + 1
                    nbTotalMess += 1
                    resulSelect = resulSelect + 1
                    ReDim Preserve liste_nb_mess(nbTotalMess)
                    liste_nb_mess(nbTotalMess) = 1

                    ReDim Preserve liste_str_mess(nombre_total_de_messages).finResult(0)
                    ReDim Preserve liste_str_mess(nombre_total_de_messages).debutCodage(0)
                    liste_str_mess(nombre_total_de_messages).valable = True
                    liste_str_mess(nombre_total_de_messages).nb_fr = 0
                    liste_str_mess(nombre_total_de_messages).nb_dc = 0


                    'on remplit les données du fichier vers le programme pour affichage
                    Call creerDonneesMessage(monResultat, compteur, True, True)
                    ' The folder is entered as a single message at position 1, as for an encrypted
                    ' file.
                    res_donnees(nbTotalMess).place_dans_fich = 1

                    ' Uses the same icon index 7 as an encrypted file, with the label "Composite".
                    ListViewResult.Items.Add("mess" & CStr(nbTotalMess), "Composite", 7)
                    For k = 1 To ListViewResult.Columns.Count
                        ListViewResult.Items(CInt(nbTotalMess) - 1).SubItems.Add("")
                    Next

                    'ajout du nom du laboratoire
                    If ListViewResult.Items(nbTotalMess - 1).SubItems.Count > ListViewResult.Columns.Item("nom_labo").Index Then
                        ListViewResult.Items(nbTotalMess - 1).SubItems.Item(ListViewResult.Columns.Item("nom_labo").Index).Text = NomLabo
                    Else
                        ListViewResult.Items(nbTotalMess - 1).SubItems.Insert(ListViewResult.Columns.Item("nom_labo").Index, New ListViewItem.ListViewSubItem(Nothing, laboHPRIM))
                    End If

                    ' The patient column shows the birth name in upper case, then the first name
                    ' in lower case.
                    ListViewResult.Items(CInt(nbTotalMess) - 1).SubItems.Item(ListViewResult.Columns.Item("nom_patient").Index).Text = patientInfos.nom_naissance.ToUpper & " " & patientInfos.prenom.ToLower
                    ListViewResult.Items(CInt(nbTotalMess) - 1).SubItems.Item(ListViewResult.Columns.Item("date_naiss_patient").Index).Text = patientInfos.DateNaissance

                    Dim texteTypeTrame As String = "Inconnu"
                    ' Both markers give "CDA + BIO"; with neither, the type stays "Inconnu".
                    If isCDA And isBIO Then
                        texteTypeTrame = "CDA + BIO"
                    ElseIf isCDA Then
                        texteTypeTrame = "CDA"
                    ElseIf isBIO Then
                        texteTypeTrame = "BIO"
                    End If

                    ListViewResult.Items(CInt(nbTotalMess) - 1).SubItems.Item(ListViewResult.Columns.Item("type_document").Index).Text = texteTypeTrame
                Else

                    'affichage pour déceler où en est l'utilisateur
                    Application.DoEvents()
                    ' Adds this file's share in proportion to the messages done, e.g. file 2 of 4
                    ' at message 3 of 4 gives 25 + 25 * 3 / 4 = 43.75.
                    SSPb.Value = 100 * (compteur - 1) / listeResultats.Count + 100 / listeResultats.Count * compteurGlobal / leNbMessDansEnvoi
                    Application.DoEvents()


                    'recherche du médecin destinataire
                    trouve = False

                    If (ExtensionFichiers <> ".TXT") And (ExtensionFichiers <> ".HPM") And (ExtensionFichiers <> ".HPB") And (ExtensionFichiers <> ".HPR") Then
                        ' Files without an HPRIM extension carry no patient identity, and trouve
                        ' stays False, so they go to the unknown-doctor branch.
                        nomPatient = ""
                        prenomPatient = ""
                        dateNaissPatient = ""
                    Else
                        'on réinitialise les variables d'identification
                        Call infosPatient(monResultat.contenu, compteurGlobal)

                        'on compare les infos avec la base DAO de personnel médical
                        RequeteSQL = "SELECT num, nom, prenom FROM medecin_base where annule = false;"
                        ' The recordset is reopened for each message, so the previous one is
                        ' closed first.
                        If Not nom_table Is Nothing Then
                            nom_table.Close()
                            nom_table = Nothing
                        End If
                        ' Only doctors whose annule field is false are compared.
                        nom_table = base_com.OpenRecordset(RequeteSQL)

                        If nom_table.RecordCount = 0 Then
                            ' With no doctor rows, the remaining messages of this file are skipped
                            ' and add no entries.
                            Exit For

                        Else
                            nom_table.MoveFirst()

                            ' The scan stops on the first match, so the cursor stays on that row,
                            ' whose "num" is read below.
                            While nom_table.EOF = False And trouve = False
                                'on confronte les informations avec la table

                                If UCase(medecinHPRIM) = UCase(nom_table.Fields("nom").Value) Or UCase(medecinHPRIM) = UCase(nom_table.Fields("nom").Value & " " & nom_table.Fields("prenom").Value) Or UCase(medecinHPRIM) = UCase(nom_table.Fields("prenom").Value & " " & nom_table.Fields("nom").Value) Then
                                    ' A match may be the last name alone, "last first" or "first
                                    ' last", ignoring case.
                                    trouve = True
                                Else
                                    nom_table.MoveNext()
                                End If
                            End While
                        End If

                        Application.DoEvents()
                    End If 'quand formulaire =TXT et HPM

                    'comparaison des des infos sur le patient avec la base

                    If trouve = False Then
                        'medecin non trouve
                        'pleine écoute
                        If Mid(lesMessTraites, CInt(compteurGlobal), 1) = "N" Or lesMessTraites = "" Then
                            'il faut eclater les messages car un ou plusieurs on déjà
                            'été traités par d'autres medecin!!
                            nbTotalMess += 1
                            ' Each entry from a split file records how many messages the file
                            ' held.
                            ReDim Preserve liste_nb_mess(nbTotalMess)
                            liste_nb_mess(nbTotalMess) = leNbMessDansEnvoi

                            Call creerDonneesMessage(monResultat, compteur, True, False)

                            'esthétique de la vue
                            ListViewResult.Items.Add("mess" & CStr(nbTotalMess), "Médecin inconnu", 6)
                            ' The new row receives its subitems for this file type.
                            creerViewItem(ExtensionFichiers)
                        End If
                        Application.DoEvents()
                    Else
                        ' médecin trouvé
                        If (Mid(lesMessTraites, CInt(compteurGlobal), 1) = "N") Or (Mid(lesMessTraites, compteurGlobal, 1) = "O" And Mid(lesMessProp, compteurGlobal, 1) = "N" And Mid(lesMessConsult, compteurGlobal, 1) = "N" And nom_table.Fields("num").Value = num_medecin) Then
                            Application.DoEvents()
                            nbTotalMess += 1
                            ReDim Preserve liste_nb_mess(nbTotalMess)
                            liste_nb_mess(nbTotalMess) = leNbMessDansEnvoi
                            'il faut eclater les messages car un ou plusieurs on déjà
                            'été traités par d'autres medecin!!
                            Application.DoEvents()


                            ' A not-yet-treated message is shown with icon 3, labelled "HPRIM1"
                            ' for HPRIM1 content and "Non traité" otherwise.
                            If Mid(lesMessTraites, CInt(compteurGlobal), 1) = "N" Then
                                'traitement des messages propositionnels (N)

                                Call creerDonneesMessage(monResultat, compteur, False, False)

                                'esthétique de la vue
                                If hprim1 Then
                                    ListViewResult.Items.Add("mess" & CStr(nbTotalMess), "HPRIM1", 3)
                                Else
                                    ListViewResult.Items.Add("mess" & CStr(nbTotalMess), "Non traité", 3)
                                End If
                                creerViewItem(ExtensionFichiers)

                            Else
                                ' Reaching this test means the second part of the outer condition
                                ' held, so the found doctor is already num_medecin.
                                If trouve And nom_table.Fields("num").Value = num_medecin Then
                                    'traitement classique

                                    Call creerDonneesMessage(monResultat, compteur, False, False)

                                    'mise à jour de vb6 traité (O/N)
                                    res_donnees(nbTotalMess).messTraites = True

                                    'boucle de recherche sur le nom de naissance dans la table patient de la base de données
                                    nomNaissancePatient = nomPatient
                                    ' recherchePatient searches by nomNaissancePatient, which is
                                    ' set just above from the parsed patient name.
                                    Call recherchePatient()
                                    ' Both cases read "Traité"; icon 4 marks a known patient and
                                    ' icon 5 an unknown one.
                                    If table_pat.RecordCount > 0 Then
                                        'patient trouvé
                                        'esthétique de la vue
                                        ListViewResult.Items.Add("mess" & CStr(nbTotalMess), "Traité", 4)
                                        creerViewItem(ExtensionFichiers)
                                    Else
                                        ListViewResult.Items.Add("mess" & CStr(nbTotalMess), "Traité", 5)
                                        'patient non trouvé
                                        'esthétique de la vue
                                        creerViewItem(ExtensionFichiers)
                                    End If

                                End If

                                Application.DoEvents()
                            End If
                        End If
                    End If
                End If
                Application.DoEvents()
            Next
' Both the encrypted path and the end of the message loop arrive here.
Suivant:

            ' Clears the flag so that the next file does not inherit it.
            impossDecrypt = False

        Next monResultat

        ' Closes the last doctor recordset left open by the message loop.
        If Not nom_table Is Nothing Then
            nom_table.Close()
            nom_table = Nothing
        End If

        ' Stores the number of files processed in this call.
        nbTotFich = compteur


    End Sub



End Class
