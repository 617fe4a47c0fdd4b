' Gathers the application's Win32 and Winsock declarations in one shared module, together with
' named constants for units, rounding, sides, colours, keys, window messages and file flags, and
' global state such as dates, paths and running flags. Nothing here runs by itself. The Declare
' statements only bind names to DLL entry points, so callers must follow each API's own order of
' calls, such as opening before closing, sizing a buffer before filling it, or starting Winsock
' before resolving names. Many constant groups reuse small integers, so a value like 0 only has
' meaning together with the group it came from.
Imports System.Security.Cryptography
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Math

Imports System.Environment
Imports System.Drawing
Imports System.Drawing.Drawing2D

Partial Module BasSysteme

    Private memDureeSerreur As Decimal

    'Unités et arrondis
    Public Const IdUniteMm As Short = 0
    ''' <summary>
    ''' The unit choice is 0 for millimetres and 1 for inches. The rounding ids below only make
    ''' sense after this choice, because both unit families start their numbering again at 0.
    ''' </summary>
    Public Const IdUniteImperial As Short = 1
    ''' <summary>
    ''' Shares the value 0 with IdArrondi10emm and IdArrondi1000epouce, so a stored 0 cannot be told
    ''' apart from the finest rounding step without knowing which group it came from.
    ''' </summary>
    Public Const IdPasArrondi As Short = 0
    Public Const IdArrondi10emm As Short = 0
    Public Const IdArrondiMm As Short = 1
    ''' <summary>
    ''' Imperial steps run from 0 to 7. From 1 on, the names halve the denominator at each step, so
    ''' step n names a fraction of 1/2^(7-n) inch: step 3 gives 1/2^4, a sixteenth, and step 7 gives
    ''' a whole inch.
    ''' </summary>
    Public Const IdArrondi1000epouce As Short = 0
    Public Const IdArrondi64Pouce As Short = 1
    Public Const IdArrondi32Pouce As Short = 2
    Public Const IdArrondi16Pouce As Short = 3
    Public Const IdArrondi8Pouce As Short = 4
    Public Const IdArrondi4Pouce As Short = 5
    Public Const IdArrondi2Pouce As Short = 6
    Public Const IdArrondiPouce As Short = 7

    Public SErrFatale() As String
    Private MemTempsDebut As Decimal
    Public NomTableStatistique As String

    'Limites des types
    Public Const IdMaxByte As Byte = 255
    Public Const IdMinByte As Byte = 0
    ''' <summary>
    ''' These bounds stop at -32767 rather than the 16-bit minimum of -32768, so they describe a
    ''' range that is symmetric around 0, plus or minus 32767.
    ''' </summary>
    Public Const IdMinInteger As Integer = -32767
    Public Const IdMaxInteger As Integer = 32767
    ''' <summary>
    ''' IdMinLong and IdMaxLong hold exactly the values of Integer.MinValue and Integer.MaxValue.
    ''' </summary>
    Public Const IdMinLong As Integer = -2147483648
    Public Const IdMaxLong As Integer = 2147483647
    ''' <summary>
    ''' Double copies of the same bounds let a floating value be checked before it is converted. For
    ''' example, 3000000000.0 is above IdMaxDint, and CInt on it would raise an OverflowException
    ''' instead of returning a value.
    ''' </summary>
    Public Const IdMinDint As Double = -2147483648.0#
    Public Const IdMaxDint As Double = 2147483647.0#
    Public Const IdByteMax As Byte = 255
    Public Const IdByteMin As Byte = 0
    ''' <summary>
    ''' These repeat the limits above with the words in reverse order and with the same values, so
    ''' either spelling gives the same result.
    ''' </summary>
    Public Const IdIntegerMin As Short = -32767
    Public Const IdIntegerMax As Short = 32767
    Public Const IdLongMin As Integer = -2147483648
    Public Const IdLongMax As Integer = 2147483647
    Public Const IdDintMin As Double = -2147483648.0#
    Public Const IdDintMax As Double = 2147483647.0#

    'Orientations et positions
    Public Const IdVertical As Short = 0
    ''' <summary>
    ''' Single directions are 0 and 1. IdVerticalHorizontal uses -1, so a value meaning both
    ''' directions never collides with either single one.
    ''' </summary>
    Public Const IdHorizontal As Short = 1
    Public Const IdVerticalHorizontal As Short = -1
    Public Const IdAvant As Short = 0
    Public Const IdArriere As Short = 1
    Public Const IdRef As Short = 2
    Public Const IdGauche As Short = 0
    Public Const IdDroite As Short = 1
    Public Const IdBas As Short = 2
    Public Const IdHaut As Short = 3
    ''' <summary>
    ''' Combined sides are negative (-1 for left and right, -2 for top and bottom), while single
    ''' sides run from 0 to 3, so a test for a value below 0 separates pairs from single sides.
    ''' </summary>
    Public Const IdGaucheDroite As Short = -1
    Public Const IdHautBas As Short = -2
    Public Const IdDessus As Short = 0
    Public Const IdDessous As Short = 1
    ''' <summary>
    ''' This face pair is signed, +1 and -1, so negating one gives the other, and Id2Faces takes 0,
    ''' the value between them, for both faces. IdDessus and IdDessous express the same two faces as
    ''' 0 and 1, so the two encodings must not be mixed.
    ''' </summary>
    Public Const IdFaceDessus As Short = 1
    Public Const IdFaceDessous As Short = -1
    Public Const Id2Faces As Integer = 0

    'Modes d'arrondi
    Public Const IdArrondiInferieur As Short = 0
    ''' <summary>
    ''' The rounding modes are consecutive from 0 to 3, so they can index a four-entry table
    ''' directly.
    ''' </summary>
    Public Const IdArrondiAuPlusPret As Short = 1
    Public Const IdArrondiSuperieur As Short = 2
    Public Const IdArrondiMoyenne As Short = 3

    'Statistiques
    Public Const IdMin As Short = 0
    ''' <summary>
    ''' The statistic slots run from 0 to 5 without gaps, so an array dimensioned 0 To IdNb holds
    ''' exactly one cell per statistic.
    ''' </summary>
    Public Const IdMoy As Short = 1
    Public Const IdMax As Short = 2
    Public Const IdDernier As Short = 3
    Public Const IdTotal As Short = 4
    Public Const IdNb As Short = 5

    ''' <summary>
    ''' Status convention: 0 for success and -1 for failure.
    ''' </summary>
    Public Const IdOk As Short = 0
    Public Const IdNoOk As Short = -1

    Public s_tab1 As String

    ''' <summary>
    ''' Inside this module the unqualified name PI binds to this constant and not to Math.PI from
    ''' the Imports, because members of the enclosing module are found before imported names. The
    ''' two values agree to about 14 decimal places.
    ''' </summary>
    Public Const PI As Double = 3.14159265358979

    'Couleurs
    Public Const Blanc As Integer = 16777215
    Public Const Noir As Integer = 0
    ''' <summary>
    ''' Colours are Win32 COLORREF integers laid out as &amp;H00BBGGRR, with red in the low byte:
    ''' Rouge 255 is &amp;HFF, Vert 65280 is &amp;HFF00 and Bleu 16711680 is &amp;HFF0000.
    ''' ColorTranslator.FromOle turns them into Color values.
    ''' </summary>
    Public Const Rouge As Integer = 255
    Public Const Vert As Integer = 65280
    Public Const Bleu As Integer = 16711680
    ''' <summary>
    ''' Light shades keep one channel full and raise the other two equally. For example,
    ''' RougeTresTresClair 12632319 is &amp;HC0C0FF: red at 255 with green and blue at 192. Dark
    ''' shades lower only the main channel, as RougeFonce 192 shows, which is &amp;HC0 in red alone.
    ''' </summary>
    Public Const RougeTresTresClair As Integer = 12632319
    Public Const RougeTresClair As Integer = 8421631
    Public Const RougeClair As Integer = 4210943
    Public Const RougeFonce As Integer = 192
    Public Const RougeTresFonce As Integer = 128
    Public Const RougeTresTresFonce As Integer = 64
    Public Const VertTresTresClair As Integer = 12648384
    Public Const VertTresClair As Integer = 8454016
    Public Const VertClair As Integer = 4259648
    Public Const VertFonce As Integer = 49152
    Public Const VertTtresFonce As Integer = 32768
    Public Const VertTresTresFonce As Integer = 16384
    Public Const BleuTresTresClair As Integer = 16761024
    Public Const BleuTresClair As Integer = 16744576
    Public Const BleuClair As Integer = 16728128
    Public Const BleuFonce As Integer = 12582912
    Public Const BleuTtresFonce As Integer = 8388608
    Public Const BleuTresTresFonce As Integer = 4194304
    Public Const jaune As Integer = 65535
    Public Const jaune_tres_clair As Integer = 12648447
    Public Const JauneClair As Integer = 8454143
    Public Const jaune_fonce As Integer = 4259839
    Public Const jaune_tres_fonce As Integer = 65535
    ''' <summary>
    ''' Values written as &amp;H8000000x have the high bit set, so they are negative as Integer.
    ''' They follow the VB6 system-colour form, where the low bits index a system colour instead of
    ''' giving RGB, so FromOle resolves them to the current system colour rather than a fixed grey.
    ''' </summary>
    Public Const GrisFonce As Integer = &H8000000C
    Public Const Gris As Integer = 8421504
    Public Const GrisClair As Integer = 12632256
    Public Const GrisTresClair As Integer = 14737632
    Public Const GrisTresTresClair As Integer = &H8000000F
    Public Const Orange As Integer = 33023
    Public Const OrangeTresClair As Integer = 8438015
    Public Const OrangeClair As Integer = 49407
    Public Const OrangeFonce As Integer = 16576
    Public Const Rose As Integer = 8421631
    Public Const Violet As Integer = 16711935
    Public Const violet_fonce As Integer = 8388736
    Public Const RougeCaption As Integer = 192
    Public Const GrumeColor As Integer = 192
    Public Const GrisFond As Integer = &H8000000F
    Public Const jaune_fond As Integer = 12648447
    Public Const rouge_fonce As Integer = 128
    Public Const vert_fonce As Integer = 32768
    Public Const bleu_fonce As Integer = 8388608
    Public Const bleu_clair As Integer = 16744576
    Public Const bleu_ciel As Integer = 16776960
    Public Const bleu_violet As Integer = 16744576
    Public Const jaune_clair As Integer = 12648447
    Public Const label_color As Integer = 192
    Public Const gris_tres_clair As Integer = 14737632
    Public Const gris_fonce As Integer = 8421504

    ''' <summary>
    ''' Returns the milliseconds since Windows started as a 32-bit count. Declared as Int32, it
    ''' reads negative after about 24.8 days (2^31 ms) of uptime and wraps around after about 49.7
    ''' days.
    ''' </summary>
    Public Declare Function timeGetTime Lib "winmm.dll" Alias "timeGetTime" () As Int32
    'Win32 : Fonction de Temporisation
    Public Declare Function agInp Lib "apigid32.dll" (ByVal adport As Short) As Byte
    'apigid32 : Lecture d'une adresse d'E/S
    Public Declare Sub agOutp Lib "apigid32.dll" (ByVal adport As Short, ByVal Data As Byte)
    'apigid32 : Ecriture d'une adresse d'E/S
    Public Declare Function WaitForSingleObjectEx Lib "kernel32.dll" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer, ByVal bAlertable As Boolean) As Integer
    'Win32 : Attente de libération d'une application
    Public Declare Function SendMessageLong Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Int32, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    'Win32 ; Envoie de message
    Public Declare Function VarPtrArray Lib "msvbvm60.dll" Alias "VarPtr" (ByRef var As String()) As Integer
    'Win32 ; Donne l'adresse (pointeur) d'un tableau de chaînes
    Public Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer) As Integer
    'Win32 : Information sur la structure d'une fenêtre.
    Declare Function ShowCaret Lib "user32" Alias "ShowCaret" (ByVal hwnd As Integer) As Long
    ''' <summary>
    ''' Hiding the caret is cumulative: two HideCaret calls need two ShowCaret calls before the
    ''' caret appears again.
    ''' </summary>
    Declare Function HideCaret Lib "user32" Alias "HideCaret" (ByVal hwnd As Integer) As Long

