''' <summary>
''' Binds the program to FISISV32.DLL through Declare statements grouped by area: data blocks,
''' compression and CRC, library start and stop, reference tables, telemedicine services, the reader
''' terminal, card reading, invoice batches, message transport and invoice formatting. It also turns
''' the integer codes those calls return into French messages. TrapSSVError builds the text for a
''' code from a fixed table or from its hexadecimal prefix, passes it to Log and stores it in
''' SSV_LibelleDerniereErreur. It may also show the text in a message box and append it to
''' FISIsv32.log under fisisvdossierlog. LibererResourcesAvantFermeture stops the library through
''' FISISV_TermLIB when the host closes.
''' </summary>
Public Module Fisisv32


#Region "Variables Gloables"
    ''' <summary>
    ''' Holds the text of the last message built by TrapSSVError, whether or not the box was shown.
    ''' The two pass-through codes, CPA_NO_OP and -99, return before this is written, so the
    ''' previous text stays. A caller reading this after a call should check the returned code
    ''' first, or it may see an older message.
    ''' </summary>
    Public SSV_LibelleDerniereErreur As String
    ''' <summary>
    ''' Folder that TrapSSVError writes FISIsv32.log into. It is given without a trailing backslash
    ''' because the code appends one. When it is empty or Nothing (both compare equal to "" in VB),
    ''' the log goes to the root of drive C instead.
    ''' </summary>
    Public fisisvdossierlog As String
#End Region

#Region "Déclarations API"
'------------------ TEST DE COMMUNICATION ------------------
    Declare Function FISISV_Test Lib "FISISV32.DLL" (ByVal b As Boolean) As Integer

'------------------ FONCTIONS : Fichier ConversionDonnees -------------
    '       FISISV_DATABLOC_Creer
    Declare Function FISISV_DATABLOC_Creer Lib "FISISV32.DLL" (ByVal lTypeStructure As Integer) As Integer
    '       FISISV_DATABLOC_AjouterChamp
    Declare Function FISISV_DATABLOC_AjouterChamp Lib "FISISV32.DLL" (ByVal pChamp As String) As Integer

    ''' <summary>
    ''' Binary counterpart of FISISV_DATABLOC_AjouterChamp. Besides the field string it takes
    ''' lLongChamp, so the caller states the field's byte count alongside its content. The count and
    ''' the content passed must agree.
    ''' </summary>
    Declare Function FISISV_DATABLOC_AjouterChampBinaire Lib "FISISV32.DLL" (ByVal pChamp As String, ByVal lLongChamp As Integer) As Integer
    '       FISISV_DATABLOC_RecupererBufferSSV
    Declare Function FISISV_DATABLOC_RecupererBufferSSV Lib "FISISV32.DLL" (ByVal pbuf As String, ByVal lbuf As Integer) As Integer
    '       FISISV_DATABLOC_RecupererBufferVB
    Declare Function FISISV_DATABLOC_RecupererBufferVB Lib "FISISV32.DLL" (ByVal pbuf As String, ByVal lbuf As Integer) As Integer
    '       FISISV_DATABLOC_ChargerBufferSSV
    Declare Function FISISV_DATABLOC_ChargerBufferSSV Lib "FISISV32.DLL" (ByVal pbuf As String) As Integer

'------------------ FONCTIONS : Fichier Outils -------------





    '       FISISV_ZLIB_Decompresser_GZIP
    Declare Function FISISV_ZLIB_Decompresser_GZIP Lib "FISISV32.DLL" (ByVal pZipFile As String) As Integer

    ' FISISV_ZLIB_Compresser_ZIP
    Declare Function FISISV_ZLIB_Compresser_ZIP Lib "FISISV32.DLL" (ByVal pFile As String, ByVal pZipFile As String) As Integer

    ' FISISV_ZLIB_Decompresser_ZIP 
    Declare Function FISISV_ZLIB_Decompresser_ZIP Lib "FISISV32.DLL" (ByVal pZipFile As String, ByVal pFile As String) As Integer

    '       FISISV_CalculCRCFichier
    Declare Function FISISV_CalculCRCFichier Lib "FISISV32.DLL" (ByVal pFile As String) As Integer

'------------------ FONCTIONS : Fichier ReferentielElectronique -------------
    '       FISISV_InitLIB
    Declare Function FISISV_InitLIB Lib "FISISV32.DLL" () As Integer

    ''' <summary>
    ''' Shutdown entry carrying the SSV prefix, declared apart from FISISV_TermLIB just below.
    ''' Within this module only FISISV_TermLIB is called, from LibererResourcesAvantFermeture, so
    ''' this one is used only if another part of the program calls it.
    ''' </summary>
    Declare Function FISISV_SSV_TermLIB Lib "FISISV32.DLL" () As Integer

    ''' <summary>
    ''' Shutdown entry called by LibererResourcesAvantFermeture at host close. Its return value is
    ''' discarded there, so a failure at that point never goes through TrapSSVError and leaves no
    ''' message or log line.
    ''' </summary>
    Declare Function FISISV_TermLIB Lib "FISISV32.DLL" () As Integer

    ''' <summary>
    ''' Start-up entry for the reference-table group. Unlike FISISV_InitLIB and FISISV_STS_InitLIB,
    ''' it takes an integer convention argument, passed by value straight to the library.
    ''' TrapSSVError holds texts for SRTE_ALREADY_INITTED and SRTE_STS_ALREADY_INITTED, which is
    ''' where a repeated start-up would be described to the user.
    ''' </summary>
    Declare Function FISISV_SRT_InitLIB Lib "FISISV32.DLL" (ByVal convention As Integer) As Integer
    '       FISISV_SRT_TermLIB
    Declare Function FISISV_SRT_TermLIB Lib "FISISV32.DLL" () As Integer
    '       FISISV_SRT_LireVersion
    Declare Function FISISV_SRT_LireVersion Lib "FISISV32.DLL" () As Integer
    '       FISISV_SRT_SauvegarderReferentiel
    Declare Function FISISV_SRT_SauvegarderReferentiel Lib "FISISV32.DLL" (ByVal pCommentaire As String) As Integer
    '       FISISV_SRT_RechercherParMotCle
    Declare Function FISISV_SRT_RechercherParMotCle Lib "FISISV32.DLL" (ByVal pMotCle As String, ByVal lCadreRecherche As Integer) As Integer
    '       FISISV_SRT_RechercherParFiltre
    Declare Function FISISV_SRT_RechercherParFiltre Lib "FISISV32.DLL" (ByVal pFiltre As String) As Integer
    '       FISISV_SRT_CommencerZoneEntree
    Declare Function FISISV_SRT_CommencerZoneEntree Lib "FISISV32.DLL" () As Integer
    '       FISISV_SRT_CompleterZoneEntree
    Declare Function FISISV_SRT_CompleterZoneEntree Lib "FISISV32.DLL" (ByVal pBloc As String, ByVal pBlocLen As Integer) As Integer
    '       FISISV_SRT_AfficherZoneEntree

    Declare Function FISISV_SRT_AfficherZoneEntree Lib "FISISV32.DLL" () As Integer

    '       FISISV_SRT_ConsulterDonnee
    Declare Function FISISV_SRT_ConsulterDonnee Lib "FISISV32.DLL" (ByVal pIdentifiant As String, ByVal pDateReferenceAAAAMMJJ As String) As Integer

    '       FISISV_SRT_ModifierDonnee
    Declare Function FISISV_SRT_ModifierDonnee Lib "FISISV32.DLL" (ByVal pIdentifiant As String, ByVal pDateEffetAAAAMMJJ As String) As Integer

    '       FISISV_SRT_AnnulerModification

    Declare Function FISISV_SRT_AnnulerModification Lib "FISISV32.DLL" (ByVal pIdentifiant As String) As Integer
    '       FISISV_SRT_ControlerDonnees
    Declare Function FISISV_SRT_ControlerDonnees Lib "FISISV32.DLL" (ByVal pIdentifiant As String, ByVal pDateReferenceAAAAMMJJ As String) As Integer
    '       FISISV_SRT_AppliquerRegle
    Declare Function FISISV_SRT_AppliquerRegle Lib "FISISV32.DLL" (ByVal pIdentifiant As String) As Integer
    '       FISISV_SRT_ControleComplet
    Declare Function FISISV_SRT_ControleComplet Lib "FISISV32.DLL" () As Integer

