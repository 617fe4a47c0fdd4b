Option Compare Text
Imports Microsoft.VisualBasic.Compatibility

Module kermit_R
    Public paquet_recu_R, mark_paquet_recu_R, type_paquet_recu_R, data_paquet_recu_R As String
    Public check_paquet_recu_R, padc_paquet_recu_R, eol_paquet_recu_R As String
    Public qctl_paquet_recu_R, qbin_paquet_recu_R, chkt_paquet_recu_R, rept_paquet_recu_R As String
    Public paquet_envoye_R, mark_paquet_envoye_R, type_paquet_envoye_R, data_paquet_envoye_R As String
    Public check_paquet_envoye_R, padc_paquet_envoye_R, eol_paquet_envoye_R As String
    Public qctl_paquet_envoye_R, qbin_paquet_envoye_R, chkt_paquet_envoye_R, rept_paquet_envoye_R As String
    Public lg_paquet_recu_R, noSeq_recu_R, maxl_paquet_recu_R, time_paquet_recu_R, npad_paquet_recu_R As Short
    Public lg_paquet_envoye_R, noSeq_envoye_R, maxl_paquet_envoye_R, time_paquet_envoye_R, npad_paquet_envoye_R As Short
    Public paquet_init_R As Boolean
    Public nom_fichier_R, nom_rep_R As String

    Public pointeur_paquet_R As Integer ' position de la chaine dans envoi_fragmente_R
    Public premier_tour As Boolean
    ''' <summary>
    ''' True once the checksum length used by the sender has been found from a received packet.
    ''' </summary>
    Public csCalc As Boolean
    Public vasCS As String
    ''' <summary>
    ''' Holds the D packet data of the current file until the Z packet writes it out.
    ''' </summary>
    Public chaine_recue_R As String
    Public entete_recue_R As Boolean
    Public Sub decomposition_paquet_recu_R(ByRef com As AxMSCommLib.AxMSComm)

        'S/programme décomposant une chaine Kermit en ces sous-parties.

        'déclaration des variables locales
        Dim chaine As String
        Dim compt, i As Short

        If paquet_recu_R = "" Then
            envoi_nak(com)
            Exit Sub
        End If

        'analyse par champ d'un paquet Kermit déclaration

        'mark_paquet_recu = Mid ( paquet_recu, 1,1 ) : inutile car 1 seul caractère
        chaine = Mid(paquet_recu_R, 2, 1)
        lg_paquet_recu_R = Asc(UnChar(chaine))
        If Len(paquet_recu_R) <> (lg_paquet_recu_R + 2) Then 'y-a-til un problème avec la chaine reçue ?
            'en mode fil CS, les 3 derniers caractères d'un paquet Kermit sont : chaine de contr ôle +chr(13)
            envoi_nak(com)
            Exit Sub
        Else
            If csCalc Then
                'pour le contrôle CS, seuls les deux derniers caractères sont réservés à la chaine de contr ôle
                If Right(paquet_recu_R, chkt_paquet) <> calculCheckSum(chkt_paquet, Mid(paquet_recu_R, 2, lg_paquet_recu_R - chkt_paquet + 1)) Then 'non-concordance de la chaine de contrôle
                    envoi_nak(com)
                    Exit Sub
                End If
            Else
                'recherche du type de CS.car 1 à 3 ?
                'ici seulement en A, les vérifications seront plus strictes.
                If Right(paquet_recu_R, 1) = calculCheckSum(1, Mid(paquet_recu_R, 2, lg_paquet_recu_R - 1 + 1)) Then
                    chkt_paquet = 1
                    csCalc = True
                Else
                    If Right(paquet_recu_R, 2) = calculCheckSum(2, Mid(paquet_recu_R, 2, lg_paquet_recu_R - 2 + 1)) Then
                        chkt_paquet = 2
                        csCalc = True
                    Else
                        If Right(paquet_recu_R, 3) = calculCheckSum(3, Mid(paquet_recu_R, 2, lg_paquet_recu_R - 3 + 1)) Then
                            chkt_paquet = 3
                            csCalc = True
                        Else
                            envoi_nak(com)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        chaine = Mid(paquet_recu_R, 3, 1)
        noSeq_recu_R = Asc(UnChar(chaine))

        ' Only the first packet of a session can be an init packet. premier_tour is cleared by
        ' every ACK or NAK sent, and csCalc must already be set.
        If noSeq_recu_R = 0 And csCalc And premier_tour Then
            paquet_init_R = True
        Else
            paquet_init_R = False
        End If

        'le type peut-prendre plusieurs lettres (Y,N,D,F,Z...)
        If paquet_init_R Then
            ' init
            type_paquet_recu_R = Mid(paquet_recu_R, 4, 1)
            frmKermit_R2.LabelType.Text = type_paquet_recu_R
            If type_paquet_recu_R <> "S" Then
                envoi_nak(com)
                Exit Sub
            Else
                envoi_ack(com)
                paquet_init_R = False
            End If

        Else
            ' gestion des numéros de séquence pour les paquets envoyés classiques
            If type_paquet_envoye_R = "N" Then
                If noSeq_recu_R = noSeq_envoye_R Then
                Else
                    ' Ici pour dire que l'autre n'avait peut-être pas reçu le paquet
                    ' Reste en Nak donc car si l'on le laissait ça voudrait dire apres le traitement, passer à l'émetteur suivant.
                    Call envoi_nak(com)
                    Exit Sub
                End If
            Else
                'ON AVAIT DU ENVOYER UN ACK
                'ON AVAIT recu un seq 30
                'ON ENVOI UN ACK AVEC SEQ 30 POUR DIRE ok PRIS EN COMPTE
                'on renvoie un ack à la sequence recue mais pas forcément la bonne
                If noSeq_recu_R = noSeq_envoye_R Then
                    Call envoi_ack(com)
                    Exit Sub
                Else
                    ' Sequence numbers wrap modulo 64, so after an ACK for 63 the next accepted
                    ' number is 0.
                    If noSeq_recu_R = (noSeq_envoye_R + 1) Mod 64 Then
                    Else
                        Call envoi_nak(com)
                        Exit Sub
                    End If
                End If
            End If

            type_paquet_recu_R = Mid(paquet_recu_R, 4, 1)
            If InStr("DYNSBFZETIARCKG", type_paquet_recu_R) = 0 Then
                envoi_nak(com)
                Exit Sub
            End If
            ' The data starts at position 5 and is lg minus SEQ, TYPE and the checksum. For
            ' example, lg = 5 and chkt = 1 give 2 characters.
            data_paquet_recu_R = Mid(paquet_recu_R, 5, lg_paquet_recu_R - chkt_paquet - 1 - 1)
            ' Control prefixes are removed before processing, so D data is stored already decoded.
            data_paquet_recu_R = enleve_qctl_paquet(data_paquet_recu_R)

            traitement_donnees_recues(com)
        End If

    End Sub

    Public Sub decomposition_paquet_recu_R2(ByRef com As AxMSCommLib.AxMSComm)

        'S/programme décomposant une chaine Kermit en ces sous-parties.

        'déclaration des variables locales
        Dim chaine As String
        Dim compt, i As Short
        frmKermit_R2.LabelInfo.Text = paquet_recu_R
        If paquet_recu_R = "" Then
            envoi_nak(com)
            Exit Sub
        End If

        'analyse par champ d'un paquet Kermit déclaration

        'mark_paquet_recu = Mid ( paquet_recu, 1,1 ) : inutile car 1 seul caractère
        If paquet_init_R Then
            chaine = Mid(paquet_recu_R, 2, 1)
            lg_paquet_recu_R = Asc(UnChar(chaine))
            If Len(paquet_recu_R) <> (lg_paquet_recu_R + 2) Then 'y-a-til un problème avec la chaine reçue ?
                envoi_nak(com)
                Exit Sub
            Else
                'recherche du type de CS.quel ? 1 à 3 ?
                If Right(paquet_recu_R, 1) = calculCheckSum(1, Mid(paquet_recu_R, 2, lg_paquet_recu_R - 1 + 1)) Then
                    chkt_paquet = 1
                Else
                    If Right(paquet_recu_R, 2) = calculCheckSum(2, Mid(paquet_recu_R, 2, lg_paquet_recu_R - 2 + 1)) Then
                        chkt_paquet = 2
                    Else
                        If Right(paquet_recu_R, 3) = calculCheckSum(3, Mid(paquet_recu_R, 2, lg_paquet_recu_R - 3 + 1)) Then
                            chkt_paquet = 3
                        Else
                            envoi_nak(com)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            'le type peut-prendre plusieurs lettres (Y,N,D,F,Z...)

            type_paquet_recu_R = Mid(paquet_recu_R, 4, 1)
            If type_paquet_recu_R <> "S" Then
                envoi_nak(com)
                Exit Sub
            Else
                chaine = Mid(paquet_recu_R, 3, 1)
                noSeq_recu_R = Asc(UnChar(chaine))
                If noSeq_recu_R <> 0 Then
                    envoi_nak(com)
                    Exit Sub
                Else
                    envoi_ack(com)
                    paquet_init_R = False
                End If
            End If
        Else
            chaine = Mid(paquet_recu_R, 2, 1)
            lg_paquet_recu_R = Asc(UnChar(chaine))

            If Len(paquet_recu_R) <> (lg_paquet_recu_R + 2) Then
                envoi_nak(com)
                Exit Sub
            End If

            ' Here the checksum span starts at LEN (position 2) and is lg - chkt + 1 characters long.
            If Right(paquet_recu_R, chkt_paquet) <> calculCheckSum(chkt_paquet, Mid(paquet_recu_R, 2, lg_paquet_recu_R - chkt_paquet + 1)) Then
                envoi_nak(com)
                Exit Sub
            End If

            chaine = Mid(paquet_recu_R, 3, 1)
            noSeq_recu_R = Asc(UnChar(chaine))

            If type_paquet_envoye_R = "N" Then
                If noSeq_recu_R <> noSeq_envoye_R Then
                    Call envoi_nak(com)
                    Exit Sub
                End If
            Else
                If noSeq_recu_R = noSeq_envoye_R Then
                    Call envoi_ack(com)
                    Exit Sub
                Else
                    If noSeq_recu_R <> (noSeq_envoye_R + 1) Mod 64 Then
                        Call envoi_nak(com)
                        Exit Sub
                    End If
                End If
            End If
            chaine = Mid(paquet_recu_R, 4, 1)
            type_paquet_recu_R = chaine
            If InStr("DYNSBFZETIARCKG", type_paquet_recu_R) = 0 Then
                envoi_nak(com)
                Exit Sub
            End If
            data_paquet_recu_R = Mid(paquet_recu_R, 5, lg_paquet_recu_R - chkt_paquet - 1 - 1)
            traitement_donnees_recues(com)
        End If

    End Sub
    Public Sub traitement_donnees_recues(ByRef com As AxMSCommLib.AxMSComm)

        'déclaration des variables locales
        Dim [date], heure As String
        Dim numero_fichier, code_erreur As Integer

        ' Any runtime error, such as a file write failure, jumps to Traite_Erreur without sending
        ' an ACK.
        On Error GoTo err_traitement_donnees_recues

        ' SELON LA VALEUR DE TYPE_PAQUET
        ' _ INITIALISER LES VARIABLES DE CONTR ÔLE
        ' _ ET DE TRAITEMENT
        Select Case type_paquet_recu_R

            ' CAS
            ' PAQUET INITIALISATION _POUR V 1.0_
            ' type = "I"
            ' interprétation des caractéristiques de la
            ' communication
            ' à voir ~1 Dev pour enrichir le protocole


            Case "F"
                inc_trace("Type Paquet F : " & data_paquet_recu_R)
                'si c'est reçu RESUTEXT alors je continue sino je quitte
                If data_paquet_recu_R <> "RESUTEXT" Then
                    envoi_erreur_fatale_R(com, CShort(1)) 'sInput := "Le nom de fichier transmis n'est pas connu, n'est pas RESUTEXT";
                    frmKermit_R2.LabelInfo.Text = "Erreur fatale : " & data_paquet_envoye_R & vbCrLf & "Le laboratoire veut envoyer un fichier de nom " & data_paquet_recu_R & "."
                    frmKermit_R2.voyant_connect.BackColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                    frmKermit_R2.TimerConnect.Enabled = False
                    frmKermit_R2.ImageConnect.Image = frmKermit_R2.PictureRouge.Image
                    com.Output = "ATH"
                    com.PortOpen = False
                    Exit Sub
                Else
                    ' VB6.Format "yy/mm/dd" gives 8 characters. Taking them by position removes
                    ' the separators for any one-character separator and gives yymmdd. The time is
                    ' handled the same way, so 14:30:05 becomes 143005.
                    [date] = VB6.Format(Now, "yy/mm/dd")
                    [date] = Left([date], 2) & Mid([date], 4, 2) & Right([date], 2)
                    heure = VB6.Format(Now, "hh:mm:ss")
                    heure = Left(heure, 2) & Mid(heure, 4, 2) & Right(heure, 2)
                    ' The saved name is RESUTEXT followed by 12 digits, yymmdd then hhmmss.
                    nom_fichier_R = data_paquet_recu_R & [date] & heure
                    inc_trace("Envoi ACK 1")
                    Call envoi_ack(com)
                End If

                ' CAS
                ' PAQUET DATA TRANSFERT
                ' type = "D"


            Case "D"
                inc_trace("Type Paquet D : " & chaine_recue_R & data_paquet_recu_R)
                fichier_ouvert = True
                ' D data is only kept in memory. Nothing is written to disk until the Z packet
                ' arrives.
                chaine_recue_R = chaine_recue_R & data_paquet_recu_R
                inc_trace("Envoi ACK 2")
                Call envoi_ack(com)


                ' CAS
                ' PAQUET EOF
                ' type = "Z"


            Case "Z"
                inc_trace("Type Paquet Z : " & data_paquet_recu_R)
                ' A Z packet whose data is "D" tells the receiver to discard the file. The
                ' accumulated data is then not written, but it is still acknowledged and cleared.
                If data_paquet_recu_R <> "D" Then
                    numero_fichier = FreeFile()
                    FileOpen(numero_fichier, nom_rep_R & "\" & nom_fichier_R, OpenMode.Binary, OpenAccess.Write)
                    fichier_ouvert = True
                    ' In test mode, content without the marker string ends the whole program at
                    ' once with End. No ACK is sent in that case.
                    If b_mode_test Then
                        If InStr(1, chaine_recue_R, "0199000000") = 0 Then
                            MsgBox("Vous êtes en mode test. Le fichier que vous venez de recevoir ne provient pas d'Exemplia. Transaction terminée !", MsgBoxStyle.Critical, "Emetteur inconnu")
                            End
                        End If
                    End If
                    'Ecriture de chaine_recue_R dans le fichier
                    FilePut(numero_fichier, chaine_recue_R)
                    FileClose(numero_fichier)
                    ' With insert_base_hprim, the file also goes into the hprim table, unread.
                    If insert_base_hprim Then
                        Dim rs As DAO.Recordset = baseHPRIM.OpenRecordset(nomTableHPRIM, DAO.RecordsetTypeEnum.dbOpenTable)
                        rs.AddNew()
                        rs.Fields(nomContenu).Value = chaine_recue_R
                        rs.Fields(nomDate).Value = Now
                        rs.Fields(nomExtension).Value = "hpm"
                        rs.Fields(nomChampMessTraites).Value = StrDup(Math.Max(NbMessDansEnvoi(chaine_recue_R), 1), "N")
                        rs.Fields(nomChampProp).Value = ""
                        rs.Fields(nomChampConsulte).Value = ""
                        rs.Fields(nomChampPatConnu).Value = ""
                        rs.Update()
                        rs.Close()
                        ' Listed from the table alone: the file is kept as .old.
                        IO.File.Move(nom_rep_R & "\" & nom_fichier_R, nom_rep_R & "\" & nom_fichier_R & ".old")
                    End If
                End If

                fichier_ouvert = False
                inc_trace("Envoi ACK 3")
                Call envoi_ack(com)

                'RE-Initialisation de chaine_recue_R
                chaine_recue_R = ""

                'Maj écran
                frmKermit_R2.TimerConnect.Enabled = False
                System.Windows.Forms.Application.DoEvents()
                frmKermit_R2.LabelInfo.Text = "Fichier reçu avec succès."
                frmKermit_R2.LabelInfo.Refresh()
                frmKermit_R2.ImageConnect.Image = frmKermit_R2.PictureRouge.Image
                frmKermit_R2.ImageConnect.Refresh()
                frmKermit_R2.voyant_connect.BackColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                frmKermit_R2.voyant_connect.Refresh()
                System.Windows.Forms.Application.DoEvents()

                ' With auto-connect on, the port is closed and then reopened through the
                ' open-connection button handler, so the receiver waits for the next call.
                If bAutoConnect Then
                    wait(5)
                    frmKermit_R2.LabelInfo.Text = "Fermeture de la connexion"
                    frmKermit_R2.LabelInfo.Refresh()
                    frmKermit_R2.com_R.PortOpen = False
                    wait(5)
                    Application.DoEvents()
                    frmKermit_R2.boutonOpenCon_Click(Nothing, New System.EventArgs())
                End If


                ' CAS
                ' PAQUET EOT fin transmiss
                ' type = "B"


            Case "B"
                inc_trace("Type Paquet B")
                inc_trace("Envoi ACK 4")
                Call envoi_ack(com)

                'Maj écran

                frmKermit_R2.voyant_connect.BackColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                frmKermit_R2.TimerConnect.Enabled = False
                frmKermit_R2.ImageConnect.Image = frmKermit_R2.PictureRouge.Image
                frmKermit_R2.LabelInfo.Text = "Fin de transmission"
                frmKermit_R2.LabelInfo.Refresh()
                com.Output = "ATH"
                com.PortOpen = False
                frmKermit_R2.boutonRecherche.Enabled = False
                frmKermit_R2.boutonOpenCon.Enabled = False
                frmKermit_R2.boutonOptions.Enabled = False

                ' The reopen happens here only when auto-connect is off. With it on, the Z branch
                ' has already reopened the port.
                If Not bAutoConnect Then
                    wait(5)
                    Application.DoEvents()
                    frmKermit_R2.boutonOpenCon_Click(Nothing, New System.EventArgs())
                End If

                ' CAS
                ' PAQUET DATA
                ' type = autre
                ' les tout premiers paquets d'initialisation indiquent
                ' les codes applicables pour les SEQUENCES
                ' ici c'est le code maximal, (toutefois pour l'instant pas de surprise
                ' prévu)


            Case Else
                inc_trace("Envoi ACK 5")
                Call envoi_ack(com)
        End Select
        Exit Sub
err_traitement_donnees_recues:
        Call Traite_Erreur("traitement_donnees_recues")
    End Sub

    Sub envoi_fragmente_R(ByRef com As AxMSCommLib.AxMSComm)

        Dim lg_imp As Integer
        Dim temp As String

        lg_imp = com.OutBufferSize
        pointeur_paquet_R = 1

        Do
            System.Windows.Forms.Application.DoEvents()
            ' The last chunk is shortened to what remains. For a 10-character packet and a
            ' 512-byte buffer, lg_imp becomes 10 and the pointer moves to 11.
            If (Len(paquet_envoye_R)) - pointeur_paquet_R <= lg_imp Then
                lg_imp = (Len(paquet_envoye_R)) - pointeur_paquet_R + 1
            End If
            temp = Mid(paquet_envoye_R, pointeur_paquet_R, lg_imp)
            pointeur_paquet_R = pointeur_paquet_R + lg_imp
            com.Output = temp
            If Err.Number <> 0 Then
                MsgBox(ErrorToString(), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' This waits until the modem buffer is empty before sending more. DoEvents keeps the
            ' form responsive meanwhile.
            Do
                System.Windows.Forms.Application.DoEvents()
            Loop Until com.OutBufferCount = 0   ' attends que le buffer soit vidé
        Loop Until pointeur_paquet_R >= lg_imp

    End Sub
    Public Sub envoi_ack(ByRef com As AxMSCommLib.AxMSComm)

        'préparation nouvelle chaine
        'envoi de l'acquittement positif

        If paquet_init_R Then
            mark_paquet_envoye_R = mark_paquet
            ' SEQ and TYPE (2) plus nine one-character Send-Init fields (MAXL, TIME, NPAD, PADC,
            ' EOL, QCTL, QBIN, CHKT, REPT) plus the checksum. For example, this is 12 with
            ' chkt_paquet = 1.
            lg_paquet_envoye_R = 2 + 9 + chkt_paquet
            noSeq_envoye_R = 0
            type_paquet_envoye_R = "Y"
            ' The CHKT field echoes the negotiated checksum length as a digit, so both sides use
            ' the same check. REPT is a space: enleve_qctl_paquet decodes no repeat counts, so none
            ' are agreed.
            data_paquet_envoye_R = ToChar("2") & ToChar(Chr(30)) & ToChar(Chr(0)) & conversionControle("@") & ToChar(Chr(13)) & "#N" & chkt_paquet & " "
        Else
            mark_paquet_envoye_R = mark_paquet
            lg_paquet_envoye_R = 2 + chkt_paquet
            ' A normal ACK echoes the received sequence number and carries no data, so the length
            ' is 2 + chkt.
            noSeq_envoye_R = noSeq_recu_R
            type_paquet_envoye_R = "Y"
            data_paquet_envoye_R = ""
        End If

        paquet_envoye_R = mark_paquet_envoye_R & ToChar(Chr(lg_paquet_envoye_R)) & ToChar(Chr(noSeq_envoye_R)) & type_paquet_envoye_R & data_paquet_envoye_R
        check_paquet_envoye_R = calculCheckSum(chkt_paquet, Mid(paquet_envoye_R, 2))
        ' EOL is appended after the checksum and is not counted in the length field.
        paquet_envoye_R = paquet_envoye_R & check_paquet_envoye_R & eol_paquet

        envoi_fragmente_R(com)

        'mise à zero des variables
        paquet_recu_R = ""
        ' Clearing premier_tour after any reply means later packets can never be taken as init
        ' packets.
        premier_tour = False

    End Sub
    Public Sub envoi_nak(ByRef com As AxMSCommLib.AxMSComm)

        mark_paquet_envoye_R = mark_paquet
        lg_paquet_envoye_R = 2 + chkt_paquet
        ' After an empty or malformed packet, noSeq_recu_R still holds the previous packet's
        ' number, and the NAK carries that number.
        noSeq_envoye_R = noSeq_recu_R
        ' Recording "N" here decides which sequence rule is applied to the next packet received.
        type_paquet_envoye_R = "N"
        data_paquet_envoye_R = ""

        paquet_envoye_R = mark_paquet_envoye_R & ToChar(Chr(lg_paquet_envoye_R)) & ToChar(Chr(noSeq_envoye_R)) & type_paquet_envoye_R & data_paquet_envoye_R
        check_paquet_envoye_R = calculCheckSum(chkt_paquet, Mid(paquet_envoye_R, 2))
        paquet_envoye_R = paquet_envoye_R & check_paquet_envoye_R & eol_paquet

        envoi_fragmente_R(com)
        'mise à zero des variables
        paquet_recu_R = ""
        premier_tour = False

    End Sub
    Public Sub init_variables_R()

        ' This must run before a session. It puts the receiver in init state with a 1-character
        ' checksum until the Send-Init is answered.
        paquet_init_R = True
        mark_paquet = Chr(1)
        chkt_paquet = 1
        eol_paquet = Chr(13)

        time_paquet = 10
        qctl_paquet = "#"
        premier_tour = True
        ' Rien d'un fichier coupé par un appel perdu ne passe dans le suivant.
        chaine_recue_R = ""

    End Sub
    Public Sub envoi_erreur_fatale_R(ByRef com As AxMSCommLib.AxMSComm, ByRef no_msg As Short)

        Select Case no_msg

            ' CAS
            ' 1 erreur 001
            ' le nom de fichier transmis n'est pas connu, n'est pas RESUTEXT


            Case 1
                data_paquet_envoye_R = "Le nom de fichier transmis n'est pas connu, n'est pas RESUTEXT"

                ' CAS
                ' 2 erreur 002
                ' le nom de l'emetteur n'est pas r epertorié

            Case 2
                data_paquet_envoye_R = "Le nom de l'emetteur n'est pas repertorie"

                ' CAS
                ' 3 erreur 003
                ' le nom du cabinet destinataire n'est pas valide


            Case 3
                data_paquet_envoye_R = "Le nom du cabinet destinataire n'est pas valide"

                ' CAS
                ' 4
                ' le nom du medecin destinataire n'est pas valide


            Case 4
                data_paquet_envoye_R = "Le nom du medecin destinataire n'est pas valide"

                ' CAS
                ' 5
                ' la table ASCII utilis ée n'est pas connue


            Case 5
                data_paquet_envoye_R = "La table ASCII utilisee n'est pas connue"

                ' CAS
                ' 6
                ' la version du logiciel de r éception ne permet
                ' pas de recevoir ces r ésultats


            Case 6
                data_paquet_envoye_R = "La version du logiciel de reception ne permet pas de recevoir ces resultats"

                ' CAS
                ' 7
                ' errreur dans la longueur de l'identification
                ' ( doit comporter 256 octets )


            Case 7
                data_paquet_envoye_R = "L'identification ne comporte pas 256 octets"

                ' CAS
                ' 8
                ' on ne peut pas transmettre 2 fichiers ou +
                ' dans cette version


            Case 8
                data_paquet_envoye_R = "Tentative d'envoyer un deuxieme fichier au cours de la meme communication"

                ' CAS
                ' 9 en cas d'erreur de paquet qui est ensuite ignoré
                ' après 3 tentatives


            Case 9
                data_paquet_envoye_R = "Erreur de transmission"

                ' CAS
                ' 10 en cas d'arrêt sur 1 POSTE ordinateur quelle qu'en soit la cause
                ' le logiciel envoie ce paquet avant de s'arrêter


            Case 10
                data_paquet_envoye_R = "Probleme local"

                ' CAS
                ' 11 erreur disque de l'ordinateur de destination
                ' ( code 11 en attendant )


            Case 11
                data_paquet_envoye_R = "Erreur de disque sur l'ordinateur du destinataire"
        End Select

        mark_paquet_envoye_R = mark_paquet
        ' Kermit's one-character length field holds at most 94. The longest message, case 6, gives
        ' 2 + 75 + chkt.
        lg_paquet_envoye_R = 2 + Len(data_paquet_envoye_R) + chkt_paquet
        noSeq_envoye_R = noSeq_recu_R
        type_paquet_envoye_R = "E"

        paquet_envoye_R = mark_paquet_envoye_R & ToChar(Chr(lg_paquet_envoye_R)) & ToChar(Chr(noSeq_envoye_R)) & type_paquet_envoye_R & data_paquet_envoye_R
        check_paquet_envoye_R = calculCheckSum(chkt_paquet, Mid(paquet_envoye_R, 2))
        paquet_envoye_R = paquet_envoye_R & check_paquet_envoye_R & eol_paquet

        envoi_fragmente_R(com)
    End Sub
    Private Sub inc_trace(ByRef sInput As String)
    End Sub
End Module
