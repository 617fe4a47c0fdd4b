' Fetches messages from a POP3 mailbox, has the external APICdecrypter2 routine decrypt those
' whose body mentions APICRYPT, and saves decrypted text containing *LAB* as .hpr files.
' reception_messages shows a progress form, runs reception_messages_loc on a background thread and
' pumps the UI loop until that thread ends; the worker reaches the form only through pr.Invoke and
' the three delegate fields. Connection settings live in fields that are read from and written to
' the APICRYPT section of Talmera.ini, and they must be loaded before receiving. Option Compare
' Text makes the = and <> string tests in this file case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports OpenPop.Mime
Imports System.IO.Compression
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices
Imports Talmera

Namespace Global.CommunicationLibrary
Friend Class ApiCrypt

    Private Const sUnlockCodeMail As String = "YOUR_MAIL_UNLOCK_CODE"

    Private m_varEmail As String 'variable locale pour la propriété Email (données de la DMP)
    Private m_varUser_name As String 'variable locale pour la propriété User_name (données de la DMP)
    Private m_varMot_de_passe As String
    Private m_varServeur_pop As String
    Private m_varServeur_smtp As String
    ''' <summary>
    ''' Folder passed to APICdecrypter2 with a trailing backslash; lecture_param_ini substitutes
    ''' sCheminAPICryptDefaut when the ini value is empty.
    ''' </summary>
    Private m_varChemin_apicrypt As String
    Private Const sCheminAPICryptDefaut As String = "c:\apicrypt"

    Private TypErr As Integer
    ''' <summary>
    ''' Return codes of the decryption routine, 0 meaning success; decrypter_fichier maps the others
    ''' to French messages. A few values are shared (-4, -11, -12), and for those Select Case shows
    ''' the text of the first matching Case.
    ''' </summary>
    Private Const kNoErr As Integer = 0
    Private Const kFNFErr As Integer = -43
    Private Const kFileClosed As Integer = -2
    Private Const kCRCErr As Integer = -3
    Private Const kPbErr As Integer = -4
    Private Const kFrameTooShort As Integer = -4
    Private Const KeyNotFoundErr As Integer = -5
    Private Const kBadKeyHeader As Integer = -6
    Private Const kMemErr As Integer = -7
    Private Const kOffsetOutOfRangeErr As Integer = -8
    Private Const kFrameTooLong As Integer = -9
    Private Const kAttachmentToBig As Integer = -10
    Private Const kHdlNil As Integer = -11
    Private Const kEncapsulationFailed As Integer = -12
    Private Const kOtherErr As Integer = -1
    Private Const kNonApicryptedAttachement As Integer = -11
    Private Const kDEJATRANSITE As Integer = -12
    Private Const kErrFileCantBeCreated As Integer = -13
    Private Const kErrLZOCompress As Integer = -14
    Private Const kErrLZOInit As Integer = -15
    Private Const kFormatNonDisponible As Integer = -16


    ''' <summary>
    ''' Progress form created in reception_messages; the background worker touches it only via
    ''' Invoke.
    ''' </summary>
    Private pr As progressionReception

    ''' <summary>
    ''' Delegates bound in reception_messages to incrementeProgress, afficheErreur and initProgress,
    ''' so the worker thread can run them on the form's UI thread.
    ''' </summary>
    Private incrementeMethode As [Structures_publiques_services].BasicCallbackMethode
    Private erreurMethode As ApiCrypt.StringCallbackMethode
    Private initProgressMethode As ApiCrypt.IntCallbackMethode

    Public ReadOnly Property EMail() As String
        Get
            EMail = m_varEmail
        End Get
    End Property

    Public ReadOnly Property User_name() As String
        Get
            User_name = m_varUser_name
        End Get
    End Property

    Public ReadOnly Property Mot_de_passe() As String
        Get
            Mot_de_passe = m_varMot_de_passe
        End Get
    End Property

    Public ReadOnly Property Serveur_pop() As String
        Get
            Serveur_pop = m_varServeur_pop
        End Get
    End Property

    Public ReadOnly Property Serveur_smtp() As String
        Get
            Serveur_smtp = m_varServeur_smtp
        End Get
    End Property

    Public ReadOnly Property Chemin_apicrypt() As String
        Get
            Chemin_apicrypt = m_varChemin_apicrypt
        End Get
    End Property

    ''' <summary>
    ''' Copies the six settings into the fields without writing the ini; call enregistre_param_ini
    ''' to persist them. ByRef is never used to write back to the caller.
    ''' </summary>
    Public Sub maj_attributs(ByRef EMail As String, ByRef User_name As String, ByRef Mot_de_passe As String, ByRef Serveur_pop As String, ByRef Serveur_smtp As String, ByRef Chemin_apicrypt As String)
        m_varEmail = EMail
        m_varUser_name = User_name
        m_varMot_de_passe = Mot_de_passe
        m_varServeur_pop = Serveur_pop
        m_varServeur_smtp = Serveur_smtp
        m_varChemin_apicrypt = Chemin_apicrypt
    End Sub

    ''' <summary>
    ''' Reloads the settings from the ini first, so values set through maj_attributs and not yet
    ''' saved are replaced. Returns True only when every field is non-empty and
    ''' InternetGetConnectedStateEx returns nonzero. The missing-parameter message is logged only
    ''' for an empty field; a failed connection check returns False without logging. Chemin_apicrypt
    ''' can never be empty at this point because of the default.
    ''' </summary>
    Public Function ctrl_parametres() As Boolean

        Dim logstr As String
        Dim flags As Integer
        Dim sProxyName2 As String
        Dim res As Boolean
        res = False
        lecture_param_ini()
        If m_varEmail <> "" And m_varUser_name <> "" And m_varMot_de_passe <> "" And m_varServeur_pop <> "" And m_varServeur_smtp <> "" And m_varChemin_apicrypt <> "" Then
            flags = 0
            sProxyName2 = ""
            If InternetGetConnectedStateEx(flags, sProxyName2, 0, 0) <> 0 Then
                res = True
            Else
                res = False
            End If
        Else
            logstr = "Vous n'avez pas renseigné tous les paramètres de connexion !"
            Structures_publiques_services.Log(logstr)
            res = False
        End If
        ctrl_parametres = res
    End Function

    ''' <summary>
    ''' Every key comes from Talmera.ini in the folder held by chemin; only chemin_apicrypt gets a
    ''' fallback value.
    ''' </summary>
    Public Sub lecture_param_ini()
        m_varEmail = GetIni("APICRYPT", "email", chemin & "\Talmera.ini")
        m_varUser_name = GetIni("APICRYPT", "user_name", chemin & "\Talmera.ini") 'user_name est le compte 
        m_varMot_de_passe = GetIni("APICRYPT", "mot_de_passe", chemin & "\Talmera.ini")
        m_varServeur_pop = GetIni("APICRYPT", "serveur_pop", chemin & "\Talmera.ini")
        m_varServeur_smtp = GetIni("APICRYPT", "serveur_smtp", chemin & "\Talmera.ini")
        m_varChemin_apicrypt = GetIni("APICRYPT", "chemin_apicrypt", chemin & "\Talmera.ini")

        If m_varChemin_apicrypt = "" Then m_varChemin_apicrypt = sCheminAPICryptDefaut
    End Sub

    ''' <summary>
    ''' Writes all six fields back, empty ones included, to the same file and section that
    ''' lecture_param_ini reads.
    ''' </summary>
    Public Sub enregistre_param_ini()
        AddToINI("APICRYPT", "email", m_varEmail, chemin & "\Talmera.ini")
        AddToINI("APICRYPT", "user_name", m_varUser_name, chemin & "\Talmera.ini")
        AddToINI("APICRYPT", "mot_de_passe", m_varMot_de_passe, chemin & "\Talmera.ini")
        AddToINI("APICRYPT", "serveur_pop", m_varServeur_pop, chemin & "\Talmera.ini")
        AddToINI("APICRYPT", "serveur_smtp", m_varServeur_smtp, chemin & "\Talmera.ini")
        AddToINI("APICRYPT", "chemin_apicrypt", m_varChemin_apicrypt, chemin & "\Talmera.ini")
    End Sub

    ''' <summary>
    ''' Matches the RemoteCertificateValidationCallback signature and accepts a certificate only
    ''' when the policy check reports no error.
    ''' </summary>
    Function ValidateServerCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    Public Delegate Sub IntCallbackMethode(param As Integer)
    Public Delegate Sub StringCallbackMethode(param As String)

    ''' <summary>
    ''' Runs on the UI thread through Invoke and sets the bar maximum to the message count.
    ''' </summary>
    Public Sub initProgress(param As Integer)
        pr.ProgressBar1.Maximum = param
    End Sub
    ''' <summary>
    ''' With Step set to 1 in reception_messages, each call advances the bar by one message and
    ''' shows a counter such as 3 / 10.
    ''' </summary>
    Public Sub incrementeProgress()
        pr.ProgressBar1.PerformStep()
        pr.LblProgress.Text = " Chargement Message " & pr.ProgressBar1.Value & " / " & pr.ProgressBar1.Maximum
    End Sub
    ''' <summary>
    ''' Turns the progress form into an error display: it hides the picture, disables the bar, shows
    ''' the text in red and relabels btAnnuler as OK. A visible btAnnuler is what later makes
    ''' reception_messages wait for the user.
    ''' </summary>
    Public Sub afficheErreur(param As String)

        pr.PictureBox1.Visible = False
        pr.ProgressBar1.Enabled = False
        pr.Top = 100
        pr.LblProgress.ForeColor = Color.Red
        pr.LblProgress.Text = param
        pr.btAnnuler.Visible = True
        pr.btAnnuler.Text = "OK"

    End Sub

    ''' <summary>
    ''' Blocks its caller while keeping the UI responsive; the worker is stored in
    ''' accesMSSante.transfertsThread. The function never assigns a return value, so it always
    ''' yields False.
    ''' </summary>
    Public Function reception_messages() As Boolean
        incrementeMethode = New [Structures_publiques_services].BasicCallbackMethode(AddressOf incrementeProgress)
        initProgressMethode = New ApiCrypt.IntCallbackMethode(AddressOf initProgress)
        erreurMethode = New ApiCrypt.StringCallbackMethode(AddressOf afficheErreur)

        pr = New progressionReception
        pr.LblTitre.Text = "Récupération des résultats API Crypt en cours . . . ."
        pr.LblProgress.Text = "Connection au Serveur Pop"
        pr.StartPosition = FormStartPosition.CenterScreen
        pr.Show()
        ' DoEvents lets the form paint before the worker starts.
        Application.DoEvents()

        pr.ProgressBar1.Step = 1
        accesMSSante.transfertsThread = New System.Threading.Thread(AddressOf reception_messages_loc)
        ' IsBackground lets the process exit even if the worker is still blocked on the network.
        accesMSSante.transfertsThread.IsBackground = True
        accesMSSante.transfertsThread.Start()

        ' The DoEvents loop also services the Invoke calls that the worker posts to the form;
        ' without it the worker would block on its first Invoke.
        While accesMSSante.transfertsThread.IsAlive
            System.Windows.Forms.Application.DoEvents()
        End While
        ' btAnnuler becomes visible only in afficheErreur, so after an error the form stays open
        ' until the user closes it; otherwise it closes at once.
        If pr.btAnnuler.Visible Then
            While Not pr.IsDisposed
                System.Threading.Thread.Sleep(100)
                Application.DoEvents()

            End While
        Else
            pr.Close()
        End If

    End Function

    ''' <summary>
    ''' Worker body. It does nothing when no POP server is set; otherwise it connects with SSL on
    ''' port 995 and handles messages 1 to nbMsg in server order. Errors on one message are caught
    ''' inside the loop, so the rest are still processed; connection and authentication errors go to
    ''' the outer Catch and are shown through afficheErreur.
    ''' </summary>
    Public Function reception_messages_loc() As Boolean

        Dim dest As String
        Dim sujet As String
        Dim RepertoireAConsolider As String
        Dim idMsg As Short
        Dim nbMsg As Short
        Dim ok As Boolean
        Dim cc As String
        Dim idCde As String
        Dim InReplyTo As String
        Dim ContentDescription As String
        Dim ContentType As String
        Dim DateMsg As String
        Dim body As String
        Dim expediteur As String
        Dim client As OpenPop.Pop3.Pop3Client = Nothing

        Try


            If Not (m_varServeur_pop.Length = 0) Then
                client = New OpenPop.Pop3.Pop3Client()

                client.Connect(Serveur_pop, 995, True)

                ' Auto leaves the choice of login command to OpenPop.
                Dim auth As Integer = OpenPop.Pop3.AuthenticationMethod.Auto
                client.Authenticate(m_varUser_name, Mot_de_passe, auth)
                nbMsg = client.GetMessageCount

                pr.Invoke(initProgressMethode, CInt(nbMsg))
                If nbMsg = 0 Then
                    MsgBox("Aucun message reçu dans votre boite aux lettres.", MsgBoxStyle.Exclamation)
                End If
                ' POP3 numbers messages from 1 and applies deletions only when the session ends,
                ' so the numbers stay valid while DeleteMessage is called inside the loop.
                For idMsg = 1 To nbMsg


                    Try
                        pr.Invoke(incrementeMethode)

                        ' Headers and the full message are fetched separately. The address fields
                        ' come from head, and only the first To, Cc and In-Reply-To values are
                        ' kept.
                        Dim head As OpenPop.Mime.Header.MessageHeader = client.GetMessageHeaders(idMsg)
                        Dim msg As OpenPop.Mime.Message = client.GetMessage(idMsg)
                        sujet = head.Subject

                        expediteur = head.From.Address
                        If head.To.Count > 0 Then
                            dest = head.To(0).Address
                        Else
                            dest = ""
                        End If
                        If head.Cc.Count > 0 Then
                            cc = head.Cc(0).Address
                        Else
                            cc = ""
                        End If

                        DateMsg = head.Date
                        If head.InReplyTo.Count > 0 Then
                            InReplyTo = head.InReplyTo(0)
                        Else
                            InReplyTo = ""
                        End If
                        ContentType = head.ContentType.ToString()
                        ContentDescription = head.ContentDescription

                        ' When the root part carries no Body, the whole raw message is decoded
                        ' instead, so the APICRYPT marker can still be found elsewhere in it; in
                        ' both cases the bytes are read as UTF-8.
                        If msg.MessagePart.Body Is Nothing Then
                            body = Encoding.UTF8.GetString(client.GetMessageAsBytes(idMsg))
                        Else
                            body = Encoding.UTF8.GetString(msg.MessagePart.Body)
                        End If


                        ' CompareMethod.Text makes the marker search case-insensitive; this test
                        ' alone decides whether the message goes through decryption.
                        If InStr(1, body, "APICRYPT", CompareMethod.Text) > 0 Then

                            ' temp.api and temp.api.txt are fixed names under chemin, so leftovers
                            ' from the previous message are deleted first; the decrypter's output
                            ' is read from the input name with .txt appended.
                            RepertoireAConsolider = chemin & "\temp.api"

                            If Dir(RepertoireAConsolider) <> "" Then
                                Kill(RepertoireAConsolider)
                            End If
                            If Dir(RepertoireAConsolider & ".txt") <> "" Then
                                Kill(RepertoireAConsolider & ".txt")
                            End If

                            CreateFile(body, RepertoireAConsolider)
                            ' body is passed as sDataFile, but decrypter_fichier uses only the
                            ' file name.
                            ok = decrypter_fichier(RepertoireAConsolider, body)
                            If ok Then
                                body = LectureFile(RepertoireAConsolider & ".txt")
                                ' Only decrypted text containing *LAB* is saved and then deleted
                                ' from the server. Other decrypted messages stay in the mailbox,
                                ' and their temp files stay until the next APICRYPT message clears
                                ' them.
                                If InStr(1, body, "*LAB*", CompareMethod.Text) > 0 Then
                                    Do
                                        ' The name joins today's year, month and day with the
                                        ' current time, each colon replaced by h. It changes only
                                        ' when the clock reaches the next second, so if the name
                                        ' is already on disk the loop spins with DoEvents until a
                                        ' free one appears.
                                        idCde = hprim.cheminDirHPRIM & "/resutext" & Format(Year(Today()), "00") & Format(Month(Today()), "00") & Format(Microsoft.VisualBasic.DateAndTime.Day(Today()), "00") & "_" & Replace(TimeOfDay, ":", "h") & ".hpr"
                                        Application.DoEvents()
                                    Loop While Dir(idCde) <> ""

                                    CreateFile(body, idCde)

                                    Kill(RepertoireAConsolider)
                                    Kill(RepertoireAConsolider & ".txt")

                                    client.DeleteMessage(idMsg)

                                End If
                            End If
                        Else
                            ' For a blank body, the raw message is written to a fixed path,
                            ' replacing any earlier file there.
                            If Trim(body).Length = 0 Then
                                Dim day As Byte() = client.GetMessageAsBytes(idMsg)
                                exporterDataDansFichier(day, "c:/teltarex/talmera/testMessage.txt")
                            End If

                            MsgBox("Vous avez reçu un message qui n'est pas un résultat APICrypt ! (Body sans APICRYPT)" & vbCrLf & vbCrLf & " Sujet : " & sujet & vbCrLf & " Expéditeur : " & expediteur & vbCrLf & " Contenu : " & body, MsgBoxStyle.Exclamation)
                            ' DefaultButton2 makes No the default, so the message is kept unless
                            ' the user picks Yes.
                            If MsgBox("Voulez-vous supprimer ce message de votre boite aux lettres ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                                client.DeleteMessage(idMsg)
                            End If
                        End If
                    Catch ex As Exception
                        ' A failure on one message saves its raw bytes to the same fixed file and
                        ' shows the error, and the loop then moves on. If GetMessageAsBytes itself
                        ' throws here, the exception leaves the loop and reaches the outer Catch.
                        Dim data As Byte() = client.GetMessageAsBytes(idMsg)
                        exporterDataDansFichier(data, "c:/teltarex/talmera/testMessage.txt")
                        MsgBox(ex.Message() + vbCrLf + ex.StackTrace)
                    End Try



                Next idMsg

                ' Disposing and clearing client here means the Finally block has nothing left to
                ' dispose on the normal path.
                If client IsNot Nothing Then
                    client.Dispose()
                    client = Nothing
                End If

            End If
        Catch e As Exception
            ' Invoke runs afficheErreur with the error text on the form's thread.
            pr.Invoke(erreurMethode, e.Message())
        Finally
            If client IsNot Nothing Then
                client.Dispose()
                client = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Decodes Base64 text into a string of one character per byte through Chr. Spaces, tabs and
    ''' CR-LF pairs are removed first, and because the argument is ByRef the caller's string changes
    ''' too. A length that is not a multiple of 4 returns an empty string, and so does any runtime
    ''' error through On Error.
    ''' </summary>
    Private Function Base64Decode(ByRef base64String As String)
        ' Decodes a previously-encoded string to its original characters.
        Dim outString As String = "", tempString As String = "", displayString As String = ""
        Dim data As Object, looper As Double, lngDoIt As Byte
        Dim vaBase64Strings() As String
        Dim scrnArray As Byte, cmpIdx As Integer
        Dim tempByte As Object
        Dim lngBase64_StringLen As Double
        Dim lngUpper As Integer
        Dim lngNow As Double, lngLast As Integer
        Dim cmpChr As New FixedLengthString(1)

        On Error GoTo cmd_Decode_Err

        ' Strip out nonsense characters such as carriage-returns, line-feeds, and tabs.

        base64String = Replace(base64String, vbCrLf, "")
        base64String = Replace(base64String, vbTab, "")
        base64String = Replace(base64String, " ", "")

        ' Check the length of the text: the length of a Base64-encoded text is a multiple of 4.

        lngBase64_StringLen = Len(base64String)
        If (lngBase64_StringLen Mod 4) <> 0 Then
            Return ""
        End If

        'Prepare Base64 String Array
        ReDim vaBase64Strings((lngBase64_StringLen / 4))
        ' ReDim with n/4 as its upper bound leaves one spare slot, and the decode loop stops at
        ' lngUpper - 1, so exactly n/4 groups are decoded. Example: 8 characters give slots 0 to
        ' 2, and groups 0 and 1 are used.
        For cmpIdx = 0 To ((lngBase64_StringLen / 4) - 1)
            vaBase64Strings(cmpIdx) = Mid(base64String, ((cmpIdx * 4) + 1), 4)
        Next

        'Loop through the Base64 Text 4 characters at a time.
        lngUpper = UBound(vaBase64Strings)
        For looper = 0 To (lngUpper - 1)
            ' data counts the output bytes of this group: 3, minus one for each '=' padding
            ' character.
            data = 3
            tempByte = 0
            For lngDoIt = 0 To 3
                cmpChr.Value = Mid(vaBase64Strings(looper), (lngDoIt + 1), 1)

                If (cmpChr.Value = "=") Then
                    ' If this character is a "=" we need
                    ' to tell the function to strip the last two bytes.
                    data = data - 1
                    scrnArray = 0
                Else
                    ' Replace the 2-byte character with it's 1-byte value.

                    scrnArray = InStr(1, _
                                      "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", _
                                      cmpChr.Value, vbBinaryCompare) - 1
                End If
                ' Strip out the 1 byte for this character
                tempByte = (64 * tempByte) + scrnArray

            Next

            ' Convert the String to Hex
            tempByte = Hex(tempByte)

            'Make sure the Hex is 6 digits long.
            tempByte = (New String("0", 6 - Len(tempByte))) & tempByte

            ' The tick-count checks only decide when the pieces move into tempString and outString
            ' and when DoEvents runs. The final Return concatenates all three in order, so the
            ' decoded text is the same either way.
            lngNow = GetTickCount
            ' The 24-bit group, padded to six hex digits, is split into three bytes, and Left
            ' keeps data of them. Example: QQ== gives 16, 16, 0, 0, which is 410000 in hex, and
            ' one byte remains, giving A.
            displayString = displayString & Left( _
            Chr(CByte("&H" & (Mid(tempByte, 1, 2)))) & _
             Chr(CByte("&H" & (Mid(tempByte, 3, 2)))) & _
             Chr(CByte("&H" & (Mid(tempByte, 5, 2)))), data _
            )

            If (GetTickCount() - lngNow) > 1 Then
                lngLast = GetTickCount()
                tempString = tempString & displayString
                If (GetTickCount() - lngLast) > 1 Then
                    outString = outString & tempString
                    tempString = ""
                End If
                displayString = ""
                System.Windows.Forms.Application.DoEvents()
            End If

        Next

        Return outString & tempString & displayString
' Reached only through On Error; a normal run returns above.
cmd_Decode_Err:
        Return ""
    End Function

    ''' <summary>
    ''' Calls APICdecrypter2 on the file, with the key folder plus a trailing backslash; 0 means
    ''' success. Any other code shows a critical message box with its text, and a code not listed,
    ''' such as -2, -3 or -43, shows an empty box. An empty file name returns False without calling
    ''' the decrypter.
    ''' </summary>
    Private Function decrypter_fichier(ByRef sNomfichier As String, ByRef sDataFile As String) As Boolean
        Dim Resu As Integer
        Dim LibErr As String
        LibErr = ""
        decrypter_fichier = False
        If sNomfichier <> "" Then
            Resu = APICdecrypter2(sNomfichier, m_varChemin_apicrypt & "\", 0)
            ' This assigns the result of the comparison Resu = 0; it is not a second assignment.
            decrypter_fichier = Resu = 0
            If decrypter_fichier = False Then
                Select Case Resu
                    Case kPbErr
                        LibErr = "Erreur de décryptage : un paquet est inférieur à la taille minimum."
                    Case KeyNotFoundErr
                        LibErr = "Erreur de décryptage : clé introuvable."
                    Case kBadKeyHeader
                        LibErr = "Entête de clé corrompue."
                    Case kMemErr
                        LibErr = "Problème de mémoire ou de clé en lecture seule."
                    Case kOffsetOutOfRangeErr
                        LibErr = "Offset de la clé en dehors de la plage."
                    Case kFrameTooLong
                        LibErr = "Erreur de décryptage : Paquet supérieur à la taille maximum."
                    Case kAttachmentToBig
                        LibErr = "La pièce jointe dépasse la taille maximum pour être traitée."
                    Case kHdlNil
                        LibErr = "Handle à décrypter null."
                    Case kEncapsulationFailed
                        LibErr = "L'encapsulation d'une pièce jointe en format transport apicrypt a échouée."
                    Case kOtherErr
                        LibErr = "Erreur indéterminée."

                        'cas possible de sauvegarde impossible d'un zimage : donc un email qui a plusieurs PJ, dont un zimage
                        'la première PJ du zimage est bien enregistré dans le répertoire de réception, par contre, pour la
                        ' deuxième PJ n'est pas lisible car le nom de fichier est en fait déjà utilisé par la 1 er PJ (l'image
                        'correspondante), y est pas prêt de facon synchrone
                        'dans ce cas on empêche cette PJ d'être lue et on retourne cette erreur
                    Case kErrFileCantBeCreated
                        LibErr = "Impossible de créer le fichier : Tentative de ré adressage d'un email crypté reçu."

                        ' erreur possible cas compression DEFLT : zlib_error
                    Case kErrLZOCompress
                        LibErr = "Erreur de compression."

                        ' erreur possible par exemple carte d'import non detectée (MCHIP then PROCESS ERROR)
                    Case kErrLZOInit
                        LibErr = "Erreur d'initialisation du systeme de compression."

                    Case kFormatNonDisponible
                        LibErr = "Un format n'est pas actif dans les sources apicrypt utilisés."
                End Select
                decrypter_fichier = False
                MsgBox(LibErr, MsgBoxStyle.Critical)
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses a free VB file number. OpenMode.Output replaces any existing file, and PrintLine adds a
    ''' line terminator after the text.
    ''' </summary>
    Private Sub CreateFile(ByVal textCrypt As String, ByVal FileName As String)
        'on enregistre le résultat
        Dim I As Short = FreeFile()
        FileOpen(I, FileName, OpenMode.Output)
        PrintLine(I, textCrypt)
        FileClose(I)
    End Sub

    ''' <summary>
    ''' Reads one character at a time until EOF and concatenates them, so the whole content comes
    ''' back with its line breaks.
    ''' </summary>
    Private Function LectureFile(ByVal FileName As String) As String
        'Reading result file 
        Dim I As Short
        Dim ResPopUp As String = ""
        I = FreeFile()
        FileOpen(I, FileName, OpenMode.Input)
        Do While Not EOF(I) 'Test for end of file
            ResPopUp = ResPopUp & InputString(I, 1)
        Loop
        FileClose(I)
        Return ResPopUp
    End Function

End Class
End Namespace