'------------------ FONCTIONS : Fichier ServicesTelemedecine -------------
    '       FISISV_STS_InitLIB
    Declare Function FISISV_STS_InitLIB Lib "FISISV32.DLL" () As Integer

    '       FISISV_STS_TermLIB
    Declare Function FISISV_STS_TermLIB Lib "FISISV32.DLL" () As Integer

    '       FISISV_STS_LireVersion
    Declare Function FISISV_STS_LireVersion Lib "FISISV32.DLL" () As Integer
    '       FISISV_STS_CommencerZoneEntree
    Declare Function FISISV_STS_CommencerZoneEntree Lib "FISISV32.DLL" () As Integer
    '       FISISV_STS_CompleterZoneEntree
    Declare Function FISISV_STS_CompleterZoneEntree Lib "FISISV32.DLL" (ByVal pBloc As String, ByVal pBlocLen As Integer) As Integer
    '       FISISV_STS_AfficherZoneEntree

    Declare Function FISISV_STS_AfficherZoneEntree Lib "FISISV32.DLL" () As Integer

    '       FISISV_STS_Assistance
    Declare Function FISISV_STS_Assistance Lib "FISISV32.DLL" (ByVal pMotifAppel As String, ByVal lPorteeAppel As Integer) As Integer
    '       FISISV_STS_Tarification
    Declare Function FISISV_STS_Tarification Lib "FISISV32.DLL" (ByVal pMotifAppel As String) As Integer


'------------------ FONCTIONS : Fichier TerminalLogicielActivite -------------
    '       FISISV_TLA_IdentifierTLA
    Declare Function FISISV_TLA_IdentifierTLA Lib "FISISV32.DLL" (ByVal pResLecteur As String, ByVal pNumVersionCDC As String) As Integer

    '       FISISV_TLA_DechargerFseTLA
    Declare Function FISISV_TLA_DechargerFseTLA Lib "FISISV32.DLL" (ByVal pResCPS As String, ByVal pResLecteur As String, ByVal pCodePorteur As String, ByVal pNumFacturation As String) As Integer

    ''' <summary>
    ''' Same four string arguments as FISISV_TLA_DechargerFseTLA just above: CPS resource, reader
    ''' resource, holder code and billing number. The two declarations differ only in the DLL entry
    ''' name they bind to, so which one runs is decided entirely by the caller.
    ''' </summary>
    Declare Function FISISV_TLA_DechargerFseTLA_NC Lib "FISISV32.DLL" (ByVal pResCPS As String, ByVal pResLecteur As String, ByVal pCodePorteur As String, ByVal pNumFacturation As String) As Integer

    '       FISISV_TLA_DechargerBeneficiaires
    Declare Function FISISV_TLA_DechargerBeneficiaires Lib "FISISV32.DLL" (ByVal pResCPS As String, ByVal pResLecteur As String, ByVal pCodePorteur As String, ByVal pNumFacturation As String) As Integer

    '       FISISV_TLA_EffacerTLA
    Declare Function FISISV_TLA_EffacerTLA Lib "FISISV32.DLL" (ByVal pResCPS As String, ByVal pResLecteur As String, ByVal pCodePorteur As String, ByVal pNumFacturation As String, ByVal pTypeDonnees As String) As Integer

    '       FISISV_TLA_CommencerZoneEntree
    Declare Function FISISV_TLA_CommencerZoneEntree Lib "FISISV32.DLL" () As Integer
    '       FISISV_TLA_CompleterZoneEntree
    Declare Function FISISV_TLA_CompleterZoneEntree Lib "FISISV32.DLL" (ByVal pBloc As String, ByVal pBlocLen As Integer) As Integer

    '       FISISV_TLA_ChargerDonneesTLA
    Declare Function FISISV_TLA_ChargerDonneesTLA Lib "FISISV32.DLL" (ByVal pResLecteur As String) As Integer

    ''' <summary>
    ''' Takes only the reader resource and the billing number. The paired
    ''' FISISV_TLA_DechargerFacturesPdT below also needs the CPS resource and the holder code, so
    ''' the two cannot be called with the same argument list.
    ''' </summary>
    Declare Function FISISV_TLA_ChargerFacturesPdT Lib "FISISV32.DLL" (ByVal pResLecteur As String, ByVal pNumFacturation As String) As Integer

    '       FISISV_TLA_DechargerFacturesPdT
    Declare Function FISISV_TLA_DechargerFacturesPdT Lib "FISISV32.DLL" (ByVal pResCPS As String, ByVal pResLecteur As String, ByVal pCodePorteur As String, ByVal pNumFacturation As String) As Integer

    '       FISISV_TLA_TraduireFSE
    Declare Function FISISV_TLA_TraduireFSE Lib "FISISV32.DLL" () As Integer

    '       FISISV_TLA_SecuriserFacture
    Declare Function FISISV_TLA_SecuriserFacture Lib "FISISV32.DLL" (ByVal pResCPS As String, ByVal pResLecteur As String, ByVal pCodePorteur As String, ByVal pNoLogSituation As String, ByVal pNumFacturation As String) As Integer

'------------------ FONCTIONS : Fichier NavigationVitale -------------
    '       FISISV_TerminerFSE
    Declare Function FISISV_TerminerFSE Lib "FISISV32.DLL" (ByVal pLecteurCPS As String, ByVal pLecteurVIT As String, ByVal pCodePorteur As String, ByVal mFactureACreer As Integer, ByVal lModeSecur As Integer) As Integer
    '       FISISV_LireCarteVITALE
    Declare Function FISISV_LireCarteVITALE Lib "FISISV32.DLL" (ByVal pLecteur As String, ByVal pDateJour As String, ByVal pDatePres As String) As Integer
    '       FISISV_ChargerLecteur
    Declare Function FISISV_ChargerLecteur Lib "FISISV32.DLL" (ByVal pResLecteur As String, ByVal pFileName As String) As Integer
    '       FISISV_ChargerApplication
    Declare Function FISISV_ChargerApplication Lib "FISISV32.DLL" (ByVal pResLecteur As String, ByVal pTypeAppli As String, ByVal pVersionAppli As String, ByVal pFileName As String) As Integer
    '       FISISV_LireDroitsVitale
    Declare Function FISISV_LireDroitsVitale Lib "FISISV32.DLL" (ByVal pRessourcePS As String, ByVal pRessourceLecteur As String, ByVal pCodePorteur As String, ByVal pDateJourAAAAMMJJ As String) As Integer
    '       FISISV_LireDateLecteur
    Declare Function FISISV_LireDateLecteur Lib "FISISV32.DLL" (ByVal pLecteur As String, ByVal pbuf As String, ByVal lbuf As Integer) As Integer

    ' FISISV_MajDateLecteur
    Declare Function FISISV_MajDateLecteur Lib "FISISV32.DLL" (ByVal pLecteur As String, ByVal pbuf As String, ByVal lbuf As Integer) As Integer

