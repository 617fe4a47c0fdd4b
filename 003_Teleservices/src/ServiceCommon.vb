' Module-level public fields hold the insured person, the beneficiary and the health-professional
' card identity. initialiserStructureTeleservice reads them from the Vitale card data,
' initialiserServiceDeStructure copies them into these fields, and Create_Bam reads them back when
' building the context header. common_service_initialization sets the endpoint address under a
' mutex, configures the shared assertion factory once per card read, prepares the assertions for
' the readers found by getCanal, and attaches a MessageInspector. The timestamps it stores on the
' factory are reused by createContexteLPS and Create_Bam, so the assertions and the envelope carry
' the same time. Around this sit helpers for XML file serialization, default reader discovery,
' SOAP fault formatting and a freshness check of a cached assertion file.
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Xml
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Module ServiceCommon
    ''' <summary>
    ''' These fields are shared by every caller and are not per thread; each
    ''' initialiserServiceDeStructure call overwrites them.
    ''' </summary>
    Public NIR_Assure, code_Regime, cle_NIR_Assure As String
    Public code_Caisse, code_Centre As String
    Public NIR_Beneficiaire, cle_NIR_Beneficiaire As String
    Public date_Naissance As String
    Public nom_patronymique, nom_usuel As String
    Public rang As String
    Public sexe As String
    Public type_Id_National, id_National As String, cle_Id_National As String
    Public identifiant_Type, code_specialite As String
    Public secteur_dactivite As String, cle_Identifiant_Type As String
    ''' <summary>
    ''' The compteur parameters of initialiser_carte_vitale and common_service_initialization shadow
    ''' this field inside those methods.
    ''' </summary>
    Public compteur As Integer
    ''' <summary>
    ''' Copied as is into LPS.Instance by createContexteLPS, so an unset value is sent as an empty
    ''' string.
    ''' </summary>
    Public numerodinstancelps As String = ""
    ''' <summary>
    ''' Create_Bam reads this as YYYYMMDD text, taking characters 1-4, 5-6 and 7-8; empty or Nothing
    ''' means no certification date.
    ''' </summary>
    Public date_Certification_NIR As String = ""
    Public versiontc As String = ""
    Public numserie As String

    ''' <summary>
    ''' Value in seconds: isAssertionPsValide rejects an assertion whose IssueInstant plus 3600 s is
    ''' earlier than the current UTC time.
    ''' </summary>
    Private Const DELAI_VALIDITE_ASSERTION_PS As Integer = 3600

    ''' <summary>
    ''' Lets only one thread at a time run the body of common_service_initialization; a Mutex is
    ''' owned by the thread that acquired it, so only that thread can release it.
    ''' </summary>
    Private mutexTLSI As Threading.Mutex = New Threading.Mutex
    ''' <summary>
    ''' Created lazily by any method that finds it Nothing, then shared by all later calls and
    ''' passed to each MessageInspector.
    ''' </summary>
    Public factory As TLSi_AssertionLibrary.AssertionFactory = Nothing

    ''' <summary>
    ''' While False, the next common_service_initialization re-registers the card reread callback
    ''' and rebuilds the SAML attribute statement; lireCartePS_Internal sets it back to False after
    ''' each card read.
    ''' </summary>
    Private attributs_initialises As Boolean = False

    ''' <summary>
    ''' Builds readable text from a SOAP fault and returns the subcode name, or the code name when
    ''' there is no subcode, through returnCode for display.
    ''' </summary>
    Public Function GetMessageFault(faultException As FaultException, ByRef returnCode As String) As String
        '
        ' extrait du dictionnaire le detail de l'erreur envoyé par le service distant
        '
        GetMessageFault = Nothing
        ' The MessageFault exposes the code, subcode, reason and the XML detail block used below.
        Dim e As System.ServiceModel.Channels.MessageFault = faultException.CreateMessageFault()
        '
        ' sortie du détail des erreurs
        '
        Dim headerException As String = "EXCEPTION MESSAGE:" & ControlChars.NewLine & faultException.Message & ControlChars.NewLine

        Dim codeNamespace As String = "CODE NAMESPACE   : " + faultException.Code.Namespace
        Dim codeName As String = "CODE NAME        : " + faultException.Code.Name
        ' Keyed by the local name of each detail element, so two detail elements with the same
        ' name make Add throw out of this function.
        Dim detailDictionary As Dictionary(Of String, String) = New Dictionary(Of String, String)

        If (e.HasDetail) Then

            '
            ' retcupération et affichage des exceptions XML
            '
            Using reader As XmlDictionaryReader = e.GetReaderAtDetailContents()

                ' ReadElementString moves past each element it reads, and ReadEndElement moves
                ' past closing tags, so every branch advances the reader and the loop ends at EOF.
                While (Not reader.EOF)

                    If (reader.NodeType <> XmlNodeType.EndElement) Then

                        ' Without attributes code stays empty; with attributes but no code
                        ' attribute, GetAttribute returns Nothing and the concatenation treats it
                        ' as empty.
                        Dim key As String = reader.LocalName, code As String = "", code_Erreur As String
                        If (reader.AttributeCount <> 0) Then
                            code = reader.GetAttribute("code")
                        End If
                        ' The closing parenthesis matches the opening "(" of the header; for code
                        ' "E1" and text "abc" the entry is "E1)" followed by two newlines and
                        ' "abc".
                        code_Erreur = code + ")" + Environment.NewLine + Environment.NewLine + reader.ReadElementString()

                        detailDictionary.Add(key, code_Erreur)
                    Else
                        reader.ReadEndElement()
                    End If
                End While
            End Using
        End If

        ' With details present, only the short header is written: no namespace, code name or
        ' exception message lines.
        If (detailDictionary.Count > 0) Then
            ' Used as the header label when the fault has no subcode.
            Dim sc As String = "erreur inconnue"
            If (e.Code.SubCode IsNot Nothing) Then
                sc = e.Code.SubCode.Name
            End If
            GetMessageFault = "erreur lors de l'appel : (" + sc + ", " + ControlChars.NewLine & "reason = " & e.Reason.ToString() & ","
        Else
            ' Without details, the full header is written: namespace, code name, exception
            ' message, then the subcode name, or the code name if there is none.
            If e.Code.SubCode Is Nothing Then
                GetMessageFault = codeNamespace & ControlChars.NewLine & codeName & _
                    ControlChars.NewLine & headerException & _
                                   ControlChars.NewLine & "erreur lors de l'appel : (" & e.Code.Name + ")" + ControlChars.NewLine & "reason = " & e.Reason.ToString & ControlChars.NewLine
            Else
                GetMessageFault = codeNamespace & ControlChars.NewLine & codeName & _
                    ControlChars.NewLine & headerException & _
                                   ControlChars.NewLine & "erreur lors de l'appel : (" & e.Code.SubCode.Name + ")" + ControlChars.NewLine & "reason = " & e.Reason.ToString & ControlChars.NewLine
            End If

        End If

        ' Each detail is appended on its own line in the dictionary's enumeration order.
        For Each detail As KeyValuePair(Of String, String) In detailDictionary
            GetMessageFault += detail.Value + Environment.NewLine
        Next

        ' The same preference as the header: the subcode name when present, otherwise the
        ' top-level code name.
        If e.Code.SubCode Is Nothing Then
            ' retourne un code d'erreur pour l'affichage
            returnCode = e.Code.Name
        Else
            returnCode = e.Code.SubCode.Name
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing on any failure: exceptions are only written to the console and are not
    ''' passed to the caller.
    ''' </summary>
    Public Function deserializeFromFile(fichier As String, type As System.Type, namespaceUrl As String, Optional childName As String = "") As Object
        deserializeFromFile = Nothing
        Dim sw As StreamReader = New System.IO.StreamReader(fichier)
        Try
            Dim serializer As Xml.Serialization.XmlSerializer = New Xml.Serialization.XmlSerializer(type, namespaceUrl)
            ' With childName set, the reader moves to the first descendant of that name and only
            ' that element is deserialized; with the default empty name the whole document is
            ' deserialized.
            If childName.Length > 0 Then
                ' Déserialisation du XML à partir du fichier
                Dim r As XmlReader = XmlReader.Create(sw)
                ' If no such element exists, the reader ends at EOF, Deserialize fails in the
                ' Catch and the result stays Nothing.
                r.ReadToDescendant(childName)
                deserializeFromFile = serializer.Deserialize(r)
            Else
                deserializeFromFile = serializer.Deserialize(sw)
            End If
        Catch ex As Exception
            Console.WriteLine(ex)
        Finally
            ' The file is closed whether or not deserialization succeeded.
            sw.Close()
        End Try
    End Function

    ''' <summary>
    ''' Overwrites fichier with rep serialized under namespaceUrl; errors only reach the console, so
    ''' the caller cannot tell a failed write from a good one.
    ''' </summary>
    Public Sub serializeToFile(fichier As String, rep As Object, namespaceUrl As String)
        Dim sw As StreamWriter = New StreamWriter(fichier)
        Try
            Dim serializer As New Xml.Serialization.XmlSerializer(rep.GetType(), namespaceUrl)
            serializer.Serialize(sw, rep)
        Catch ex As Exception
            Console.WriteLine(ex)
        Finally
            sw.Close()
        End Try
    End Sub
    ''' <summary>
    ''' retourne les cartes par defaut et vitale trouvees dans le fichier galss.ini brute
    ''' </summary>
    ''' <param name="defaultCPS"></param>
    ''' <param name="defaultVitale"></param>
    ''' <remarks></remarks>
    Public Sub getDefaultCards(ByRef defaultCPS As String, ByRef defaultVitale As String)
        ' Both outputs start empty; when the INI path is used, the last two lines replace what is
        ' still empty with "CPS" and "Log_SV".
        defaultCPS = ""
        defaultVitale = ""

        Dim Chaine As FixedLengthString, ntrouve As Integer
        Dim section As String, Defaut As String
        Dim libini As String, i As Short
        Dim skip As Boolean
        '
        ' on suppose pour commencer que l'utilisateur a déjà choisi sa carte Vitale dans la fenetre du certificat si nécessaire
        ' on cherche un lecteur sans carte
        '

        Try

            ' Fixed 255-character buffer that GetPrivateProfileString writes into; the returned
            ' count tells how much of it is valid.
            Chaine = New FixedLengthString(255)
            libini = "c:\windows\galss.ini"

            ' Any failure while listing readers is swallowed and the search falls back to the INI
            ' file.
            Try
                ' on teste si une carte CPS est insérée dans un lecteur
                Dim x As New TLSi_AssertionLibrary2.NFCReader(Nothing)
                ' When the reader list is not empty, the result comes only from this list and the
                ' INI file is not read.
                Dim readers As List(Of String) = x.GetReadersList()
                If readers.Count > 0 Then
                    For Each reader In readers
                        ' Two named contactless readers are skipped. The first other reader
                        ' becomes CPS, the second becomes Vitale, and any further readers are
                        ' ignored.
                        If reader = "Identiv uTrust 4701 F CL Reader 0" Or reader = "Kapelse CCID Interface CLESS slot2 0" Then
                            ' on passe
                        Else
                            If defaultCPS.Length = 0 Then
                                defaultCPS = reader
                            ElseIf defaultVitale.Length = 0 Then
                                defaultVitale = reader
                            End If
                        End If
                    Next
                    If defaultVitale.Length = 0 Then
                        ' With a single usable reader "R1" the result is CPS = "R1" and Vitale =
                        ' "Log_SV".
                        defaultVitale = "Log_SV"
                    End If
                    ' Leaves the Sub directly, so the default substitutions at its end are not run
                    ' on this path.
                    Return
                End If
            Catch ex As Exception

            End Try

            ' Indexed by protocol number: True when that protocol's library name does not start
            ' with "PSS". ReDim Preserve keeps one spare slot after the last index filled.
            Dim protocoleControl(0) As Boolean

            i = 0
            Do
                Chaine.Value = Space(255)
                section = "PROTOCOLE" & CStr(i)
                ' Reads PROTOCOLE0, PROTOCOLE1 and so on, and stops at the first section whose
                ' NomLib has fewer than 3 characters, including a missing one.
                ntrouve = GetPrivateProfileString(section, "NomLib", "", Chaine.Value, 255, libini)
                If ntrouve < 3 Then Exit Do
                ReDim Preserve protocoleControl(i + 1)
                protocoleControl(i) = IIf(Left(Chaine.Value, 3) = "PSS", False, True)
                i = i + 1
            Loop

            i = 0
            Do
                Chaine.Value = Space(255)
                ' Channels are numbered from 1 (CANAL1, CANAL2 and so on); the loop stops at the
                ' first channel without a Protocole key.
                section = "CANAL" & CStr(i + 1)
                ntrouve = GetPrivateProfileString(section, "Protocole", "", Chaine.Value, 255, libini)
                If ntrouve = 0 Then Exit Do
                ' on saute les lecteurs poche sans carte par defaut
                skip = False
                ' The Protocole value is converted to a number and used as an index into
                ' protocoleControl; a non-numeric or out-of-range value throws into the outer
                ' Catch, and the defaults then apply.
                If protocoleControl(CShort(Left(Chaine.Value, ntrouve))) Then
                    ' on controle les caracteristiques du canal a poche pour eviter de renvoyer un faux positif dans iniPocheSansCarte
                    section = "CANAL" & CStr(i + 1)

                    ' On a non-PSS channel, the Caracteristiques value is the result: the first
                    ' such channel gives CPS and the second gives Vitale, which ends the scan.
                    ntrouve = GetPrivateProfileString(section, "Caracteristiques", "", Chaine.Value, 255, libini)

                    If defaultCPS = "" Then
                        defaultCPS = Left(Chaine.Value, ntrouve)
                    Else
                        defaultVitale = Left(Chaine.Value, ntrouve)
                        Exit Do
                    End If

                Else

                    ' A PSS channel gives both readers at once, from its .PAD1.LAD1 and .PAD1.LAD2
                    ' keys, and overwrites any CPS taken from an earlier channel.
                    section = "CANAL" & CStr(i + 1)
                    Defaut = ".PAD1.LAD1"
                    ntrouve = GetPrivateProfileString(section, Defaut, "", Chaine.Value, 255, libini)
                    defaultCPS = Left(Chaine.Value, ntrouve)

                    section = "CANAL" & CStr(i + 1)
                    Defaut = ".PAD1.LAD2"
                    ntrouve = GetPrivateProfileString(section, Defaut, "", Chaine.Value, 255, libini)
                    defaultVitale = Left(Chaine.Value, ntrouve)
                    Exit Do
                End If
                i += 1
            Loop

        Catch ex As Exception

        End Try
        ' Fallback names used when neither the reader list nor the INI file gave a value.
        If defaultCPS = "" Then defaultCPS = "CPS"
        If defaultVitale = "" Then defaultVitale = "Log_SV"
    End Sub

    ''' <summary>
    ''' Returns True only when the factory reports the blank card status for g_resVitale; compteur
    ''' is passed through to the factory call.
    ''' </summary>
    Public Function initialiser_carte_vitale(g_resVitale As String, ByRef compteur As Integer) As Boolean
        '
        ' initialisation de la carte vitale (nécessaire à cause de TLSI pour récupérer le compteur)
        '
        Try
            If factory Is Nothing Then factory = New TLSi_AssertionLibrary.AssertionFactory
            Dim statut As TLSi_AssertionLibrary2.NFCReader.Statut_Lecteur = factory.initialiserCarteVitale(g_resVitale, compteur)
            If statut = TLSi_AssertionLibrary2.NFCReader.Statut_Lecteur.CARTE_VITALE_VIERGE Then
                ' carte vierge
                Return True
            Else
                '
                ' erreur de lecture
                '
                Return False
            End If
        Catch ex As Exception
            ' Errors are shown to the user and reported as False, the same result as a read error.
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resolves the reader channel ids with getCanal, then has the factory prepare the CPS
    ''' signature with the PIN. Errors are logged and not rethrown.
    ''' </summary>
    Public Sub lireCartePS_Internal(g_cps As String, g_resVitale As String, code_porteur As String)
        Try
            If factory Is Nothing Then factory = New TLSi_AssertionLibrary.AssertionFactory

            If InfosLecteurGalss.getCanal(structures_publiques_generales.tcecini, False, g_cps, g_resVitale) Then
                factory.initialize_cps_signature(g_cps, g_resVitale,
                                                 InfosLecteurGalss.canal_cps_id, InfosLecteurGalss.canal_vitale_id, code_porteur)
            End If

            ' Runs even when getCanal fails, so the next service initialization always rebuilds
            ' its callback and attributes after a card read.
            attributs_initialises = False
        Catch ex As TLSi_AssertionLibrary.AssertionException
            ' Appends one semicolon-separated line (date, time, REQUETE, ERR, message) to the log
            ' file under the application's TLSI folder.
            Dim monLog As String = Format(Now(), "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" + ex.Message + " details : " + ex.ToString() + vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiADR.log", monLog, True)
            ' The user is asked to reinsert the card only for this exact message; other assertion
            ' errors are only logged.
            If ex.Message = "Slot CPS invalide" Then
                MessageBox.Show("Erreur de lecture de la carte CPS sur " + g_cps + vbCrLf + vbCrLf +
                    "Veuillez enlevez et remettre la carte CPS du lecteur" + vbCrLf + vbCrLf + "Puis appuyez sur " + Chr(34) + "OK" + Chr(34))
            End If

        Catch ex As Exception
            ' Same log line for every other exception type, with no message box.
            Dim monLog As String = Format(Now(), "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" + ex.Message + " details : " + ex.ToString() + vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiADR.log", monLog, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reports the correct verification status while no factory exists yet, that is before any card
    ''' read or service initialization.
    ''' </summary>
    Public Function getCPS_Status() As TLSi_AssertionLibrary.AssertionFactory.CPS_Status

        If factory Is Nothing Then
            Return TLSi_AssertionLibrary.AssertionFactory.CPS_Status.VERIFICATION_CORRECTE
        Else
            Return factory.CpsStatus()
        End If
    End Function

    ''' <summary>
    ''' Has the three-string signature the factory expects for its reread callback and is assigned
    ''' to it in common_service_initialization; it forwards to FISISV_LireCartePS.
    ''' </summary>
    Public Sub lire_carte_ps_pour_callback(ByVal cpsResource As String, ByVal vitaleResource As String, ByVal codePin As String)
        FISISV_LireCartePS(cpsResource, vitaleResource, codePin)
    End Sub

    ''' <summary>
    ''' Returns False only when the factory cannot build the assertions; any exception is rethrown
    ''' after the mutex is released. The endpoint behavior collection is keyed by type, so calling
    ''' this twice on the same endpoint makes the second Add throw.
    ''' </summary>
    Public Function common_service_initialization(ByRef endPoint As ServiceEndpoint, useVitale As Boolean,
                                                  ByVal identifiant_Type As String, ByVal code_specialite As String,
                                                  ByVal cps_id As String, ByVal vitale_id As String, ByVal compteur As Integer,
                                                  g_cps As String, g_resVitale As String) As Boolean

        ' synchronisation des timestamps de SAML et de l'enveloppe BAM
        TLSi_AssertionLibrary.AssertionFactory.tempsGenerationAdr = DateTime.Now()
        ' The UTC value is derived from the local value just stored, so both timestamps denote the
        ' same instant; createContexteLPS uses the UTC one and Create_Bam the local one.
        TLSi_AssertionLibrary.AssertionFactory.tempsGenerationAdrUTC = TLSi_AssertionLibrary.AssertionFactory.tempsGenerationAdr.ToUniversalTime()
        '
        ' Synchronisation
        '
        mutexTLSI.WaitOne()
        ' Every exit below releases the mutex: the False return, the normal return and the Catch
        ' before it rethrows.
        Try

            Dim ss As String = ""

            '
            ' on positionne l'URL à ameli de qualif ou à ameli de production (URL fixe dans la soap fault)
            '
            If encoursagrement = 1 Or carte_de_test Then
                ss = "https://qualiflps.services-ps.ameli.fr/lps"
            Else

                ss = "https://services-ps.ameli.fr/lps"
            End If
            ' general/urlTeleservices, when set in the ini, replaces both addresses.
            Dim urlReglage As String = Space(255), lu As Integer = GetPrivateProfileString("general", "urlTeleservices", "", urlReglage, 255, tcecini)
            ' lu is the number of characters copied, so only that prefix of the 255-character
            ' buffer becomes the address.
            If lu > 0 Then ss = Left(urlReglage, lu)
            endPoint.Address = New EndpointAddress(ss)

            If factory Is Nothing Then factory = New TLSi_AssertionLibrary.AssertionFactory

            ' Done once per card read: the callback, the signature flag and the attribute
            ' statement stay on the shared factory until lireCartePS_Internal clears the flag.
            If Not attributs_initialises Then
                ' pointeur de fonction pour obliger la relecture de la carte PS pour la signature RGS de la softcard par l'instanciation de factory dans le constructeur de MessageInspector
                factory.relectureCartePsCallbackPtr = AddressOf lire_carte_ps_pour_callback
                factory.avecSignatureVitale = False

                ' ajouter les attributes supplementaires si necessaires
                Dim attribut_Code_Type As TLSi_AssertionLibrary.SamlAttribute
                attribut_Code_Type = New TLSi_AssertionLibrary.SamlAttribute("identifiantFacturation", identifiant_Type)
                Dim attribut_Code_specialite As TLSi_AssertionLibrary.SamlAttribute
                ' The specialty attribute is the constant "80"; only the billing identifier is
                ' taken from the arguments.
                attribut_Code_specialite = New TLSi_AssertionLibrary.SamlAttribute("codeSpecialiteAMO", "80")
                ' A new statement replaces the old one, so attributes do not build up over
                ' repeated initializations.
                factory.AttributeStatementPS = New TLSi_AssertionLibrary.SamlAttributeStatement
                factory.AttributeStatementPS.addAttribute(attribut_Code_Type)
                factory.AttributeStatementPS.addAttribute(attribut_Code_specialite)

                attributs_initialises = True
            End If

            ' When getCanal fails, no assertions are prepared here, and the inspector is still
            ' attached with the factory in its current state.
            If InfosLecteurGalss.getCanal(structures_publiques_generales.tcecini, False, g_cps, g_resVitale) Then
                If Not factory.initialize_assertions(False, cps_id, vitale_id, compteur, useVitale, g_cps, g_resVitale,
                                                      InfosLecteurGalss.canal_cps_id, InfosLecteurGalss.canal_vitale_id,
                                                      TLSi_AssertionLibrary.AssertionFactory.CPS_Status.VERIFICATION_CORRECTE) Then
                    ' The endpoint address is already set at this point but no inspector has been
                    ' added.
                    mutexTLSI.ReleaseMutex()
                    Return False
                End If
            End If

            ' Each inspector shares the single module-level factory.
            Dim monMessageInspector = New MessageInspector(factory, useVitale)
            endPoint.Behaviors.Add(monMessageInspector)

            mutexTLSI.ReleaseMutex()

            Return True
        Catch ex As Exception
            mutexTLSI.ReleaseMutex()
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Produces "uuid:" followed by a new GUID in its default hyphenated form.
    ''' </summary>
    Public Function createMessageID() As AttributedURIType
        createMessageID = New AttributedURIType
        createMessageID.Value = "uuid:" & System.Guid.NewGuid.ToString
    End Function

    Public Function createContexteLPS(Emetteur As String, Nom As String, IDAM As String, VersionAgrement As String, Optional VersionProd As String = "") As ContexteLPS
        createContexteLPS = New ContexteLPS

        createContexteLPS.Emetteur = Emetteur

        ' Uses the UTC instant stored by common_service_initialization or refresh_dateCxt, so it
        ' must run after one of them.
        Dim tempo As DateTime = TLSi_AssertionLibrary.AssertionFactory.tempsGenerationAdrUTC
        ' Formats and parses back with the same pattern, so the value keeps nothing finer than
        ' milliseconds.
        tempo = DateTime.ParseExact(tempo.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)
        createContexteLPS.Temps = tempo

        createContexteLPS.Id = System.Guid.NewGuid.ToString
        createContexteLPS.Version = "01_00"
        createContexteLPS.Nature = "CTXLPS"
        createContexteLPS.LPS = New LOGICIEL
        createContexteLPS.LPS.IDAM = New IdentiteStringRef
        createContexteLPS.LPS.IDAM.R = "4"
        createContexteLPS.LPS.IDAM.Value = IDAM
        createContexteLPS.LPS.Version = VersionAgrement
        ' For Nom "X" and VersionProd "2" the name becomes "urn:lps:X:2"; without VersionProd, Nom
        ' is used unchanged.
        If VersionProd <> "" Then
            createContexteLPS.LPS.Nom = "urn:lps:" & Nom & ":" & VersionProd
        Else
            createContexteLPS.LPS.Nom = Nom
        End If
        createContexteLPS.LPS.Instance = numerodinstancelps
    End Function

    ''' <summary>
    ''' Builds the coverage header from the module fields filled by initialiserServiceDeStructure,
    ''' stamped with the local time stored on the factory.
    ''' </summary>
    Public Function Create_Bam(cps_id As String) As ContexteBAM
        Create_Bam = New ContexteBAM

        Create_Bam.Version = "01_02"
        Create_Bam.Id = Guid.NewGuid.ToString
        Create_Bam.Temps = TLSi_AssertionLibrary.AssertionFactory.tempsGenerationAdr
        Create_Bam.Emetteur = cps_id
        Create_Bam.COUVERTURE = New Couverture

        Create_Bam.COUVERTURE.GrandRegime = code_Regime

        Try
            If code_Caisse IsNot Nothing Then
                ' Organisme is set only for a non-empty numeric value above zero, as the original
                ' text: "000" is left out and "011" is sent as "011".
                If code_Caisse.Length > 0 And IsNumeric(code_Caisse) Then If Convert.ToInt32(code_Caisse) > 0 Then Create_Bam.COUVERTURE.Organisme = code_Caisse
            End If
        Catch
        End Try

        Try
            If code_Centre IsNot Nothing Then
                ' Same rule as the caisse code: "000" is left out, and a value too large for Int32
                ' leaves CodeCentre unset.
                If code_Centre.Length > 0 And IsNumeric(code_Centre) Then If Convert.ToInt32(code_Centre) > 0 Then Create_Bam.COUVERTURE.CodeCentre = code_Centre
            End If
        Catch
        End Try

        Create_Bam.COUVERTURE.ASSURE = New Assure
        Create_Bam.COUVERTURE.ASSURE.Id = New NIR
        Create_Bam.COUVERTURE.ASSURE.Id.Num = NIR_Assure
        Create_Bam.COUVERTURE.ASSURE.Id.Cle = cle_NIR_Assure

        Create_Bam.COUVERTURE.BENEFICIAIRE = New Beneficiaire
        ' date_Naissance is read as YYYYMMDD..., for example "19800115000000" gives "1980-01-15",
        ' which matches the form built in initialiserStructureTeleservice.
        Create_Bam.COUVERTURE.BENEFICIAIRE.DateNai = getDateText_YYYY_MM_DD_FromXMLDate(date_Naissance)
        Create_Bam.COUVERTURE.BENEFICIAIRE.Rang = rang

        ' In Visual Basic, Nothing compares equal to "", so an unset beneficiary NIR also leaves
        ' out the whole Nir block.
        If NIR_Beneficiaire <> "" Then
            Create_Bam.COUVERTURE.BENEFICIAIRE.Nir = New NIRCertifie
            Create_Bam.COUVERTURE.BENEFICIAIRE.Nir.Num = NIR_Beneficiaire
            Create_Bam.COUVERTURE.BENEFICIAIRE.Nir.Cle = cle_NIR_Beneficiaire
            '
            ' date de certification du NIR beneficiaire
            '
            If date_Certification_NIR = Nothing Then date_Certification_NIR = ""
            If date_Certification_NIR.Length = 0 Then
                ' The Specified flag tells the XML serializer whether to write DateCertification;
                ' False leaves the element out.
                Create_Bam.COUVERTURE.BENEFICIAIRE.Nir.DateCertificationSpecified = False
            Else
                ' For "20150301" this gives CDate("2015-03-01"); a value that cannot form a date
                ' throws out of Create_Bam.
                Create_Bam.COUVERTURE.BENEFICIAIRE.Nir.DateCertification = CDate(Mid(date_Certification_NIR, 1, 4) + "-" + Mid(date_Certification_NIR, 5, 2) + "-" + Mid(date_Certification_NIR, 7, 2))
                Create_Bam.COUVERTURE.BENEFICIAIRE.Nir.DateCertificationSpecified = True
            End If

        End If
    End Function

    ''' <summary>
    '''  mis à jour de l'heure de generation des SAML et de l'enveloppe BAM suivant le Temps Universel Coordonné et l'heure locale
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub refresh_dateCxt()
        ' Unlike common_service_initialization, this reads the clock twice, so the local and UTC
        ' values can differ by a few ticks.
        TLSi_AssertionLibrary.AssertionFactory.tempsGenerationAdr = DateTime.Now()
        TLSi_AssertionLibrary.AssertionFactory.tempsGenerationAdrUTC = DateTime.UtcNow()
    End Sub

    ''' <summary>
    ''' Rearranges DD/MM/YYYY text, for example "15/01/1980" gives "1980-01-15".
    ''' </summary>
    Public Function getDateText_YYYY_MM_DD_From_DD_MM_YYYY(xmlDate As String) As String
        getDateText_YYYY_MM_DD_From_DD_MM_YYYY = Mid(xmlDate, 7, 4) + "-" + Mid(xmlDate, 4, 2) + "-" + Mid(xmlDate, 1, 2)
    End Function

    ''' <summary>
    ''' Takes the first eight characters as YYYYMMDD, for example "19800115000000" gives
    ''' "1980-01-15"; anything after them is ignored.
    ''' </summary>
    Public Function getDateText_YYYY_MM_DD_FromXMLDate(xmlDate As String) As String
        getDateText_YYYY_MM_DD_FromXMLDate = Mid(xmlDate, 1, 4) + "-" + Mid(xmlDate, 5, 2) + "-" + Mid(xmlDate, 7, 2)
    End Function
    ''' <summary>
    ''' lit une carte PS insérée dans le lecteur correspondant à l'utilisateur
    ''' </summary>
    ''' <param name="g_cps"></param>
    ''' <param name="g_resVitale"></param>
    ''' <param name="code_porteur"></param>
    ''' <remarks></remarks>
    Public Sub lireCartePS(g_cps As String, g_resVitale As String, code_porteur As String)
        ' The PIN must be exactly four characters that IsNumeric accepts; otherwise the card is
        ' not read and the caller is not told.
        If code_porteur.Length <> 4 Or Not IsNumeric(code_porteur) Then
            Return
        End If
        Try
            lireCartePS_Internal(g_cps, g_resVitale, code_porteur)
        Catch ex As Exception
            Dim msg As String
            If ex.InnerException Is Nothing Then
                msg = "exception dans lireCartePS: " & ex.Message & " " & ex.StackTrace
            Else
                msg = "exception dans lireCartePS : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
            End If
            ' Failures go to the log only; the caller gets no result either way.
            Log(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts the cached assertion file only if it loads, its root has a parseable IssueInstant
    ''' less than an hour old, and its first Subject's first child node carries cps_id.
    ''' </summary>
    Public Function isAssertionPsValide(cps_id As String) As Boolean

        Dim docAssertion As New XmlDocument
        Dim fileName As String = My.Application.Info.DirectoryPath() + ("\TLSI\assertionPS.xml")


        ' verification que l'assertion n'est pas perimee
        If Not File.Exists(fileName) Then
            Return False
        Else
            Try
                docAssertion.Load(fileName)
            Catch ex As Exception
                Return False
            End Try

            If docAssertion.DocumentElement Is Nothing Then
                Return False
            End If

            Dim dateText As String
            If Not docAssertion.DocumentElement.HasAttribute("IssueInstant") Then
                Return False
            End If

            dateText = docAssertion.DocumentElement.GetAttribute("IssueInstant")
            If Not IsDate(dateText) Then
                Return False
            End If

            ' A time without an offset is taken as UTC, and any time is converted to UTC. For an
            ' IssueInstant of 10:00Z the file is valid until 11:00Z and rejected at 11:00:01Z.
            Dim dateIssueInstant As DateTime = DateTime.Parse(dateText, System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.AdjustToUniversal Or System.Globalization.DateTimeStyles.AssumeUniversal)
            If dateIssueInstant.AddSeconds(DELAI_VALIDITE_ASSERTION_PS).CompareTo(DateTime.UtcNow()) < 0 Then
                Return False
            End If

            ' GetElementsByTagName matches the full tag name as written, so only an element
            ' written exactly "Subject" is found.
            Dim elements As XmlNodeList = docAssertion.DocumentElement.GetElementsByTagName("Subject")
            If elements.Count = 0 Then
                Return False
            End If
            Dim subject As XmlNode = elements.Item(0)
            Dim childrens As XmlNodeList = subject.ChildNodes
            If childrens.Count = 0 Then
                Return False
            End If


            ' A node's Value is its text only for a text node; an element node has no Value, so a
            ' first child that is an element fails this test for any non-empty cps_id.
            If cps_id <> childrens.Item(0).Value Then
                Return False
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Copies the structure into the module fields used by Create_Bam, and reads the professional
    ''' card's identity from bloc1cps and the current situcps entry.
    ''' </summary>
    Public Sub initialiserServiceDeStructure(parametresService As appelTeleserviceStructure)

        numserie = parametresService.numserie_vitale

        NIR_Assure = parametresService.nirAssure
        nom_patronymique = parametresService.nom_patro
        nom_usuel = parametresService.nom_usuel
        cle_NIR_Assure = parametresService.cle_nir_assure
        code_Regime = parametresService.regime
        code_Caisse = parametresService.code_caisse
        code_Centre = parametresService.code_centre
        NIR_Beneficiaire = parametresService.nir_beneficiaire
        cle_NIR_Beneficiaire = parametresService.cle_nir_beneficiaire
        date_Certification_NIR = parametresService.date_certification
        date_Naissance = parametresService.dateNaissance
        rang = parametresService.rang
        type_Id_National = bloc1cps.Fields(1)
        id_National = bloc1cps.Fields(2)
        ' Nothing here sets carte_de_test back to False, so after one id beginning "99" later
        ' initializations keep using the qualification address.
        If Left(id_National, 2) = "99" Then carte_de_test = True
        cle_Id_National = bloc1cps.Fields(3)
        identifiant_Type = situcps(situec).Fields(8)
        cle_Identifiant_Type = situcps(situec).Fields(9)

    End Sub

    ''' <summary>
    ''' Reads the card data for beneficiary index benec. Any exception is swallowed and the
    ''' structure is returned with only the fields set before the failure.
    ''' </summary>
    Public Function initialiserStructureTeleservice(benec As Integer, Optional useVitale As Boolean = True) As appelTeleserviceStructure
        initialiserStructureTeleservice = New appelTeleserviceStructure
        Try
            initialiserStructureTeleservice.nirAssure = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
            initialiserStructureTeleservice.nom_usuel = VITALE.benef(benec).Fields(VITALE_NOM_USUEL)
            initialiserStructureTeleservice.nom_patro = VITALE.benef(benec).Fields(VITALE_NOM_PATRO)
            initialiserStructureTeleservice.cle_nir_assure = VITALE.assure.Fields(VITALE_CLE_MATRICULE)
            initialiserStructureTeleservice.dateNaissance = VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE)

            If initialiserStructureTeleservice.dateNaissance.Contains("/") Then
                ' DD/MM/YYYY becomes YYYYMMDD followed by six zeros, for example "15/01/1980"
                ' gives "19800115000000"; Create_Bam then uses the first eight characters.
                initialiserStructureTeleservice.dateNaissance = Mid(initialiserStructureTeleservice.dateNaissance, 7, 4) + Mid(initialiserStructureTeleservice.dateNaissance, 4, 2) + Mid(initialiserStructureTeleservice.dateNaissance, 1, 2) + "000000"
            End If
            initialiserStructureTeleservice.regime = VITALE.assure.Fields(VITALE_CODE_REGIME)
            initialiserStructureTeleservice.code_caisse = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
            initialiserStructureTeleservice.code_centre = VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)
            initialiserStructureTeleservice.rang = VITALE.benef(benec).Fields(VITALE_RANG_GEMELLAIRE)
            initialiserStructureTeleservice.useVitale = useVitale
            initialiserStructureTeleservice.numserie_vitale = VITALE.assure.Fields(VITALE_NUMERO_SERIE)

            initialiserStructureTeleservice.nir_beneficiaire = VITALE.benef(benec).Fields(VITALE_NIR_CERTIFIE)
            ' Replaces Nothing with "" so that later length checks on this field do not fail.
            If initialiserStructureTeleservice.nir_beneficiaire Is Nothing Then initialiserStructureTeleservice.nir_beneficiaire = ""
            initialiserStructureTeleservice.cle_nir_beneficiaire = VITALE.benef(benec).Fields(VITALE_CLE_NIR_CERTIFIE)
            ' With useVitale the certification date is always empty, so Create_Bam leaves the date
            ' out.
            If useVitale Then
                initialiserStructureTeleservice.date_certification = ""
            Else
                initialiserStructureTeleservice.date_certification = VITALE.benef(benec).Fields(VITALE_DATE_NIR_CERTIFIE)
                If IsNumeric(initialiserStructureTeleservice.date_certification) Then
                    Try
                        ' An all-zero numeric date such as "00000000" counts as absent; a digit
                        ' string too long for Int64 throws and is also cleared.
                        If Convert.ToInt64(initialiserStructureTeleservice.date_certification) = 0 Then
                            initialiserStructureTeleservice.date_certification = ""
                        End If
                    Catch ex As Exception
                        initialiserStructureTeleservice.date_certification = ""
                    End Try
                End If
            End If
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Releases the mutex from outside common_service_initialization; the call fails, and the error
    ''' is swallowed, when the calling thread does not own it.
    ''' </summary>
    Public Sub release_tlsi_mutex()
        Try

            mutexTLSI.ReleaseMutex()
        Catch ex As Exception

        End Try
    End Sub


End Module