#Region "Déclaration des variables"

    ''' <summary>
    ''' Version data is read in three steps. GetFileVersionInfoSize gives the buffer length,
    ''' GetFileVersionInfo fills a buffer of that length, and VerQueryValue then picks a sub-block
    ''' out of it. A size of 0 means the file has no version resource.
    ''' </summary>
    Private Declare Function GetFileVersionInfo Lib "Version.dll" Alias "GetFileVersionInfoA" (ByVal lptstrFilename As String, ByVal dwHandle As Integer, ByVal dwLen As Integer, ByRef lpData As String) As Integer
    'version
    Private Declare Function GetFileVersionInfoSize Lib "Version.dll" Alias "GetFileVersionInfoSizeA" (ByVal lptstrFilename As String, ByRef lpdwHandle As Integer) As Integer

    ''' <summary>
    ''' An lpSubBlock of "\" selects the fixed numeric version block, while paths under
    ''' "\StringFileInfo\" select text values. puLen returns the length of what was found.
    ''' </summary>
    Private Declare Function VerQueryValue Lib "Version.dll" Alias "VerQueryValueA" (ByRef pBlock As String, ByVal lpSubBlock As String, ByRef lplpBuffer As String, ByRef puLen As Integer) As Integer

    ''' <summary>
    ''' Returns ERROR_SUCCESS (0) on success, with the handle in phkResult. Any other result is a
    ''' Win32 error code, and then phkResult holds no usable key. Each key that opens successfully
    ''' needs a matching RegCloseKey.
    ''' </summary>
    Public Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal Hkey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Public Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal Hkey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    'Overload
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal Hkey As Integer) As Integer
    ''' <summary>
    ''' lpcbData works in both directions. Set it to the buffer size in bytes before the call; on
    ''' return it holds the number of bytes written, and the call returns ERROR_MORE_DATA when the
    ''' buffer is too small.
    ''' </summary>
    Public Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal Hkey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As String, ByRef lpcbData As Integer) As Integer

    ''' <summary>
    ''' cbData is a byte count. For string types it should include the terminating null, so "abc"
    ''' takes 4 bytes in ANSI.
    ''' </summary>
    Public Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal Hkey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpData As String, ByVal cbData As Integer) As Integer

    ' constantes pour la base de registre
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    ''' <summary>
    ''' The predefined root keys are fixed handle values with the high bit set, so as Integer they
    ''' are negative; HKEY_CURRENT_USER, for example, is -2147483647.
    ''' </summary>
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
    ' Error codes
    Public Const ERROR_SUCCESS As Short = &H0S
    'version

    '--- for PING
    Public Const IdNonDefini As Short = -1
    ''' <summary>
    ''' A ping follows three steps. IcmpCreateFile opens a handle, IcmpSendEcho sends one echo and
    ''' waits up to Timeout milliseconds, and IcmpCloseHandle releases the handle. IcmpSendEcho
    ''' returns the number of replies received, 0 when none came back, and puts the status in the
    ''' reply structure.
    ''' </summary>
    Private Declare Function IcmpCreateFile Lib "icmp.dll" () As Integer
    Private Declare Function IcmpCloseHandle Lib "icmp.dll" (ByVal IcmpHandle As Integer) As Integer
    ''' <summary>
    ''' DestinationAddress is a numeric IPv4 address as returned by inet_addr, not a host name.
    ''' ReplySize must cover the reply structure plus the echoed data.
    ''' </summary>
    Private Declare Function IcmpSendEcho Lib "icmp.dll" (ByVal IcmpHandle As Integer, ByVal DestinationAddress As Integer, ByVal RequestData As String, ByVal RequestSize As Integer, ByVal RequestOptions As Integer, ByRef ReplyBuffer As ICMP_ECHO_REPLY, ByVal ReplySize As Integer, ByVal Timeout As Integer) As Integer

    Private Declare Function WSAGetLastError Lib "wsock32" () As Integer
    ''' <summary>
    ''' Winsock must be started before gethostname, gethostbyname or inet_addr are used, and stopped
    ''' with WSACleanup afterwards. Each successful WSAStartup needs its own WSACleanup.
    ''' </summary>
    Private Declare Function WSAStartup Lib "wsock32" (ByVal wVersionRequired As Integer, ByRef lpWSAData As WSADATA) As Integer
    Private Declare Function WSACleanup Lib "wsock32" () As Integer
    Private Declare Function gethostname Lib "wsock32" (ByVal szHost As String, ByVal dwHostLen As Integer) As Integer
    ''' <summary>
    ''' Returns the address of a HOSTENT structure owned by Winsock, or 0 when the name cannot be
    ''' resolved. The data must be copied out before the next Winsock call on the same thread.
    ''' </summary>
    Private Declare Function gethostbyname Lib "wsock32" (ByVal szHost As String) As Integer
    ''' <summary>
    ''' Converts dotted-decimal text to a 32-bit address in network byte order; text that is not a
    ''' valid address gives INADDR_NONE.
    ''' </summary>
    Private Declare Function inet_addr Lib "wsock32" (ByVal s As String) As Integer

    'Winsock Constants
    Private Const IP_SUCCESS As Integer = 0
    ''' <summary>
    ''' Echo status codes are IP_STATUS_BASE plus an offset, so IP_REQ_TIMED_OUT is 11000 + 10 =
    ''' 11010. A status of IP_SUCCESS (0) means the echo came back.
    ''' </summary>
    Private Const IP_STATUS_BASE As Integer = 11000
    Private Const IP_BUF_TOO_SMALL As Integer = 11001
    Private Const IP_DEST_NET_UNREACHABLE As Integer = 11002
    Private Const IP_DEST_HOST_UNREACHABLE As Integer = 11003
    Private Const IP_DEST_PROT_UNREACHABLE As Integer = 11004
    Private Const IP_DEST_PORT_UNREACHABLE As Integer = 11005
    Private Const IP_NO_RESOURCES As Integer = 11006
    Private Const IP_BAD_OPTION As Integer = 11007
    Private Const IP_HW_ERROR As Integer = 11008
    Private Const IP_PACKET_TOO_BIG As Integer = 11009
    Private Const IP_REQ_TIMED_OUT As Integer = 11010
    Private Const IP_BAD_REQ As Integer = 11011
    Private Const IP_BAD_ROUTE As Integer = 11012
    Private Const IP_TTL_EXPIRED_TRANSIT As Integer = 11013
    Private Const IP_TTL_EXPIRED_REASSEM As Integer = 11014
    Private Const IP_PARAM_PROBLEM As Integer = 11015
    Private Const IP_SOURCE_QUENCH As Integer = 11016
    Private Const IP_OPTION_TOO_BIG As Integer = 11017
    Private Const IP_BAD_DESTINATION As Integer = 11018
    Private Const IP_ADDR_DELETED As Integer = 11019
    Private Const IP_SPEC_MTU_CHANGE As Integer = 11020
    Private Const IP_MTU_CHANGE As Integer = 11021
    Private Const IP_UNLOAD As Integer = 11022
    Private Const IP_ADDR_ADDED As Integer = 11023
    Private Const IP_GENERAL_FAILURE As Integer = 11050
    Private Const MAX_IP_STATUS As Integer = 11050
    Private Const IP_PENDING As Integer = 11255
    ''' <summary>
    ''' The time, in milliseconds, to wait for each echo reply, so an unreachable host costs about
    ''' half a second per attempt.
    ''' </summary>
    Private Const PING_TIMEOUT As Integer = 500
    ''' <summary>
    ''' The Winsock version word packs the major version in the low byte and the minor version in
    ''' the high byte, so &amp;H101 asks for version 1.1.
    ''' </summary>
    Private Const WS_VERSION_REQD As Integer = &H101
    Private Const MIN_SOCKETS_REQD As Integer = 1
    Private Const SOCKET_ERROR As Integer = -1
    Private Const INADDR_NONE As Integer = &HFFFFFFFF
    ''' <summary>
    ''' These match the Winsock lengths of the description and status texts in WSADATA; each field
    ''' holds one more character for the terminating null.
    ''' </summary>
    Private Const MAX_WSADescription As Integer = 256
    Private Const MAX_WSASYSStatus As Integer = 128
    Private Const nb As Short = 256

    Private Const VER_PLATFORM_WIN32s As Integer = 0

    ''' <summary>
    ''' Share modes combine with Or, so FILE_SHARE_READ Or FILE_SHARE_WRITE gives 3. OPEN_EXISTING
    ''' makes the open fail when the file is absent instead of creating it.
    ''' </summary>
    Public Const FILE_SHARE_READ As Integer = &H1
    Public Const FILE_SHARE_WRITE As Integer = &H2
    Public Const GENERIC_WRITE As Integer = &H40000000
    Public Const OPEN_EXISTING As Short = 3S


    '--- End of code for ping

#End Region

    'Gestion de la mémoire curseur
    'Valeur spéciales pour la gestion de la mémoire curseur
    Public Const IdCurseurPrecedent As Short = -1
    ''' <summary>
    ''' Cursor memory uses three negative values, -1, -2 and -3. Because they differ from one
    ''' another and are below zero, they stay separate from any cursor value 0 or above.
    ''' </summary>
    Public Const IdCurseurNonDefini As Short = -2
    Public Const IdMemoCurseur As Short = -3
    Private memCurseur() As Short
    Private ListeWindows() As String

    Private Const cod As String = "2584125896"

    'Age du patient
    Public nb_mois_age_patient As Integer
    Public nb_annee_age_patient As Integer
    Public nb_jours_age_patient As Integer

    Public FrequenceClock As Decimal
    Public OffsetTimer As Double

    'Indicateurs de fonctionnement
    Public FlgVb As Boolean
    Public FlgDev As Boolean
    Public FlgControleDecomp As Boolean
    Public FlgAccesDirectFrm As Boolean
    Public FlgJournal As Boolean
    Public flg_demo As Boolean
    Public flg_debug As Boolean
    Public flg_sherpa As Boolean

    'Dates du jour
    Public sDateJourDetail As String
    Public sDateJour As String
    Public sDateJourHeure As String
    Public sDateSysteme As String
    Public sHeureJour As String
    Public FlgDateSamedi As Boolean
    Public FlgDateDimanche As Boolean

    Public Const sep_fin_critere As String = "^"

    'Environnement
    Public Flg_Os_NT As Boolean
    Public NomMachine As String
    Public RepertoireWindows As String
    Public Parametres As TypeParametres
    Public NomCompletControleIni As String
    Public NomCompletAppExe As String
    Public NomCompletAppIni As String
    Public NomCompletJournal As String
    Public RepertoireLoocal As String
    Public RepertoireLoocalSansSlash As String
    Public RepertoireTemp As String
    Public RepertoireNouveau As String


#Region "Déclaration des constantes système"

    ' Winuser Functions

    Private Declare Function GetVersionEx Lib "kernel32.dll" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFO) As Integer
    ''' <summary>
    ''' Returns 0, 1 or 2 (TIME_ZONE_ID_UNKNOWN, _STANDARD or _DAYLIGHT) to show which of the two
    ''' offsets in the structure is in force, or &amp;HFFFFFFFF on failure.
    ''' </summary>
    Private Declare Function GetTimeZoneInformation Lib "kernel32" (ByRef lpTimeZoneInformation As TIME_ZONE_INFORMATION) As Integer

    Private Const TIME_ZONE_ID_UNKNOWN As Short = 0
    Private Const TIME_ZONE_ID_STANDARD As Short = 1 'Heure d'hiver
    Private Const TIME_ZONE_ID_DAYLIGHT As Short = 2 'Heure d'été

    Public NumErr As Integer
    Public DescriptionErr As String

    ''' <summary>
    ''' lpEnumFunc is the address of a callback that Windows calls once for each top-level window,
    ''' passing lParam through. Enumeration stops early when the callback returns 0.
    ''' </summary>
    Public Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' lpString must be allocated with cch characters, where cch includes the null. The return
    ''' value is the text length copied.
    ''' </summary>
    ''' <summary>
    ''' Windows keeps a display counter, and the cursor shows while it is 0 or more. Every call with
    ''' 0 must be matched by one with a non-zero value.
    ''' </summary>
    Public Declare Function ShowCursor Lib "user32" (ByVal bShow As Integer) As Integer
    ''' <summary>
    ''' Takes screen coordinates, so a point inside a form must first be converted with
    ''' ClientToScreen.
    ''' </summary>
    Public Declare Function SetCursorPos Lib "user32" (ByVal x As Integer, ByVal y As Integer) As Integer
    ''' <summary>
    ''' Counts are 64-bit. Seconds = (end - start) / frequency; for example, 30,000,000 ticks at
    ''' 10,000,000 per second is 3 s.
    ''' </summary>
    ''' <summary>
    ''' A result above 32 means success. A value of 32 or less is an error code, such as SE_ERR_FNF
    ''' or SE_ERR_NOASSOC.
    ''' </summary>
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    ''' <summary>
    ''' Returns a value above 31 on success; lower values are errors. The command line is split into
    ''' an executable path and arguments, so a path containing spaces needs quotes.
    ''' </summary>
    Public Declare Function WinExec Lib "kernel32.dll" (ByVal lpCmdLine As String, ByVal nCmdShow As Integer) As Integer

    ''' <summary>
    ''' Writing to the clipboard follows the order OpenClipboard, EmptyClipboard, SetClipboardData,
    ''' then CloseClipboard. Once SetClipboardData succeeds, the system owns hMem and the caller
    ''' must not free it. While the clipboard stays open, other programs cannot use it.
    ''' </summary>
    Private Declare Function CloseClipboard Lib "user32.dll" () As Integer
    ''' <summary>
    ''' Each GetDC must be balanced by a ReleaseDC with the same window handle. DCs from
    ''' CreateCompatibleDC are freed with DeleteDC instead.
    ''' </summary>
    Private Declare Function ReleaseDC Lib "user32.dll" (ByVal hwnd As Integer, ByVal hdc As Integer) As Integer
    Private Declare Function OpenClipboard Lib "user32.dll" (ByVal hwnd As Integer) As Integer
    Private Declare Function EmptyClipboard Lib "user32.dll" () As Integer
    Private Declare Function SetClipboardData Lib "user32.dll" (ByVal wFormat As Integer, ByVal hMem As Integer) As Integer

    ''' <summary>
    ''' Converts the point in place through the ByRef structure; ScreenToClient does the reverse
    ''' conversion for the same window.
    ''' </summary>
    Public Declare Function ClientToScreen Lib "user32.dll" (ByVal hwnd As Integer, ByRef lpPoint As POINTAPI) As Integer
    Public Declare Function ScreenToClient Lib "user32.dll" (ByVal hwnd As Integer, ByRef lpPoint As POINTAPI) As Integer
    ''' <summary>
    ''' Returns the previous parent handle, or 0 on failure.
    ''' </summary>
    Public Declare Function SetParent Lib "user32.dll" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer
    Public Declare Function GetParent Lib "user32.dll" (ByVal hWndChild As Integer) As Integer
    ''' <summary>
    ''' Sends all mouse input to this window until ReleaseCapture is called or another window takes
    ''' the capture. GetCapture tells which window holds it now.
    ''' </summary>
    Public Declare Function SetCapture Lib "user32.dll" (ByVal hwnd As Integer) As Integer
    Public Declare Function GetCapture Lib "user32.dll" () As Integer
    Public Declare Function ReleaseCapture Lib "user32.dll" () As Integer
    Public Declare Function GetCursorPos Lib "user32.dll" (ByRef lpPoint As POINTAPI) As Integer
    ''' <summary>
    ''' Expects screen coordinates, such as those returned by GetCursorPos.
    ''' </summary>
    Public Declare Function WindowFromPoint Lib "user32.dll" (ByVal xPoint As Integer, ByVal yPoint As Integer) As Integer
    ''' <summary>
    ''' lParam is passed by reference here, so the receiving window gets the address of an Integer
    ''' it can read or write. SendMessageLong, on the same entry point, passes lParam as a plain
    ''' value.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    ''' <summary>
    ''' SendMessage waits until the window has processed the message and returns its result.
    ''' PostMessage only queues the message and returns at once, so its lParam must not point to
    ''' data that could be gone by the time the message is handled.
    ''' </summary>
    Public Declare Function PostMessage Lib "user32.dll" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function GetMenuItemCount Lib "user32.dll" (ByVal hMenu As Integer) As Integer
    Public Declare Function GetSystemMetrics Lib "user32.dll" (ByVal nIndex As Integer) As Integer
    ''' <summary>
    ''' With bRevert set to 0, returns the window's modifiable copy of the system menu. Items are
    ''' then removed with RemoveMenu and MF_BYPOSITION, where the last item is at position
    ''' GetMenuItemCount - 1.
    ''' </summary>
    Public Declare Function GetSystemMenu Lib "user32.dll" (ByVal hwnd As Integer, ByVal bRevert As Integer) As Integer
    Public Declare Function GetFocus Lib "user32.dll" () As Integer
    ''' <summary>
    ''' The result is negative while the key is down, because the high bit of the Short is set. Bit
    ''' 0 is set while a toggle key such as Caps Lock is on.
    ''' </summary>
    Public Declare Function GetKeyState Lib "user32.dll" (ByVal nVirtKey As Integer) As Short
    Public Declare Function RemoveMenu Lib "user32.dll" (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
    ''' <summary>
    ''' Fills a 256-byte array, one entry per virtual key, where each byte has the same high-bit and
    ''' low-bit meaning as in GetKeyState.
    ''' </summary>
    Public Declare Function GetKeyboardState Lib "user32.dll" (ByVal pbKeyState() As Byte) As Integer
    ''' <summary>
    ''' Once this succeeds, the system owns hRgn, so it must not be passed to DeleteObject
    ''' afterwards. With bRedraw set to True, the window repaints at once.
    ''' </summary>
    Public Declare Function SetWindowRgn Lib "user32.dll" (ByVal hwnd As Integer, ByVal hRgn As Integer, ByVal bRedraw As Boolean) As Integer

#End Region

#Region "Déclaration des Fonctions API du menu contextuel de windows"

    ''' <summary>
    ''' The point is in screen coordinates. dwFlags chooses what is returned when the point lies on
    ''' no monitor.
    ''' </summary>
    Public Declare Function MonitorFromPoint Lib "user32.dll" (ByVal pt As Drawing.Point, ByVal dwFlags As UInteger) As IntPtr
    ''' <summary>
    ''' Returns an HRESULT, 0 on success, and writes the scale as a percentage, for example 150 for
    ''' 150 % scaling. Shcore.dll exists only from Windows 8.1 on, so on older systems the call
    ''' cannot be loaded.
    ''' </summary>
    Public Declare Function GetScaleFactorForMonitor Lib "Shcore.dll" (ByVal hMonitor As IntPtr, ByRef deviceScaleFactor As Int32) As IntPtr


    ''' <summary>
    ''' Simulates a key event. A press needs a second call with the key-up flag in dwFlags; without
    ''' it, the key stays logically down.
    ''' </summary>
    Private Declare Sub keybd_event Lib "user32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    ''' <summary>
    ''' A window handle of 0 returns a DC for the whole screen.
    ''' </summary>
    Private Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
    ''' <summary>
    ''' Fills in the screen coordinates of the outer window, including its frame and caption.
    ''' </summary>
    Private Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECT) As Integer

#End Region

#Region "Déclaration des Fonctions API Graphiques"
    ''' <summary>
    ''' With GWL_WNDPROC, this replaces the window procedure and returns the previous one. That
    ''' previous address must be kept, used with CallWindowProc for messages the new procedure does
    ''' not handle, and put back before the window is destroyed.
    ''' </summary>
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Public Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As Integer, ByVal hwnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Returns the object that was selected into the DC before. It has to be selected back before
    ''' either the DC or the new object is deleted.
    ''' </summary>
    Private Declare Function SelectObject Lib "GDI32.DLL" (ByVal hdc As Integer, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteDC Lib "GDI32.DLL" (ByVal hdc As Integer) As Integer

    ''' <summary>
    ''' To copy off screen: create a DC with CreateCompatibleDC, create a bitmap with
    ''' CreateCompatibleBitmap from the source DC, select it, BitBlt, then restore the old object,
    ''' DeleteDC and DeleteObject. The bitmap must come from the source DC rather than the memory
    ''' DC, because a new memory DC starts with a 1x1 monochrome bitmap.
    ''' </summary>
    Private Declare Function CreateCompatibleBitmap Lib "GDI32.DLL" (ByVal hdc As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer
    Private Declare Function CreateCompatibleDC Lib "GDI32.DLL" (ByVal hdc As Integer) As Integer

    ''' <summary>
    ''' hDestRgn must already exist. The return value is the resulting region type, and 0 means an
    ''' error.
    ''' </summary>
    Public Declare Function CombineRgn Lib "GDI32.DLL" (ByVal hDestRgn As Integer, ByVal hSrcRgn1 As Integer, ByVal hSrcRgn2 As Integer, ByVal nCombineMode As Integer) As Integer
    Public Declare Function DeleteObject Lib "GDI32.DLL" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' Scales the source rectangle to the destination size; when both sizes are equal, it acts like
    ''' BitBlt.
    ''' </summary>
    Public Declare Function StretchBlt Lib "GDI32.DLL" (ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer) As Integer

    Private Declare Function BitBlt Lib "GDI32.DLL" (ByVal hDestdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer

    ''' <summary>
    ''' With index 88 (LOGPIXELSX), returns horizontal dots per inch, which is 96 at 100 % scaling.
    ''' </summary>
    Public Declare Function GetDeviceCaps Lib "GDI32.DLL" (ByVal hdc As IntPtr, ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' These key constants use the Windows virtual-key codes, so they can be compared directly with
    ''' GetKeyState arguments or with KeyCode values.
    ''' </summary>
    Public Const KEY_LBUTTON As Integer = 1
    Public Const KEY_RBUTTON As Integer = 2
    Public Const KEY_CANCEL As Integer = 3
    Public Const KEY_MBUTTON As Integer = 4
    Public Const KEY_BACK As Integer = 8
    Public Const KEY_TAB As Integer = 9
    Public Const KEY_CLEAR As Integer = 12
    Public Const KEY_RETURN As Integer = 13
    Public Const KEY_SHIFT As Integer = 16
    Public Const KEY_CONTROL As Integer = 17
    Public Const KEY_MENU As Integer = 18
    Public Const KEY_PAUSE As Integer = 19
    Public Const KEY_CAPITAL As Integer = 20
    Public Const KEY_ESCAPE As Integer = 27
    Public Const KEY_SPACE As Integer = 32
    Public Const KEY_PRIOR As Integer = 33
    Public Const KEY_NEXT As Integer = 34
    Public Const KEY_END As Integer = 35
    Public Const KEY_HOME As Integer = 36
    Public Const KEY_LEFT As Integer = 37
    Public Const KEY_UP As Integer = 38
    Public Const KEY_RIGHT As Integer = 39
    Public Const KEY_DOWN As Integer = 40
    Public Const KEY_SELECT As Integer = 41
    Public Const KEY_PRINT As Integer = 42
    Public Const KEY_EXECUTE As Integer = 43
    Public Const KEY_SNAPSHOT As Integer = 44
    Public Const KEY_INSERT As Integer = 45
    Public Const KEY_delete As Integer = 46
    Public Const KEY_HELP As Integer = 47
    ''' <summary>
    ''' Keypad digits are consecutive, so digit n is KEY_NUMPAD0 + n; for example, 7 gives 103.
    ''' </summary>
    Public Const KEY_NUMPAD0 As Integer = 96
    Public Const KEY_NUMPAD1 As Integer = 97
    Public Const KEY_NUMPAD2 As Integer = 98
    Public Const KEY_NUMPAD3 As Integer = 99
    Public Const KEY_NUMPAD4 As Integer = 100
    Public Const KEY_NUMPAD5 As Integer = 101
    Public Const KEY_NUMPAD6 As Integer = 102
    Public Const KEY_NUMPAD7 As Integer = 103
    Public Const KEY_NUMPAD8 As Integer = 104
    Public Const KEY_NUMPAD9 As Integer = 105
    Public Const KEY_MULTIPLY As Integer = 106
    Public Const KEY_ADD As Integer = 107
    Public Const KEY_SEPARATOR As Integer = 108
    Public Const KEY_SUBTRACT As Integer = 109
    Public Const KEY_DECIMAL As Integer = 110
    Public Const KEY_DIVIDE As Integer = 111
    ''' <summary>
    ''' Function keys are consecutive, so Fn is KEY_F1 + n - 1; for example, F5 is 112 + 4 = 116.
    ''' </summary>
    Public Const KEY_F1 As Integer = 112
    Public Const KEY_F2 As Integer = 113
    Public Const KEY_F3 As Integer = 114
    Public Const KEY_F4 As Integer = 115
    Public Const KEY_F5 As Integer = 116
    Public Const KEY_F6 As Integer = 117
    Public Const KEY_F7 As Integer = 118
    Public Const KEY_F8 As Integer = 119
    Public Const KEY_F9 As Integer = 120
    Public Const KEY_F10 As Integer = 121
    Public Const KEY_F11 As Integer = 122
    Public Const KEY_F12 As Integer = 123
    Public Const KEY_F13 As Integer = 124
    Public Const KEY_F14 As Integer = 125
    Public Const KEY_F15 As Integer = 126
    Public Const KEY_F16 As Integer = 127
    Public Const KEY_NUMLOCK As Integer = 144
    Public Const key_arret_defil As Integer = 145
    Public Const key_duplic As Integer = 146
    Public Const key_nouveau As Integer = 147
    Public Const key_ajout As Integer = 148
    Public Const key_insert_edit As Integer = 149
    Public Const key_ajoute_list As Integer = 150

#End Region

#Region "Déclaration des constantes utilisés par les Cris "

    ''' <summary>
    ''' The access right to request from OpenProcess when the handle is only needed for
    ''' WaitForSingleObject, which then returns WAIT_OBJECT_0 once the process ends.
    ''' </summary>
    Public Const SYNCHRONIZE As Integer = &H100000


    Public Const WAIT_OBJECT_0 As Short = &H0S

    ''' <summary>
    ''' With the extended UI on, the down arrow opens a combo box's list instead of stepping through
    ''' the selection. CB_SETEXTENDEDUI turns it on with a wParam of 1.
    ''' </summary>
    Public Const CB_GETEXTENDEDUI As Integer = &H156 'Windows.h + 342

    Public Const CB_SETEXTENDEDUI As Integer = &H155 'Windows.h + 341

    ''' <summary>
    ''' Sent with SendMessage, this returns a non-zero value while the drop-down list is open.
    ''' </summary>
    Public Const CB_GETDROPPEDSTATE As Integer = &H157 'Windows.h + 343

    ''' <summary>
    ''' Returns the index of the first visible list item. Sending that index back with
    ''' LB_SETTOPINDEX after the list is refilled restores the scroll position.
    ''' </summary>
    Public Const LB_GETTOPINDEX As Integer = &H18E 'Windows.h + 398

    Public Const LB_SETTOPINDEX As Integer = &H197 'Windows.h + 407

    ''' <summary>
    ''' Equals -20, the index of the extended style. Reading it with GetWindowLong, adding
    ''' WS_EX_APPWINDOW with Or and writing it back with SetWindowLong gives the window a taskbar
    ''' button and leaves the other style bits unchanged.
    ''' </summary>
    Public Const GWL_EXSTYLE As Short = (-&H14S)

    Public Const WS_EX_APPWINDOW As Integer = &H40000

#End Region

#Region "Déclaration des constantes utilisés par DMP "
    ' Color constants
    '
    Public Const black As Integer = &H0S
    ''' <summary>
    ''' These use the same &amp;H00BBGGRR layout as the colours above: YELLOW &amp;HFFFF is full red
    ''' plus full green, and CYAN &amp;HFFFF00 is full green plus full blue.
    ''' </summary>
    Public Const RED As Integer = &HFFS
    Public Const GREEN As Integer = &HFF00
    Public Const YELLOW As Integer = &HFFFF
    Public Const blue As Integer = &HFF0000
    Public Const MAGENTA As Integer = &HFF00FF
    Public Const CYAN As Integer = &HFFFF00
    Public Const WHITE As Integer = &HFFFFFF

    '
    ' Keyboard codes
    '
    Public Const LEFT_BUTTON As Short = 1S
    ''' <summary>
    ''' Each mouse button is a separate bit (1, 2 and 4), so pressed buttons can be combined; left
    ''' plus right gives 3.
    ''' </summary>
    Public Const RIGHT_BUTTON As Short = 2S
    Public Const MIDDLE_BUTTON As Short = 4S

    ''' <summary>
    ''' A message box style is built by adding one value from each group: buttons in the low hex
    ''' digit, the icon in the next digit, and the default button and modality above that. For
    ''' example, MB_YESNO + MB_ICONQUESTION + MB_DEFBUTTON2 is 4 + 32 + 256 = 292.
    ''' </summary>
    Public Const MB_OK As Short = &H0S
    Public Const MB_OKCANCEL As Short = &H1S
    Public Const MB_ABORTRETRYIGNORE As Short = &H2S
    Public Const MB_YESNOCANCEL As Short = &H3S
    Public Const MB_YESNO As Short = &H4S
    Public Const MB_RETRYCANCEL As Short = &H5S

    Public Const MB_ICONsp_arret As Short = &H10S '0x10
    Public Const MB_ICONQUESTION As Short = &H20S '0x20
    Public Const MB_ICONEXCLAMATION As Short = &H30S '0x30
    Public Const MB_ICONINFORMATION As Short = &H40S '0x40

    Public Const MB_APPLMODAL As Short = &H0S
    Public Const MB_DEFBUTTON1 As Short = &H0S
    Public Const MB_DEFBUTTON2 As Short = &H100S
    Public Const MB_DEFBUTTON3 As Short = &H200S
    Public Const MB_SYSTEMMODAL As Short = &H1000S

    ''' <summary>
    ''' A message box returns one of these values to show which button was pressed; a Yes/No box
    ''' returns IDYES (6) or IDNO (7).
    ''' </summary>
    Public Const IDCANCEL As Short = 2S
    Public Const IDABORT As Short = 3S
    Public Const IDRETRY As Short = 4S
    Public Const IDIGNORE As Short = 5S
    Public Const IDYES As Short = 6S
    Public Const IDNO As Short = 7S


    ''' <summary>
    ''' The modifier masks are single bits, so Shift with Ctrl gives 3, and a test such as (state
    ''' And ALT_MASK) &lt;&gt; 0 checks one key regardless of the others.
    ''' </summary>
    Public Const SHIFT_MASK As Short = &H1S '0x0001
    Public Const Ctrl_Mask As Short = &H2S '0x0002
    Public Const ALT_MASK As Short = &H4S '0x0004

    '
    ' MDI stuff -------------------------------------------
    '
    Public Const CASCADE As Short = 0S
    Public Const TILE_HORIZONTAL As Short = 1S
    Public Const TILE_VERTICAL As Short = 2S
    Public Const ARRANGE_ICONS As Short = 3S

    ''' <summary>
    ''' These SetWindowPos flags combine with Or. For example, SWP_NOSIZE Or SWP_NOMOVE (3) changes
    ''' only the Z order, typically together with HWND_TOPMOST.
    ''' </summary>
    Public Const SWP_NOSIZE As Integer = &H1
    Public Const SWP_NOMOVE As Integer = &H2
    Public Const SWP_NOZORDER As Integer = &H4
    Public Const SWP_NOREDRAW As Integer = &H8
    Public Const SWP_NOACTIVATE As Integer = &H10
    Public Const SWP_DRAWFRAME As Integer = &H20
    Public Const SWP_SHOWWINDOW As Integer = &H40
    Public Const SWP_HIDEWINDOW As Integer = &H80
    Public Const SWP_NOCOPYBITS As Integer = &H100
    Public Const SWP_NOREPOSITION As Integer = &H200

    Public Const HWND_TOP As Short = 0S
    Public Const HWND_BOTTOM As Short = 1S
    ''' <summary>
    ''' HWND_TOPMOST (-1) keeps the window above all windows that are not topmost, and
    ''' HWND_NOTOPMOST (-2) moves it back among them.
    ''' </summary>
    Public Const HWND_TOPMOST As Short = -1S
    Public Const HWND_NOTOPMOST As Short = -2S

    '
    ' Windows commands
    ' WM_KEYUP message
    '
    Public Const WM_KEYUP As Integer = &H101

    ' Windows commands
    ' WM_LBUTTONDOWN message
    '
    Public Const WM_LBUTTONDOWN As Integer = &H201 '0x0201

    '
    ' Windows commands
    ' WM_CYCAPTION message
    '
    Public Const SM_CYCAPTION As Short = &H4S
    ''' <summary>
    ''' These are indices for GetSystemMetrics. The caption height plus the border or frame sizes
    ''' give the gap between a window's outer size and its client area.
    ''' </summary>
    Public Const SM_CXBORDER As Short = &H5S
    Public Const SM_CYBORDER As Short = &H6S
    Public Const SM_CXDLGFRAME As Short = &H7S
    Public Const SM_CYDLGFRAME As Short = &H8S
    Public Const SM_CXFRAME As Short = &H20S
    Public Const SM_CYFRAME As Short = &H21S
    Public Const SM_CYCURSOR As Short = &HES
    '
    ' Virtual keycodes
    '
    Public Const VK_LBUTTON As Integer = &H1
    Public Const VK_RBUTTON As Integer = &H2

    '
    ' Values for 'Type' property
    '
    Public Const outclosed As Short = 0S
    ''' <summary>
    ''' Node states 0, 1 and 2 are distinct values, so each node takes exactly one of the three
    ''' types.
    ''' </summary>
    Public Const outopen As Short = 1S
    Public Const outLeaf As Short = 2S

    ''' <summary>
    ''' These message ids match the Windows values, so they can be sent with SendMessage or
    ''' PostMessage and compared with Message.Msg inside a WndProc override.
    ''' </summary>
    Public Const WM_NULL As Integer = &H0S
    Public Const WM_CREATE As Integer = &H1
    Public Const WM_DESTROY As Integer = &H2S
    Public Const WM_MOVE As Integer = &H3S
    Public Const WM_SIZE As Integer = &H5S

    Public Const WM_ACTIVATE As Integer = &H6S
    Public Const WA_INACTIVE As Short = 0S
    Public Const WA_ACTIVE As Short = 1S
    Public Const WA_CLICKACTIVE As Short = 2S

    Public Const WM_SETFOCUS As Integer = &H7S
    Public Const WM_KILLFOCUS As Integer = &H8S
    Public Const WM_ENABLE As Integer = &HAS
    Public Const WM_SETREDRAW As Integer = &HBS
    Public Const WM_SETTEXT As Integer = &HCS
    Public Const WM_GETTEXT As Integer = &HDS
    Public Const WM_GETTEXTLENGTH As Integer = &HES
    Public Const WM_PAINT As Integer = &HFS
    ''' <summary>
    ''' WM_CLOSE asks a window to close and lets it refuse, whereas WM_DESTROY is sent once
    ''' destruction is already under way.
    ''' </summary>
    Public Const WM_CLOSE As Integer = &H10S
    Public Const WM_QUERYENDSESSION As Integer = &H11S
    Public Const WM_QUIT As Integer = &H12S
    Public Const WM_QUERYOPEN As Integer = &H13S
    Public Const WM_ERASEBKGND As Integer = &H14S
    Public Const WM_SYSCOLORCHANGE As Integer = &H15S
    Public Const WM_ENDSESSION As Integer = &H16S
    Public Const WM_SHOWWINDOW As Integer = &H18S
    Public Const WM_WININICHANGE As Integer = &H1AS
    Public Const WM_DEVMODECHANGE As Integer = &H1BS
    Public Const WM_ACTIVATEAPP As Integer = &H1CS
    Public Const WM_FONTCHANGE As Integer = &H1DS
    Public Const WM_TIMECHANGE As Integer = &H1ES
    Public Const WM_CANCELMODE As Integer = &H1FS '0x001F
    Public Const WM_SETCURSOR As Integer = &H20S
    Public Const WM_MOUSEACTIVATE As Integer = &H21S
    Public Const WM_CHILDACTIVATE As Integer = &H22S
    Public Const WM_QUEUESYNC As Integer = &H23S '0x0023'
    ''' <summary>
    ''' A raster operation for BitBlt and StretchBlt that copies source pixels onto the destination
    ''' unchanged.
    ''' </summary>
    Public Const rooll_SRCCOPY As Integer = &HCC0020

    '
    ' Open File API Constants
    '
    Public Const OF_READ As Integer = &H0S
    ''' <summary>
    ''' An OpenFile style combines one access mode (0 to 2), one share mode (&amp;H10 to &amp;H40)
    ''' and action flags. For example, OF_READ Or OF_SHARE_DENY_NONE is &amp;H40, while OF_EXIST
    ''' alone only checks that the file exists.
    ''' </summary>
    Public Const OF_WRITE As Integer = &H1S
    Public Const OF_READWRITE As Integer = &H2S
    Public Const OF_SHARE_COMPAT As Integer = &H0S
    Public Const OF_SHARE_EXCLUSIVE As Integer = &H10S
    Public Const OF_SHARE_DENY_WRITE As Integer = &H20S
    Public Const OF_SHARE_DENY_READ As Integer = &H30S
    Public Const OF_SHARE_DENY_NONE As Integer = &H40S
    Public Const OF_PARSE As Integer = &H100S
    Public Const OF_DELETE As Integer = &H200S
    Public Const OF_VERIFY As Integer = &H400S
    Public Const OF_CANCEL As Integer = &H800S
    Public Const OF_CREATE As Integer = &H1000S
    Public Const OF_PROMPT As Integer = &H2000S
    Public Const OF_EXIST As Integer = &H4000S
    Public Const OF_REOPEN As Integer = &H8000
    ''' <summary>
    ''' The path buffer in OFSTRUCT holds 128 bytes including the terminating null, which limits the
    ''' paths OpenFile accepts; MAX_PATH allows 260 for the other file APIs.
    ''' </summary>
    Public Const OFS_MAXPATHNAME As Short = 128S

    Public Const MAX_PATH As Short = 260S


    ''' <summary>
    ''' As nShowCmd, 0 starts a program without showing its window, and SW_SHOWNORMAL (1) shows it
    ''' normally.
    ''' </summary>
    Public Const SW_HIDE As Short = 0S
    '
    ' Shell Execute Info Mask
    '
    Public Const SEE_MASK_NOCLOSEPROCESS As Integer = &H40
    ''' <summary>
    ''' When SEE_MASK_NOCLOSEPROCESS is set in the mask, ShellExecuteEx returns the handle of the
    ''' started process in its structure, and that handle can be waited on. SEE_MASK_FLAG_NO_UI
    ''' suppresses error dialogs.
    ''' </summary>
    Public Const SEE_MASK_FLAG_NO_UI As Integer = &H400
    Public Const SEE_MASK_DOENVSUBST As Integer = &H200
    Public Const SEE_MASK_IDLIST As Integer = &H4
    Public Const SEE_MASK_FLAG_DDEWAIT As Integer = &H100

    Public Const SW_SHOWNORMAL As Short = 1S
    Public Const SE_ERR_FNF As Short = 2S
    Public Const SE_ERR_NOASSOC As Short = 31S

    ''' <summary>
    ''' As Integer this is -1. Passed as the timeout, it makes WaitForSingleObject wait until the
    ''' object is signalled, with no time limit.
    ''' </summary>
    Public Const INFINITE As Integer = &HFFFFFFFF
    ''' <summary>
    ''' WaitForSingleObject returns &amp;H102 (258) when the timeout runs out first and
    ''' WAIT_OBJECT_0 (0) when the object is signalled, so only a result of 0 means the process has
    ''' ended.
    ''' </summary>
    Public Const WAIT_TIMEOUT As Integer = &H102S

#End Region

#Region "Déclaration des fonctions API sur la gestion des fichiers .ini (Win32)"

    ''' <summary>
    ''' Returns the path length, and the path ends with a backslash. When nBufferLength is too
    ''' small, it returns the size needed instead, so a result larger than the buffer means the call
    ''' must be repeated with a bigger buffer.
    ''' </summary>
    Public Declare Function GetTempPath Lib "kernel32.dll" Alias "GetTempPathA" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer
    ''' <summary>
    ''' Profile functions without "Private" in their name read and write win.ini; the Private forms
    ''' take a file name.
    ''' </summary>
    Public Declare Function WriteProfileString Lib "kernel32.dll" Alias "WriteProfileStringA" (ByVal lpszSection As String, ByVal lpszKeyName As String, ByVal lpszString As String) As Integer
    Public Declare Function GetProfileSection Lib "kernel32.dll" Alias "GetProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer) As Integer
    Public Declare Function WriteProfileSection Lib "kernel32.dll" Alias "WriteProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String) As Integer
    ''' <summary>
    ''' lpReturnedString must be allocated with at least nSize characters before the call. The
    ''' return value is the number of characters copied, without the null. When the value is
    ''' truncated, it returns nSize - 1.
    ''' </summary>
    ''' <summary>
    ''' Creates the file and the section if they are missing. Passing Nothing as lpString deletes
    ''' the key, and Nothing as lpKeyName deletes the whole section.
    ''' </summary>
    ''' <summary>
    ''' Returns nDefault when the key is missing.
    ''' </summary>
    ''' <summary>
    ''' The result holds key=value entries separated by null characters and ends with two nulls.
    ''' </summary>
    Public Declare Function GetPrivateProfileSection Lib "kernel32.dll" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Replaces the whole section with the entries in lpString, so any key missing from that list
    ''' is removed from the file.
    ''' </summary>
    Public Declare Function WritePrivateProfileSection Lib "kernel32.dll" Alias "WritePrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    '
    ' Virtual keycodes
    '
    Public Const VK_SNAPSHOT As Byte = &H2CS

    '
    ' Restore mode
    '
    Public Const Ecran As Byte = 1
    Public Const OnlyForm As Byte = 0

#End Region

#Region "Déclaration des constantes de gestion des erreurs"
    Public Const id_erreur_mem As Short = 7 'memory full sur vb
    Public Const id_err_memoryfailed As Short = 32002

    '
    ' Shortcut constants
    '
#End Region

    '
    ' Declarations for using messagebox "boite à message dans WIN32)
    '
    ' Shortcut constants
    '
    Public TMessageBox As TextBox

    Public Const MF_REMOVE As Integer = &H1000

    ''' <summary>
    ''' Makes the nPosition argument of RemoveMenu a zero-based index instead of a command id.
    ''' </summary>
    Public Const MF_BYPOSITION As Integer = &H400

#Region "Déclaration des constantes et fonctions API de gestion des évènements (OS)"

    Private Const GW_HWNDNEXT As Integer = 2

    Public Const GWL_WNDPROC As Short = (-4S)

    Public xxLeft As Integer
    Public xxTop As Integer
    Public xxWidth As Integer
    Public xxHeight As Integer

#End Region

#Region "Fonctions API déclarations Ajouté "

    Public Declare Sub GlobalMemoryStatus Lib "kernel32.dll" (ByRef lpBuffer As memoryStatus)
    ''' <summary>
    ''' lpRootPathName must end with a backslash, as in "C:\". Both name buffers must be allocated
    ''' with the sizes passed, and the serial number comes back through the ByRef Integer.
    ''' </summary>
    Public Declare Function GetVolumeInformation Lib "kernel32.dll" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
    Public Declare Function OpenFile Lib "kernel32.dll" (ByVal lpFileName As String, ByRef lpReOpenBuff As OFSTRUCT, ByVal wStyle As Integer) As Integer
    ''' <summary>
    ''' Blocks the calling thread for the given number of milliseconds; on the UI thread, no
    ''' painting or input is handled during that time.
    ''' </summary>
    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Public Declare Function SHGetPathFromIDList Lib "shell32.dll" (ByVal pidList As Integer, ByVal lpBuffer As String) As Integer
    ''' <summary>
    ''' The size field of the structure must be set before the call. On success with
    ''' SEE_MASK_NOCLOSEPROCESS, the structure also receives the process handle.
    ''' </summary>
    Public Declare Function ShellExecuteEx Lib "shell32.dll" Alias "ShellExecuteExA" (ByRef lpExecInfo As SHELLEXECUTEINFO) As Integer
    Public Declare Function WaitForSingleObject Lib "kernel32.dll" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    ''' <summary>
    ''' Takes a process handle, such as one from OpenProcess or ShellExecuteEx, and returns the
    ''' process's numeric id.
    ''' </summary>
    Private Declare Function GetProcessId Lib "kernel32" (ByVal hProcessId As Integer) As Integer
    ''' <summary>
    ''' Either argument may be Nothing to match any class or any title. Returns 0 when no top-level
    ''' window matches.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    ''' <summary>
    ''' The return value is the thread id; the process id comes back through lpdwProcessId.
    ''' </summary>
    ''' <summary>
    ''' The cbSize field must be set before the call.
    ''' </summary>
    Private Declare Function GetGUIThreadInfo Lib "user32" (ByVal dwthreadid As Integer, ByRef lpguithreadinfo As GUITHREADINFO) As Integer
    ''' <summary>
    ''' Returns 0 on failure. A bInheritHandle of 0 keeps child processes from inheriting the
    ''' handle.
    ''' </summary>
    Private Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer
    ''' <summary>
    ''' Changes the variable only for this process and for processes it starts afterwards. Passing
    ''' Nothing as lpValue deletes the variable.
    ''' </summary>
    Private Declare Function SetEnvironmentVariable Lib "kernel32" Alias "SetEnvironmentVariableA" (ByVal lpName As String, ByVal lpValue As String) As Integer
    ''' <summary>
    ''' nSize is in/out: on entry the buffer size, on return the characters copied without the null.
    ''' </summary>
    ''' <summary>
    ''' dwOSVersionInfoSize must be set to the structure size before the call, or it fails.
    ''' </summary>
    Private Declare Function GetVersionExA Lib "kernel32" (ByRef lpVersionInformation As OSVERSIONINFO) As Short

    ''' <summary>
    ''' These are the dwPlatformId values reported by GetVersionEx: 2 marks the NT family, 1 the
    ''' Windows 9x family, and 0 (VER_PLATFORM_WIN32s) Win32s.
    ''' </summary>
    Private Const VER_PLATFORM_WIN32_WINDOWS As Short = 1
    Private Const VER_PLATFORM_WIN32_NT As Short = 2


#End Region

#Region "fonctions api : copie de mémoire"

    ''' <summary>
    ''' RtlMoveMemory copies NbBytes bytes and handles overlapping ranges correctly. The destination
    ''' must hold at least NbBytes, or the memory beyond it is overwritten.
    ''' </summary>
    Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As String, ByRef Source As String, ByVal NbBytes As Integer)
    ''' <summary>
    ''' In these variants, an argument declared ByVal As Integer is taken as a raw address, so it
    ''' must point to memory the process owns for at least NbBytes bytes.
    ''' </summary>
    Public Declare Sub CopyMemString Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As String, ByVal Source As Integer, ByVal NbBytes As Integer)
    Public Declare Sub CopyStringMem Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As Integer, ByVal Source As String, ByVal NbBytes As Integer)
    Public Declare Sub CopyMemTableauByte Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As Byte, ByVal Source As Integer, ByVal NbBytes As Integer)
    Public Declare Sub CopyTableauByteMem Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As Integer, ByRef Source As Byte, ByVal NbBytes As Integer)

#End Region


End Module