'------------------ FONCTIONS : Fichier Interfacage --------------------
    '       FISISV_VerifCRCFichier
    Declare Function FISISV_VerifCRCFichier Lib "FISISV32.DLL" (ByVal pFile As String) As Integer
    '       FISISV_ActiverTrace
    Declare Function FISISV_ActiverTrace Lib "FISISV32.DLL" () As Integer
    '       FISISV_VersionNumber
    Declare Function FISISV_VersionNumber Lib "FISISV32.DLL" () As Integer
    '       FISISV_VersionString
    Declare Function FISISV_VersionString Lib "FISISV32.DLL" (ByVal pbuf As String, ByVal lbuf As Integer) As Integer
    '       FISISV_RecupStruct
    Declare Function FISISV_RecupStruct Lib "FISISV32.DLL" (ByVal iIndex As Integer, ByVal pbuf As String, ByVal lbuf As Integer) As Integer
'------------------ FONCTIONS : Fichier PorteMonnaieElectronique -------------
    '       FISISV_CommencerFSE
    Declare Function FISISV_CommencerFSE Lib "FISISV32.DLL" () As Integer
    '       FISISV_CompleterFSE
    Declare Function FISISV_CompleterFSE Lib "FISISV32.DLL" (ByVal pBloc As String, ByVal pBlocLen As Integer) As Integer
'------------------ FONCTIONS : Fichier InteractiveEnLot -------------
    '       FISISV_CommencerLot
    Declare Function FISISV_CommencerLot Lib "FISISV32.DLL" () As Integer
    '       FISISV_CompleterLot
    Declare Function FISISV_CompleterLot Lib "FISISV32.DLL" (ByVal pBloc As String, ByVal pBlocLen As Integer) As Integer
    '       FISISV_TerminerLot
    Declare Function FISISV_TerminerLot Lib "FISISV32.DLL" (ByVal pLecteurCPS As String, ByVal pLecteurVIT As String, ByVal pCodePorteur As String) As Integer
    '       FISISV_TraduireARL
    Declare Function FISISV_TraduireARL Lib "FISISV32.DLL" (ByVal pBufferARL As String, ByVal lBufARLLen As Integer) As Integer
    '       FISISV_RecupererLot
    Declare Function FISISV_RecupererLot Lib "FISISV32.DLL" (ByVal pBuffer As String, ByVal lBufLen As Integer) As Integer
    '       FISISV_LireConfiguration
    Declare Function FISISV_LireConfiguration Lib "FISISV32.DLL" () As Integer

    '------------------ FONCTIONS : Translation Protocole
    '       FISISV_RSSinit
    Declare Function FISISV_RSSinit Lib "FISISV32.DLL" () As Integer
    '       FISISV_RSSlogin
    Declare Function FISISV_RSSlogin Lib "FISISV32.DLL" (ByVal pIdNatPS As String) As Integer
    '       FISISV_RSSsend
    Declare Function FISISV_RSSsend Lib "FISISV32.DLL" (ByVal pAdExp As String, ByVal pAdDest As String, ByVal pSujet As String, ByVal pTypeFichier As String, ByVal pfichier As String) As Integer
    '       FISISV_RSSlogout
    Declare Function FISISV_RSSlogout Lib "FISISV32.DLL" () As Integer
    '       FISISV_RSSclose
    Declare Function FISISV_RSSclose Lib "FISISV32.DLL" () As Integer
    '       FISISV_RSSreceive
    Declare Function FISISV_RSSreceive Lib "FISISV32.DLL" (ByVal pInPath As String, ByVal pErrPath As String, ByVal pSelectSujet As String) As Integer

    '       FISISV_INTERNETinit
    Declare Function FISISV_INTERNETinit Lib "FISISV32.DLL" () As Integer
    '       FISISV_INTERNETloginSMTP
    Declare Function FISISV_INTERNETloginSMTP Lib "FISISV32.DLL" (ByVal pIdNatPS As String) As Integer
    '       FISISV_INTERNETloginPOP
    Declare Function FISISV_INTERNETloginPOP Lib "FISISV32.DLL" (ByVal pIdNatPS As String) As Integer
    '       FISISV_INTERNETsend
    Declare Function FISISV_INTERNETsend Lib "FISISV32.DLL" (ByVal pAdExp As String, ByVal pAdDest As String, ByVal pSujet As String, ByVal pTypeFichier As String, ByVal pfichier As String) As Integer
    '       FISISV_INTERNETlogoutSMTP
    Declare Function FISISV_INTERNETlogoutSMTP Lib "FISISV32.DLL" () As Integer
    '       FISISV_INTERNETlogoutPOP
    Declare Function FISISV_INTERNETlogoutPOP Lib "FISISV32.DLL" () As Integer
    '       FISISV_INTERNETclose
    Declare Function FISISV_INTERNETclose Lib "FISISV32.DLL" () As Integer
    '       FISISV_INTERNETreceive
    Declare Function FISISV_INTERNETreceive Lib "FISISV32.DLL" (ByVal pInPath As String, ByVal pErrPath As String, ByVal pSelectSujet As String) As Integer
    '       FISISV_WANADOOinit
    Declare Function FISISV_WANADOOinit Lib "FISISV32.DLL" () As Integer
    '       FISISV_WANADOOlogin
    Declare Function FISISV_WANADOOlogin Lib "FISISV32.DLL" (ByVal pIdNatPS As String) As Integer
    '       FISISV_WANADOOsend
    Declare Function FISISV_WANADOOsend Lib "FISISV32.DLL" (ByVal pAdExp As String, ByVal pAdDest As String, ByVal pSujet As String, ByVal pTypeFichier As String, ByVal pfichier As String) As Integer
    '       FISISV_WANADOOlogout
    Declare Function FISISV_WANADOOlogout Lib "FISISV32.DLL" () As Integer
    '       FISISV_WANADOOclose
    Declare Function FISISV_WANADOOclose Lib "FISISV32.DLL" () As Integer
    '       FISISV_WANADOOreceive
    Declare Function FISISV_WANADOOreceive Lib "FISISV32.DLL" (ByVal pInPath As String, ByVal pErrPath As String, ByVal pSelectSujet As String) As Integer
    '------------------ FONCTIONS : Service Formatage electronique FSE -------------
    '       FISISV_FormaterFichier
    Declare Function FISISV_FormaterFichier Lib "FISISV32.DLL" (ByVal pBuffer10 As String, ByVal lBuf10Len As Integer, ByVal pBuffer12 As String, ByVal lBuf12Len As Integer, ByVal pBuffer14 As String, ByVal lBuf14Len As Integer) As Integer

#End Region

#Region "Gestion erreurs"
    ''' <summary>
    ''' Turns an integer return code from the library into a French message, records it and returns
    ''' the same code unchanged, so it can wrap a call inline, as in ret =
    ''' TrapSSVError(FISISV_InitLIB(), 1). bDisplay is a Short used as a flag: any nonzero value
    ''' shows a message box, while 0 only logs and stores the text. Fnct, when not empty, replaces
    ''' the default box title and prefixes the line written to the log file.
    ''' </summary>
    Function TrapSSVError(ByVal err_Renamed As Integer, ByRef bDisplay As Short, Optional ByRef Fnct As String = "") As Integer

        ' Message under construction. Every branch of the Select below assigns it, including the
        ' generic fallback at the end of Case Else, so once past the early exit it always holds
        ' text before it is logged or shown.
        Dim s As String
        ' Style, Title and Answer are declared as Object but hold a MsgBoxStyle, a string and the
        ' box result. They are converted when handed to MsgBox, and Title is also joined into the
        ' log line as a string.
        Dim Style As Object
        Dim Title As Object
        Dim Answer As Object
        ' Keeps the cursor in force before the box opens, so the same cursor can be put back once
        ' the user closes it.
        Dim Old As System.Windows.Forms.Cursor
        ' Section of the settings file read to decide whether the file log is written; the key
        ' read inside it is LogErreurSV.
        Dim ClefIni As String
        ' Integer value of LogErreurSV. Only exactly 1 turns the file log on: 0, a missing key or
        ' any other number such as 2 leave it off.
        Dim actif As Integer
        ' True only between a successful FileOpen and its FileClose, so the error handler knows
        ' whether file number 69 is still open. A Boolean local starts False, which also covers
        ' the path where logging is off and the label is reached directly.
        Dim fichierLogOuvert As Boolean

        ' Code a caller passes when an operation was cancelled. Like CPA_NO_OP, it is returned at
        ' once with no message, no Log call, no file line and no change to
        ' SSV_LibelleDerniereErreur.
        Const TRACE_CANCEL As Integer = -99

        '------Traçabilité de l'erreur Télétransmission dans un Log--------

        If (err_Renamed = CPA_NO_OP) Or err_Renamed = TRACE_CANCEL Then
            ' Both pass-through codes are returned exactly as given, so the caller can still test
            ' for them after wrapping the call.
            TrapSSVError = err_Renamed
            Exit Function
        End If

        ' Reset before the Select; each branch then overwrites it completely rather than
        ' appending.
        s = ""
        ' Select Case takes the first Case whose value matches, so the named constants at the top
        ' are tested before the hex literals further down. If a named constant ever equalled a
        ' later literal, the earlier text would win. Codes with no exact entry fall to Case Else,
        ' which groups them by their leading hex digits.
        Select Case err_Renamed
            'Erreur d'utilisation de la fonction
            Case CPA_BAD_INPUT_LIB
                ' Library-level codes use the prefix 'Erreur FISISV', while everything from
                ' SSVW_ERR_RES_GALSS_INTERNAL on uses 'Erreur SESAM-Vitale'. The code is shown in
                ' hex and in decimal: for a code of 4660, Hex gives 1234 and the text starts
                ' 'Erreur FISISV 0x1234 (4660) : ' followed by a line break.
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Taille de buffer incorrecte"

            ' CPA_BAD_INPUT_LIB and CPA_BUF_TOO_SMALL both concern caller-supplied buffers. In
            ' this module such calls pass a string together with a separate length argument (pbuf
            ' with lbuf, pBuffer with lBufLen), and these texts are where that pairing surfaces to
            ' the user.
            Case CPA_BUF_TOO_SMALL
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Buffer trop petit"

            Case FISISV_BAD_BLOCSIZE_LIB
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Taille de bloc incorrecte"

            Case FISISV_BAD_STRUCT_LIB
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Structure non existante"

            ' Tells the user the call order was wrong without naming the step. The function name
            ' passed as Fnct, which becomes the title and log prefix, is then the only clue to
            ' which call in a sequence failed.
            Case FISISV_BAD_CALLSEQ_LIB
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Ordre d'appel des fonctions incorrect"

            Case FISISV_BAD_STRUCTTYPE_LIB
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Mauvais type de structure passé en argument"

            Case FISISV_BAD_INPUTDATA_LIB
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Problème dans la structure passée en argument"

            ' States the 64 KB ceiling on a returned block. It is the only text in the table that
            ' gives a size limit.
            Case FISISV_BAD_SIZEBLOC_LIB
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le bloc renvoyé est plus grand que 64 Ko"

            ' The first of three texts on the compression library: it cannot be loaded,
            ' compression failed, or decompression failed. All three name ZLIB.DLL. This one spans
            ' two lines, separated by vbCrLf.
            Case FISISV_NO_ZLIB_LIB
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Impossible de charger la bibliothèque de compression ZLIB.DLL." & vbCrLf _
                        & "Cette bibliothèque n'existe pas sur votre système ou n'est pas de la bonne version."

            Case FISISV_BAD_COMPRESS_LIB
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur rencontrée pendant la compression d'un fichier avec ZLIB.DLL."

            Case FISISV_BAD_UNCOMPRESS_LIB
                s = "Erreur FISISV 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur rencontrée pendant la décompression d'un fichier avec ZLIB.DLL."

            ' Start of the SSVW_ERR_RES_GALSS_* group, which covers failures of the reader access
            ' layer: internal error, memory, exclusivity and context lookup.
            Case SSVW_ERR_RES_GALSS_INTERNAL
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur interne au Gestionnaire d'Accès au Lecteur Santé" _
                        & " Social (GALSS)"


            Case SSVW_ERR_RES_GALSS_OOR
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Nombre de sessions demandées trop important par " _
                        & "rapport à la mémoire disponible"

            ' Two exclusivity failures are told apart here. In this one another application
            ' monopolises the channel. In the next one another application already set exclusivity
            ' through the same function, making a reader unreachable.
            Case SSVW_ERR_RES_GALSS_EXCL
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Pose d'exclusivité impossible : une autre application monopolise le canal qui permet " _
                        & "d'accéder à la ressource"


            Case SSVW_ERR_RES_GALSS_YAEXCL
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Pose d'exclusivité impossible : une autre application " _
                        & "a déjà posé une exclusivité via la même fonction" _
                        & " rendant un lecteur inaccessible"

            Case SSVW_ERR_RES_GALSS_NOMEM
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Allocation de mémoire insuffisante pour y copier le contexte de " _
                        & "la Carte de Professionnel de Santé"

            Case SSVW_ERR_RES_GALSS_NOTFOUND
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Bloc ou contexte inexistant : Numéro de bloc incorrect ou pas " _
                        & "de donnée de contexte"

            ' The two abort codes distinguish which side abandoned the exchange: ABORT1 blames the
            ' reader, which was reset, and ABORT2 blames the workstation.
            Case SSVW_ERR_RES_CPS_ABORT1
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Echange abandonné par le lecteur (lecteur réinitialisé)."

            Case SSVW_ERR_RES_CPS_ABORT2
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Abandon de l'échange par la station"


            Case SSVW_ERR_RES_CPS_TIMEOUT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le temps de traitement maximal alloué par l'application au " _
                        & "protocole est dépassé"


            Case SSVW_ERR_RES_CPSPROT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur de protocole lors d'un échange avec le lecteur."


            Case SSVW_ERR_RES_VIT_COM
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le lecteur de cartes SESAM-Vitale ne répond pas."

            ' Start of the session-level group (SSVW_ERR_SESSID_*). Most of the texts that follow
            ' send the user to the GALSS.INI configuration rather than to the card or the reader.
            Case SSVW_ERR_RES_GALS_ALREADY_OPEN
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Ouverture de session impossible : une session liant la ressource " _
                        & "à une autre application est déjà ouverte par la même fonction"

            Case SSVW_ERR_SESSID_CONN_UNKNOWN
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Numéro de session inconnu"

            ' The GALS_* session texts name the exact GALSS.INI section or value to inspect:
            ' resource name, CANAL/Protocole, Protocole0/NomLib, Tcanal/Index, CONFIG/NbCanaux,
            ' PAD and LAD. This makes them the ones to read when a reader cannot be opened.
            Case SSVW_ERR_SESSID_GALS_FILENAME_UNKNOWN
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Nom de ressource absent du fichier galss.ini"

            Case SSVW_ERR_SESSID_GALS_FILENOTFOUND
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Fichier GALSS.INI non trouvé ou illisible"


            Case SSVW_ERR_SESSID_GALS_SERVERNOTFOUND
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Serveur des fonctions du GALSS non trouvé"

            Case SSVW_ERR_SESSID_GALS_MAXCHANNEL
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Nombre de canaux incorrect dans le GALSS.INI ou " _
                        & "Trop de ressources dans le GALSS.INI par rapport " _
                        & "à la mémoire disponible"

            Case SSVW_ERR_SESSID_GALS_SECTION_PROT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Section [CANAL] ou valeur 'Protocole' absentes du GALSS.INI"


            Case SSVW_ERR_SESSID_GALS_PROT_NUMBER
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Valeur 'Protocole' incorrecte dans le GALSS.INI"

            Case SSVW_ERR_SESSID_GALS_SECTIONI_LIB
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Section [Protocole0] ou valeur 'NomLib' incorrecte dans le " _
                        & "GALSS.INI"

            Case SSVW_ERR_SESSID_GALS_SERIAL_ADTS
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Valeurs 'Tcanal' ou 'Index' incorrectes dans le GALSS.INI"


            Case SSVW_ERR_SESSID_GALS_PSS_INIT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La fonction d'initialisation du PSS signale une erreur"

            ' Wider than SSVW_ERR_SESSID_GALS_PSS_INIT just above. It repeats that text and adds
            ' the Tcanal and Caractéristiques values as a second possible cause.
            Case SSVW_ERR_SESSID_GALS_SERIAL_ADTS_CARAC
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La fonction d'initialisation du PSS signale une erreur" _
                        & " ou valeurs 'Tcanal' et 'Caractéristiques' incorrectes " _
                        & "dans le GALSS.INI"

            Case SSVW_ERR_SESSID_GALS_CONFIG
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Section [CONFIG] ou valeur 'NbCanaux' absentes du GALSS.INI " _
                        & "ou fichier GALSS.INI bloqué par une autre application"

            Case SSVW_ERR_SESSID_GALS_CONFIG_PSSVERSIONS
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Versions des fichiers relatifs au GALSS et au PSS incompatibles"

            Case SSVW_ERR_SESSID_GALS_CAN_PAD
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Valeur PAD incorrecte dans le GALSS.INI"

            Case SSVW_ERR_SESSID_GALS_CAN_LADNUM
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Valeur LAD incorrecte dans le GALSS.INI"

            Case SSVW_ERR_SESSID_GALS_CAN_LADNAME
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Nom ou alias de LAD incorrect dans le GALSS.INI"

            Case SSVW_ERR_SESSID_GALS_SERIAL_DISCON
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La fonction de déconnexion du port série du PSS a " _
                        & "provoqué une erreur"

            Case SSVW_ERR_SESSID_GALS_UNEXPECT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "L'appel d'une fonction du PSS reste impossible"


            Case SSVW_ERR_SESSID_NOGALS
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Fonctionnalités du GALSS inaccessibles."


            Case SSVW_ERR_SESSID_UNEXPECT_INMEM
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Taille de mémoire en entrée inattendue : aucune donnée " _
                        & "n'est attendue en entrée"

            ' Raised when a billing number inside an invoice disagrees with the one passed in. The
            ' TLA entries above take pNumFacturation, so that argument must match the invoices
            ' being handled.
            Case SSVW_ERR_SESSID_PS_NO_CONCORDANCE
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le numéro d'identification facturation du PS figurant dans " _
                        & "une des factures est différent de celui passé en paramètre"

            Case SSVW_ERR_SESSID_TLA_NUM_COM
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le numéro du certificat de conformité du logiciel TLA " _
                        & "est invalide"


            Case SSVW_ERR_SESSID_VIT_VERS_LECT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le chargement d'une DRE est impossible avec ce lecteur"

            ' Shares its text with SRTE_BACK_BAD_SERVICEID further down. Both codes give the same
            ' sentence, and only the hex and decimal value in the message tells them apart.
            Case SRTE_BAD_SERVICEID
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Identifiant du service inconnu de la fonction"

            ' Start of the SSV_ERR_SRTE_* group for reference-table lookups and edits: no match,
            ' absent data, no value at the reference date, effective date out of range, and
            ' grouping-code problems.
            Case SSV_ERR_SRTE_NODATA
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Aucun acte ne correspond au critère de recherche"

            Case SSV_ERR_SRTE_ABSENTDATA
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Donnée absente du référentiel électronique"

            Case SSV_ERR_SRTE_NOVAL
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Pas de valeur à la date de référence"

            Case SSV_ERR_SRTE_ERRDATE
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Date d'effet de la modification hors historique"

            Case SSV_ERR_SRTE_NOMODIF
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Donnée exempte de tout modification par le PS"

            Case SSV_ERR_SRTE_NUMCAISSE
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Numéro de caisse invalide"

            Case SSV_ERR_SRTE_BADIGD4
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Code regroupement invalide à la date d'effet"

            Case SSV_ERR_SRTE_EXISTS
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Code regroupement figurant déjà dans le référentiel"

            Case SSV_ERR_SRTE_BADIGD4KEY
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Code regroupement = lettre clé de la NGAP"


            Case SRTE_BACK_BAD_SERVICEID
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Identifiant du service inconnu de la fonction"

            ' Start of the SSV_ERR_CALC_* group, describing invalid calculation input: dates,
            ' modifier codes, tooth numbers, group counts and incompatible acts.
            Case SSV_ERR_CALC_RUNTIME
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur d'exécution inhérente à des données incorrectes en entrée"

            Case SSV_ERR_CALC_WRONGDATE
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Date invalide en entrée"

            Case SSV_ERR_CALC_BADMOVDATE
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Date de déplacement différente de la date d'exécution " _
                        & "de l'acte"

            Case SSV_ERR_CALC_BAD_QUALIF
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Renseignement des codes modificateurs erroné"

            Case SSV_ERR_CALC_BAD_NUMDENT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Renseignement des numéros de dents erroné"

            Case SSV_ERR_CALC_NBGRP_151x
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Nombre de groupes 151x incorrect en entrée"

            Case SSV_ERR_CALC_CODE_REGROUP
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le code prestation est renseigné par un code regroupement"


            Case SSV_ERR_CALC_NOCOMPATIB
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Actes incompatibles entre eux"

            ' SSV_ERR_CALC_GRP3430 and SSV_ERR_CALC_GRP3430VAL produce the same text, 'Groupe 3430
            ' incohérent'. The numeric part of the message is the only difference the user sees.
            Case SSV_ERR_CALC_GRP3430
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Groupe 3430 incohérent"

            Case SSV_ERR_CALC_DATEREF
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Date de référence antérieure à le date de naissance"

            Case SSV_ERR_CALC_GRP2020
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Groupe 2020 manquant"

            Case SSV_ERR_CALC_GRP3430VAL
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Groupe 3430 incohérent"

            ' The text separates a rule that can be overridden from an imposed rule (the next
            ' case). Both still come back to the caller as the raw code, so any decision to
            ' continue is left to the code that called TrapSSVError.
            Case SSV_ERR_CALC_RGLWARNING
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur détectée sur une règle qui peut être outrepassée"


            Case SSV_ERR_CALC_RGLERROR
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur détectée sur une règle imposée"

            Case SRT_NOMODULE
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Numéro du module à tracer inconnu"


            Case SRT_ERROPEN
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur à l'ouverture du fichier de trace"

            ' One text covers two conditions, the reference image already in memory or STS not yet
            ' initialised, because a single constant serves both. SRTE_NO_TABLEBIN below is worded
            ' the same way for two possible causes.
            Case SRTE_ALREADY_INITTED
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Image du référentiel électronique déjà en mémoire OU " _
                        & "module STS non encore initialisé"

            Case SRTE_NO_TABLEBIN
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Accès au fichier tablebin.srt impossible OU " _
                        & "un des fichiers de tables STS est introuvable"


            Case SRTE_NO_MODIFREF
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Accès au fichier modifref.srt impossible(droit d’accès manquant en lecture)"

            Case SRTE_BAD_TABLEBIN_VERSION
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Version du fichier tablebin.srt incompatible avec la bibliothèque de fonctions"

            Case SRTE_BAD_MODIFREF_VERSION
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Version du fichier modifref.srt incompatible avec la bibliothèque de fonctions"

            Case SRTE_BAD_TABLEBIN_CHEKSUM
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur de checksum sur le fichier tablebin.srt"

            Case SRTE_BAD_MODIFREF_CHEKSUM
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur de checksum sur le fichier modifref.srt"

            Case SRTE_BAD_TABLEBIN_STRUCT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur de structure du fichier tablebin.srt"

            Case SRTE_BAD_MODIFREF_STRUCT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur de structure du fichier modifref.srt"

            Case SRTE_BAD_TABLEBIN_CONTENT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Contenu du fichier tablebin.srt incorrect"

            Case SRTE_BAD_MODIFREF_CONTENT
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Contenu du fichier modifref.srt incorrect"

            Case SRTE_STS_ALREADY_INITTED
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Les modules STS sont déjà initialisés"

            ' Two constants share one Case and one text. It points the user at sesam.ini and its
            ' RepertoireTable setting.
            Case SRT_NO_TABLESINI, SRT_INVALREP
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Fichier sesam.ini illisible ou incorrect, ou chemin des " _
                        & "fichiers de tables externes incorrect (vérifiez RepertoireTable)"

            ' From here the codes are hex literals, each matched exactly and before the prefix
            ' families in Case Else. So &HD700 gets its own text, while another D7xx code would
            ' reach Case Else, match no family and get only the bare generic line.
            Case &HD700
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Sauvegarde du référentiel impossible : pas d'accès en écriture"

            ' &HD7F0 and &HFF00 describe the same condition, a reader in serial batch-securing
            ' mode, with slightly different wording; the numeric part shows which code arrived.
            Case &HD7F0
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le lecteur est en mode de sécurisation de lots en série"

            Case &HD800
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "STS : l n'y a pas de fichier de tables externes pour la famille du PS ayant éléboré la facture"

            Case &HDF00
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Impossible de charger le référentiel CCAM"

            Case &HDF01
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Référentiel en cours d'utilisation"

            ' &HDFEF and &HDFFC both map to 'Saturation de la mémoire vive'. &HDFEF is caught
            ' here, so it never reaches the DFE prefix family in Case Else, although its first
            ' three digits are DFE.
            Case &HDFEF
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Saturation de la mémoire vive"

            Case &HDFFC
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Saturation de la mémoire vive"

            Case &HDFFE
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur interne au référentiel électronique"

            Case &HDFFF
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur interne aux SRT"

            Case &HE100
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Nombre trop important de groupes de données de type 1610, 1620, 1630, 1710 ou 1720 dans la facture."

            Case &HE300
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La désynchronisation n'est pas utilisable avec cette version de lecteur"

            ' The only text saying the document was still sent and is receivable. It goes through
            ' the same path as every error, logged and optionally shown with an exclamation icon,
            ' and the caller still receives the raw code.
            Case &HE310
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La DRE est non sécurisée car un lecteur de version antérieure à la 1.40 est branché sur le poste de travail" & vbLf & vbCr _
                        & "Elle est néanmoins transmise et recevable par l'AMC"

            ' Start of the &HF0xx card and reader texts. A code in this range that has no entry,
            ' such as &HF008, becomes 'F008', whose prefix 'F00' matches no family, so the user
            ' sees only 'Erreur SESAM-Vitale 0xF008 (61448)'.
            Case &HF001
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Carte de Professionnel de Santé absente du lecteur"

            Case &HF002
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Carte de Professionnel de Santé bloquée."

            Case &HF003
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Opération impossible : le code porteur que vous avez saisi est faux."

            Case &HF004
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Carte de Professionnel de Santé non valide."

            Case &HF005
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Carte de Professionnel de Santé retirée du lecteur."

            Case &HF006
                ' A two-line text: the second line suggests desynchronised mode as an alternative
                ' when the CPS may not format invoices.
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Carte de Professionnel de Santé non autorisée à formater une facture ou un lot de factures." & vbCrLf _
                        & "Si vous souhaitez formater une facture, vous pouvez utiliser le mode désynchronisé."

            Case &HF007
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Carte de Professionnel de Santé inaccessible"

            Case &HF011
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Carte Vitale absente du lecteur"

            Case &HF014
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Défaut de communication avec la carte Vitale."

            Case &HF015
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Carte Vitale retirée du lecteur."

            Case &HF016
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Code du régime d'assurance maladie inscrit sur la carte Vitale non géré par le lecteur."

            Case &HF017
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Anomalie de la date d'exonération du ticket modérateur de l'assuré"

            Case &HF018
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Anomalie de la date d'exonération du ticket modérateur du bénéficiaire"

            Case &HF019
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Incohérence des données mutuelles et AMC situées en carte"

            Case &HF022
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Sécurisation d'une série de lots en cours ou version du logiciel lecteur incorrecte (< 2.0) pour cette opération"

            Case &HF023
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Numéro d'immatriculation transmis différent de celui de la carte Vitale."

            Case &HF024
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Carte Professionnel de Santé ne correspondant pas à l'operation demandée."

            Case &HF025
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le numéro de situation fourni en entrée ne figure pas sur la CPS."

            Case &HF026
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Les deux cartes introduites dans le lecteur sont incompatibles : l'une est une carte de test alors que l'autre est une carte réelle ou type de CPS présente incompatible avec les lots à traiter"

            Case &HF030
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur du lecteur de cartes à puces."

            Case &HF031
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Délai de saisie du code porteur atteint"

            Case &HF032
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Problème de chargement interne au lecteur"

            Case &HF033
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Version logiciel déjà hébergée ou obsolète"

            Case &HF034
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le format du logiciel lecteur est incorrect"

            Case &HF035
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La taille du logiciel lecteur est trop importante par rapport à la mémoire du lecteur"

            Case &HF040
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La mémoire du TLA est insuffisante"

            Case &HF052
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Entête FSE non initialisée sur le TLA"

            Case &HF082
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le délai de confirmation est atteint"

            ' &HF084 repeats the text of &HF032, and &HF093 nearly repeats &HF033. Each still
            ' shows its own value in the hex and decimal part.
            Case &HF084
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Problème de chargement interne au lecteur"

            Case &HF088
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Date invalide lors de la mise à jour de la date du lecteur ou champs du groupe 51 incorrects dans ChargerApplication"

            Case &HF091
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le lecteur de cartes a refusé la mise à jour"

            Case &HF092
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "L'utilisateur a refusé la mise à jour"

            Case &HF093
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La version du logiciel est déjà hébergée ou obsolète"

            Case &HF094
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La mise à jour de l'application TLA est impossible car des données sont mémorisées dans le TLA"

            Case &HF095
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Taille du logiciel trop importante par rapport à la mémoire du lecteur"

            Case &HF096
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "L'application à charger n'est pas authentique"

            Case &HF097
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le format du logiciel est incorrect"

            Case &HF0F0
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Présence simultanée de périodes de droits mutuelles et AMC"

            Case &HF0FF
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Message du lecteur incohérent."

            Case &HF100
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur de synchronisation dans les échanges entre le lecteur et l'ordinateur"

            Case &HF101
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Nom de ressource inexistant dans le fichier de configuration GALSS.INI ou ressources incompatibles."

            ' Its text ties this code to the start-up and shutdown order: it names the library
            ' initialisation as not yet called, or the termination as already called, which is the
            ' order LibererResourcesAvantFermeture closes at the end.
            Case &HF600
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La fonction InitialiserBibliothèque n'est pas encore appelée ou la fonction Terminer a déjà été appelée"

            ' Listed out of numeric order. That is harmless because each hex literal is distinct
            ' and matched exactly, so placement among literals does not change which text is
            ' chosen.
            Case &HF388
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "La fonction InitialiserBibliothèque a déjà été appelée"

            Case &HF398
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le chemin des tables binaires des SSV est absent du fichier sesam.ini"

            Case &HF6F1
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Chemin d'accès aux fichiers des FSV absent du fichier sesam.ini"

            Case &HF6F2
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Accès aux fichiers des FSV impossible"

            ' Explicit &HF8xx entries. Any other code from &HF800 to &HF8FF, for example &HF805,
            ' falls through to the 'F80' To 'F8F' family in Case Else and gets only 'Erreur de
            ' paramètre'.
            Case &HF800
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Zone de mémoire non allouée en sortie"

            Case &HF801
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur d'allocation de la zone mémoire en sortie."

            Case &HF802
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Un des paramètres obligatoires d'entrée est non alloué ou invalide"

            Case &HF803
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Zone mémoire d'entrée non valide."

            Case &HF807
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "No de session inconnu ou pas de zone de mémoire associée en entrée"

            Case &HF810
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur de format de zone mémoire d'entrée"

            ' Start of the &HFBxx batch texts: invoice count, CRL mismatch, total overflow,
            ' billing-number mismatch, inconsistent data, interrupted series, securing mode and
            ' terminal version.
            Case &HFB00
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Nombre de factures incorrect"

            Case &HFB01
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Incohérence entre les factures et leur CRL"

            Case &HFB02
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Dépassement de capacité du cumul des totaux des FSE ou DRE du lot"

            Case &HFB03
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Une facture est signée avec un numéro d'identification de facturation différent de celui du lot"

            Case &HFB04
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Les données de la ou des factures fournies en entrée sont incohérentes"

            Case &HFB05
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Formatage de la série de lots en cours interrompu"

            Case &HFB06
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Mode de sécurisation incorrect"

            Case &HFB07
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Version Terminal Lecteur incompatible"

            Case &HFC01
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Erreur caractéristique regroupement fichier."

            Case &HFC02
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Incohérence entre le nombre de lots et la taille de l'ensemble des lots"

            ' &HFD00 and &HFDFF get their own texts, and every other &HFDxx code goes to the 'FD0'
            ' To 'FDF' family. The 255th-ARL wording here matches that family's FDii numbering
            ' read in hex, since FF is 255.
            Case &HFD00
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Pas d'ARL dans le fichier de retour."

            Case &HFDFF
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Contenu du 255ème ARL incorrect ou nombre d'ARL trop important dans le fichier de retour"

            Case &HFE00
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Champ de données incorrect."

            Case &HFF00
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Le lecteur est en mode de sécurisation des lots en série."

            ' Explicit &HFF22 to &HFF27 texts on trace configuration and PC/SC use. Any other
            ' &HFFxx code, such as &HFF01, falls to the 'FF0' To 'FFF' family and reads as an
            ' internal error.
            Case &HFF22
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Section MGC absente, ou clé RepertoireConfigTrace absente, ou fichier log4crc.xml non trouvé à l’emplacement indiqué par la clé RepertoireConfigTrace."

            Case &HFF23
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Fonctionnalité non gérée par les lecteurs PC/SC."

            Case &HFF24
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Interface Full PC/SC : Ressource CPS déjà prise en exclusivité par cette instance de SSV."

            Case &HFF25
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Interface Full PC/SC : Problème de chargement de la librairie cryptographique ou erreur retournée par la librairie cryptographique."

            Case &HFF26
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Les certificats de chiffrement utilisés sont révoqués, vous devez les remplacer." & vbCrLf _
                        & "Veuillez contacter votre éditeur"

            ' The longest single text in the table. It is kept on one string so the message box
            ' wraps it, rather than splitting it with vbCrLf as the multi-line entries do.
            Case &HFF27
                s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                        & " (" & err_Renamed & ") : " & vbCrLf _
                        & "Type de lecteur incorrect : le lecteur, utilisé pour sécuriser la facture en mode désynchronisé avec CPS, est de type (PC/SC, Terminal Lecteur) différent de celui utilisé pour réaliser la première sécurisation (avec la carte Vitale)."

            ' The only entry formatted without the 0x hex part: it shows the decimal value alone
            ' and names SSVW32.DLL as the library missing the function.
            Case 99999
                s = "Erreur SESAM-Vitale " & err_Renamed & " : " & vbCrLf _
                        & "Fonction inexistante dans la bibliothèque SSVW32.DLL"

            ' Fallback for every code without an exact entry. It classifies the code by the first
            ' three characters of its hex form, padded to at least four digits, and ends in a bare
            ' numeric line when no family fits.
            Case Else
                ' Hex form of the code: uppercase digits with no leading zeros. For a negative
                ' Integer, Hex gives the eight-digit two's-complement form, so -2 becomes
                ' FFFFFFFE.
                Dim e As String
                e = Hex(err_Renamed)

                ' Pads to at least four digits and keeps the first three, so for a four-digit code
                ' the family is set by its top three digits. &H9123 gives '912', which falls in
                ' '900' To '9FF'. &H123 becomes '0123', then '012', and matches no family. Longer
                ' forms are not cut, so FFFFFFFE yields 'FFF'.
                Select Case Left$(HexaSur4(e), 3)

                    ' These ranges compare strings, not numbers. Hex output is uppercase and
                    ' digits sort before A to F, so '900' To '9FF' takes every prefix beginning
                    ' with 9.
                    Case "900" To "9FF"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "9iii : Format du iiième champ de l'ensemble des groupes " _
                                & "mémoires fournis en entrée non valide"
                    ' The A range is split at A80. &HA0xx to &HA7xx name the i-th group as
                    ' unsupported, while &HA8xx onwards report a wrong field count. For example,
                    ' &HA805 gives prefix 'A80' and, per that text, group &HA805 minus &HA800,
                    ' which is 5.
                    Case "A00" To "A7F"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "Aiii : Identifiant du iiième groupe des groupes mémoires" _
                                & " fournis en entrée non géré par la fonction"
                    Case "A80" To "AFF"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "A??? - A800 = i : Nombre de champs incorrect dans le " _
                                & "ième groupe de la zone mémoire présentée en entrée"
                    ' Bnnn: the last three hex digits identify the group that is missing or
                    ' repeated, for example group 123 for &HB123.
                    Case "B00" To "BFF"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "Bnnn : Le groupe nnn de la zone présentée en entrée " _
                                & "manque ou est présent plusieurs fois"
                    ' D61 to D66 and DFE are single prefixes, so only the last hex digit varies;
                    ' per the texts, it is the STS module number. &HD612 gives prefix 'D61' and
                    ' module 2.
                    Case "D61"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "D61i : Un fichier de tables externes du module STS no i est " _
                                & "inaccessible"
                    Case "D62"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "D62i : La version d'un fichier de tables externes est incompatible" _
                                & " avec la version du module STS no i"
                    Case "D63"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "D63i : Un fichier de tables externes du module STS no i n'est " _
                                & "pas intègre"
                    Case "D64"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "D64i : Un fichier de tables externes du module STS no i n'est " _
                                & "pas valide"
                    Case "D65"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "D65i : Un fichier de tables externes du module STS no i n'est " _
                                & "pas complet"
                    Case "D66"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "D66i : Le nom d'un fichier de tables externes du module STS " _
                                & "no i est différent de celui indiqué dans son entête"
                    ' Other codes beginning with DFE land here. &HDFEF does not, because the exact
                    ' Case earlier catches it first.
                    Case "DFE"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "DFEi : Erreur interne du module STS no i"
                    ' E0ii: the last two hex digits name the service line whose 1610 group is
                    ' wrong. This family covers &HE000 to &HE0FF. &HE100 is caught earlier by its
                    ' own Case.
                    Case "E00" To "E0F"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "E0ii : Groupe 1610 de la prestation ii présentée en entrée" _
                                & " incorrect OU incompatibilité 1610/1620/1810 en entrée des STS"

                    ' E2ii: the last two hex digits give the index of the field with a wrong
                    ' value, for example &HE20A for field 10.
                    Case "E20" To "E2F"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "E2ii : Valeur du iième champ incorrecte"

                    ' F61 to F66 describe the SSV table file identified by the last hex digit:
                    ' inaccessible, incompatible, not intact, bad structure, tables not loaded, or
                    ' wrong name.
                    Case "F61"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "F61i : Le fichier contenant les tables SSV, identifié par " _
                                & "i est inaccessible"
                    Case "F62"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "F62i : Le fichier contenant les tables SSV, identifié par i " _
                                & "est incompatible avec la bibliothèque"
                    Case "F63"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "F63i : Le fichier contenant les tables SSV, identifié par " _
                                & "i est non intègre"
                    Case "F64"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "F64i : Le fichier contenant les tables SSV, identifié par " _
                                & "i a une structure interne incorrecte"
                    Case "F65"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "F65i : Des tables du fichier contenant les tables SSV " _
                                & "identifié par i n'ont pas pu être chargée"
                    Case "F66"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "F66i : Le nom du fichier contenant les tables SSV identifié" _
                                & " par i est incorrect"
                    ' Catches &HF8xx codes without an exact entry. &HF800 to &HF803, &HF807 and
                    ' &HF810 keep their own texts because they match earlier.
                    Case "F80" To "F8F"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "Erreur de paramètre"

                    ' Spans F9xx and FAxx. Per the text, i is the code minus &HF900: &HF903 is
                    ' group 3, and &HFA01 is &H101, group 257.
                    Case "F90" To "FAF"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "F??? - F900 = i : ième groupe de données non valide ou mal" _
                                & " positionné dans la zone d'entrée"

                    ' Covers every FDxx code except &HFD00 and &HFDFF. ii is hex, so &HFD05 is ARL
                    ' 5 and &HFD0A is ARL 10.
                    Case "FD0" To "FDF"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "FDii : Contenu du iième ARL incorrect"
                    ' Besides &HFFxx codes without an entry, this also catches negative codes
                    ' close to zero, since their eight-digit Hex form starts with FFF: -2 gives
                    ' FFFFFFFE. Such codes are reported as an internal error.
                    Case "FF0" To "FFF"
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) _
                                & " (" & err_Renamed & ") : " & vbCrLf _
                                & "Erreur interne aux services SESAM-Vitale"
                    ' Last resort: the code in hex and decimal with no description, for example
                    ' 'Erreur SESAM-Vitale 0x123 (291)'.
                    Case Else
                        s = "Erreur SESAM-Vitale 0x" & Hex(err_Renamed) & " (" & err_Renamed & ")"
                End Select

        End Select

        ' Len of Nothing is 0 in VB, so an omitted or Nothing Fnct gets the default title, the
        ' same as an empty string.
        If Len(Fnct) > 0 Then
            Title = Fnct
        Else
            Title = "Une Erreur SESAM-Vitale a été rencontrée"
        End If


        ' Called for every code except the two pass-through values, and before any display, so a
        ' message is passed to Log even when bDisplay is 0 and the file log is off.
        Log(s)
        ' A Short in a condition is true when nonzero, so 1 and -1 both show the box and only 0
        ' suppresses it.
        If bDisplay Then
            'ainsi il est possible de trapper une erreur et voir le déroulement du programme
            Style = MsgBoxStyle.Exclamation
            ' The current cursor, often a wait cursor during a call, is saved and replaced with
            ' the default one so the user has a normal pointer over the box.
            Old = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Stored before MsgBox is called, so the text is already current while the modal box
            ' is open; the Else branch stores the same value without showing it.
            SSV_LibelleDerniereErreur = s
            ' MsgBox is modal: the function, and so the caller, resumes only after the user closes
            ' the box. Logging to file therefore happens after acknowledgement.
            Answer = MsgBox(s, Style, Title)
            ' Restores whatever cursor was current before, so a wait cursor set by the caller
            ' comes back for the rest of its work.
            System.Windows.Forms.Cursor.Current = Old
        Else
            SSV_LibelleDerniereErreur = s
        End If

        ClefIni = "Options"
        ' Reads LogErreurSV from the Options section of the settings file named by tcecini, with 0
        ' as the fallback value. The setting is read again on every call, so a change in the file
        ' takes effect for the next error.
        actif = GetPrivateProfileint(ClefIni, "LogErreurSV", 0, tcecini)

        If actif = 1 Then
            ' From here any runtime error, such as a missing folder or a locked file, jumps to the
            ' label. A logging failure is never raised to the caller, and the return value is
            ' unaffected.
            On Error GoTo sortirtraceerreur2
            ' Empty and Nothing both count as unset here and send the file to the root of drive C.
            If fisisvdossierlog = "" Then
                ' File number 69 is fixed. OpenMode.Append creates FISIsv32.log if it is missing
                ' and adds to its end otherwise.
                FileOpen(69, "C:\" & "FISIsv32.log", OpenMode.Append)  ' Open file.
            Else
                FileOpen(69, fisisvdossierlog & "\" & "FISIsv32.log", OpenMode.Append)  ' Open file.
            End If
            ' Set only after FileOpen succeeded, so that if PrintLine fails the handler still
            ' closes the file.
            fichierLogOuvert = True
            ' PrintLine already ends the line, and the extra vbCrLf adds an empty line, so each
            ' entry reads as 'Title : message' followed by a blank line.
            PrintLine(69, Title & " : " & s & vbCrLf)  ' Write string.
            FileClose(69)
            ' Cleared right after a normal close, so the handler below does not close file 69 a
            ' second time.
            fichierLogOuvert = False
        End If

' Reached both by normal flow and by the error jump; the flag decides whether anything is still
' open.
sortirtraceerreur2:
        ' Closes file 69 only when an error struck between the open and the normal close.
        If fichierLogOuvert Then FileClose(69)
        ' The input code is always returned unchanged, whichever message branch ran and whether
        ' the file log succeeded or failed.
        TrapSSVError = err_Renamed
        Exit Function

    End Function
#End Region

    ''' <summary>
    ''' Left-pads a hex string with zeros to at least four characters, so that TrapSSVError can read
    ''' a fixed three-character prefix. '9A3' becomes '09A3', an empty string becomes '0000', and
    ''' strings of four or more characters come back as given. Although p is ByRef, the caller's
    ''' variable is not changed, because the padding is built in the local copy pph.
    ''' </summary>
    Function HexaSur4(ByRef p As String) As String
        Dim pph As String
        pph = p
        ' Adds one zero per pass until the length reaches 4. The loop does not run when the input
        ' is already four or more characters long.
        Do While Len(pph) < 4
            pph = "0" & pph
        Loop
        HexaSur4 = pph
    End Function

    ''' <summary>
    ''' Doit être appflée avant de fermer le programme hote, 
    ''' pour libérer les resources utilisées par la librairie FISISV32
    ''' </summary>
    Public Sub LibererResourcesAvantFermeture()
        ' The return code is discarded, so nothing is logged or shown if shutdown fails. No
        ' library call made after this point has a start-up call here to follow it.
        FISISV_TermLIB()
    End Sub


End Module
