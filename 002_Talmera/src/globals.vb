Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Talmera.Tests")>

''' <summary>
''' Les variables partagées que les écrans et les modules lisent sans les déclarer : chemins,
''' fichiers ini, liste des médecins, état des verrous, tables de la prescription, et le
''' démarrage qui les renseigne (frmNomMed_Load appelle Demarrage puis demarre_Teltarex).
''' </summary>
Partial Module bascommun

    ' --- chemins et fichiers ---
    ''' <summary>Dossier du programme (celui de l'exécutable), fixé par MDIPrincipal_Load.</summary>
    Public chemin As String
    ''' <summary>Nom du programme dont l'ini principal est chemin_slash &amp; nom_exe &amp; ".ini" (voir Demarrage).</summary>
    Public nom_exe As String
    Public chemin_nom_ini_etalon As String
    Public chemin_nom_mda As String
    Public cheminTeltarex As String
    Public cheminBasesTeltarex As String
    Public NomCompletBaseMed As String
    Public NomCompletBaseMedAbstract As String
    Public NomCompletBaseVar As String
    Public NomCompletBaseCom As String
    Public NomCompletBaseLoinc As String

    ' --- bases ouvertes par ouverture_bases ou par la prescription ---
    Public db_docu As DAO.Database
    Public db_med_abs As DAO.Database
    Public db_loinc As DAO.Database
    Public tbPatient As DAO.Recordset
    Public med As DAO.Recordset

    ' --- patient et échanges entre écrans ---
    Public patient As TypePatient
    ''' <summary>Échange entre un écran et la boîte qu'il ouvre : tampon(0) dit la demande ou "ok".</summary>
    Public tampon(9) As String
    Public num_classe_var As Short
    Public num_type_var As Short
    Public flg_selitem_click As Boolean
    Public err_selitem As Short
    Public flg_maj_ecran As Boolean
    Public num_err As Integer
    Public txt_err As String
    Public description_err As String
    Public warning As String
    Public frm_child_courante As Object
    Public mem_f_tag As String
    Public flg_cnom As Boolean
    Public flg_deactive As Boolean
    Public flg_retour_edit As Boolean
    Public flg_nouvelle_version As Boolean
    Public version_soft_complet As Integer
    Public tmessage As System.Windows.Forms.TextBox
    Public gtitre As String = "Talmera"
    Public session As Integer
    Public num_derniere_consult As Integer
    ''' <summary>Séparateur décimal du poste et l'autre, que la saisie remplace.</summary>
    Public sep_deci As String = Mid(CStr(1.5), 2, 1)
    Public autre_sep_deci As String = IIf(Mid(CStr(1.5), 2, 1) = ".", ",", ".")

    ' --- médecins et cabinet ---
    Public Structure type_medecin
        Dim nom_med As String
        Dim prenom_med As String
        ''' <summary>Rang medecinN de la section [Cabinet] de Talmera.ini.</summary>
        Dim pos As Short
    End Structure
    ''' <summary>Médecins proposés au démarrage, de 1 à nb_medecins (0 n'est pas utilisé).</summary>
    Public medecins() As type_medecin
    Public nb_medecins As Short
    Public medecin_courant As String
    Public nom_cabinet As String
    Public no_tel_table As String
    ''' <summary>Vrai quand Talmera travaille avec le logiciel hôte (voir Demarrage).</summary>
    Public mode_teltarex As Boolean
    Public prem_util As Boolean

    ' --- verrous et version ---
    Public numero_serie As String
    Public version_Teltarex_exe As Integer
    Public version_Teltarex_tab As Integer
    Public verrouille_HPRIM As Boolean
    Public verrouille_BioServ As Boolean
    Public deblocage_virtuel As Boolean
    Public bFlagsuperUser As Boolean
    Public b_mode_test As Boolean
    Public bAutoConnect As Boolean
    Public flg_HPRIM As Boolean
    Public flg_frmHPRIM As Boolean

    ' --- prescription ---
    Public Enum vidalEnumPosologieSemp
        PosoMin = IdPosoMin
        PosoMax = IdPosoMax
        DoseMax = IdDoseMax
        PriseMin = IdPriseMin
        PriseMax = IdPriseMax
        DureeMin = IdDureeMin
        DureeMax = IdDureeMax
        DureeAbsMin = IdDureeMinAbsolue
        DureeAbsMax = IdDureeMaxAbsolue
    End Enum
    ''' <summary>Rang de l'interaction dans TypeMedicament.Interaction_Renamed (voir LibelleInteraction).</summary>
    Public Enum vidalEnumInteractionSelectionnee
        Physio = 3
        Posologie_Semp = 6
    End Enum
    ''' <summary>Codes de patient.sexe (voir LibelleSexe).</summary>
    Public Const sexe_Masculin As Short = 1
    Public Const sexe_Feminin As Short = 2
    Public Const SexeAvecGrossesse As Short = 3
    Public Const SexeMasculin_Avec_Enfant As Short = 4
    Public Const SexeAvecGrossesseOuAllaitement As Short = 5
    Public Enum enumSexe
        Ind = 0
        F = sexe_Feminin
        M_EN_COURS_ETUDE = SexeAvecGrossesse
    End Enum
    ''' <summary>Colonne de med_base où le médecin courant garde ses choix cachés.</summary>
    Public f_cache As String = "fCache0"
    Public FlgCompresseTexteDeDocuData As Boolean = True

    ''' <summary>Valeur de la clé, ou "" quand la clé ou le fichier manque.</summary>
    Public Function GetIni(ByVal Section As String, ByVal Cle As String, ByVal Fichier As String) As String
        Dim lu As String = Space(2048)
        Dim l As Integer = GetPrivateProfileString(Section, Cle, "", lu, Len(lu), Fichier)
        GetIni = Left(lu, l)
    End Function

    ''' <summary>Écrit la clé, en créant la section et le fichier au besoin.</summary>
    Public Sub AddToINI(ByVal Section As String, ByVal Cle As String, ByVal Valeur As String, ByVal Fichier As String)
        WritePrivateProfileString(Section, Cle, Valeur, Fichier)
    End Sub

    ''' <summary>
    ''' Premier pas du démarrage : situe l'ini principal et les bases. Avec le logiciel hôte
    ''' ([Options] chemin_teltarex de Talmera.ini, dossier qui contient teltarex.ini), ce sont son
    ''' ini et ses bases, et les médecins viennent de sa base ; sinon Talmera travaille seul, son
    ''' ini principal est Talmera.ini et les médecins sont ceux de [Cabinet]. Les bases sont là où
    ''' l'ini principal les met ([base] chemin_serveur et chemin_local, "¤" valant chemin_slash).
    ''' </summary>
    Public Sub Demarrage()
        cheminTeltarex = GetIni("Options", "chemin_teltarex", chemin & "\Talmera.ini")
        mode_teltarex = cheminTeltarex <> "" AndAlso File.Exists(cheminTeltarex & "/teltarex.ini")
        If mode_teltarex Then
            chemin_slash = cheminTeltarex & "\"
            nom_exe = "teltarex"
        Else
            chemin_slash = chemin & "\"
            nom_exe = My.Application.Info.AssemblyName
        End If
        chemin_nom_ini = chemin_slash & nom_exe & ".ini"
        chemin_nom_ini_etalon = chemin_slash & "etalon\" & nom_exe & ".ini"
        chemin_nom_mda = chemin_slash & "system.mda"
        chemin_serveur = maj_nom_base(LecIni("base", "chemin_serveur", Nothing, Nothing, False))
        chemin_local = maj_nom_base(LecIni("base", "chemin_local", Nothing, Nothing, False))
        If chemin_serveur = "" Then chemin_serveur = chemin_slash
        If chemin_local = "" Then chemin_local = chemin_slash
        cheminBasesTeltarex = Left(chemin_serveur, Len(chemin_serveur) - 1)
        nom_base_pat = chemin_serveur & "basepat.mdb"
        nom_base_var = chemin_serveur & "basevar.mdb"
        nom_base_doc = chemin_serveur & "basedoc\"
        nom_base_com = chemin_serveur & "basecom.mdb"
        nom_base_med = chemin_local & "basesemp.mdb"
        NomCompletBaseCom = nom_base_com
        NomCompletBaseVar = nom_base_var
        NomCompletBaseMed = nom_base_med
        NomCompletBaseMedAbstract = nom_base_med
        NomCompletBaseLoinc = cheminBasesTeltarex & "\loincFR.mdb"
        date_jour = VB6.Format(Today, "dd/mm/yyyy")
    End Sub

    ''' <summary>
    ''' Charge les médecins non annulés de medecin_base dans medecins() et dans les rangs
    ''' medecinN de [Cabinet] de Talmera.ini, que frmNomMed vient de vider.
    ''' </summary>
    Public Sub demarre_Teltarex()
        Dim rs As DAO.Recordset
        ReDim medecins(0)
        nb_medecins = 0
        rs = hprim.base_com.OpenRecordset("SELECT nom, prenom FROM medecin_base WHERE annule = False ORDER BY num;")
        Do While Not rs.EOF
            nb_medecins = nb_medecins + 1
            ReDim Preserve medecins(nb_medecins)
            medecins(nb_medecins).nom_med = videsinull(rs.Fields("nom"))
            medecins(nb_medecins).prenom_med = videsinull(rs.Fields("prenom"))
            medecins(nb_medecins).pos = nb_medecins
            If nb_medecins <= 16 Then AddToINI("Cabinet", "medecin" & nb_medecins, medecins(nb_medecins).nom_med & "," & medecins(nb_medecins).prenom_med, chemin & "\Talmera.ini")
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

    ''' <summary>
    ''' Version du logiciel hôte d'après la table version de basecom : la première ligne (par num)
    ''' donne la version, la dernière la sous-version, sur quatre chiffres (5 et 312 donnent 50312,
    ''' la forme que lit extract_partie_version).
    ''' </summary>
    Public Function recup_version_teltarex_basecom() As Integer
        Dim rs As DAO.Recordset
        Dim version, sous_version As Integer
        rs = hprim.base_com.OpenRecordset("SELECT version FROM version ORDER BY num;")
        If Not rs.EOF Then
            version = Val(videsinull(rs.Fields("version")))
            rs.MoveLast()
            If rs.RecordCount > 1 Then sous_version = Val(videsinull(rs.Fields("version")))
        End If
        rs.Close()
        recup_version_teltarex_basecom = CInt(CStr(version) & VB6.Format(sous_version, "0000"))
    End Function

    ''' <summary>Crée l'ini principal depuis son étalon quand il manque.</summary>
    Public Sub maj_teltarex_ini()
        If Not File.Exists(chemin_nom_ini) And File.Exists(chemin_nom_ini_etalon) Then
            File.Copy(chemin_nom_ini_etalon, chemin_nom_ini)
        End If
    End Sub

    ''' <summary>Vide le tampon d'échange entre écrans.</summary>
    Public Sub clear_tampon()
        Dim i As Short
        For i = 0 To UBound(tampon)
            tampon(i) = ""
        Next
    End Sub

    ''' <summary>Vrai quand un écran de ce numéro (Tag) est déjà chargé.</summary>
    Public Function ctrl_frm_memoire(ByVal num As Short) As Boolean
        Dim f As System.Windows.Forms.Form
        For Each f In My.Application.OpenForms
            If CStr(f.Tag) = CStr(num) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Vrai quand le médecin courant peut modifier l'enregistrement n de t : il en est l'auteur,
    ''' ou l'enregistrement n'a pas d'auteur, ou le médecin courant est le titulaire de son groupe.
    ''' Avec f_msg, un refus est dit à l'utilisateur.
    ''' </summary>
    Public Function ctrl_medecin(ByRef t As DAO.Recordset, ByVal n As Integer, Optional ByVal f_msg As Object = Nothing) As Boolean
        Dim auteur As Integer
        On Error GoTo sans_auteur
        auteur = Val(videsinull(t.Fields("num_medecin")))
        On Error GoTo 0
        ctrl_medecin = auteur = 0 Or auteur = num_medecin Or num_medecin = calcul_num_medecin_titulaire(auteur) Or bFlagsuperUser
        If Not ctrl_medecin And Not IsNothing(f_msg) Then
            If CBool(f_msg) Then MsgBox("Cet enregistrement a été saisi par un autre médecin.", MsgBoxStyle.Exclamation, gtitre)
        End If
        Exit Function
sans_auteur:
        ctrl_medecin = True
    End Function

    ''' <summary>Centre la fiche sur l'écran principal.</summary>
    Public Sub CentrerFiche(ByRef f As System.Windows.Forms.Form)
        Dim ecran As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
        f.SetBounds(ecran.Left + (ecran.Width - f.Width) \ 2, ecran.Top + (ecran.Height - f.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
    End Sub

    ''' <summary>Nom de la variable miroir d'une variable biologique : son nom suivi de "@".</summary>
    Public Function Miroir(ByVal nom As String) As String
        Miroir = nom & "@"
    End Function

    ''' <summary>Valeur du champ, ou 0 quand il est Null.</summary>
    Public Function zerorsinull(ByRef f As DAO.Field) As Object
        If IsDBNull(f.Value) Or IsNothing(f.Value) Then Return 0
        Return f.Value
    End Function

    ''' <summary>
    ''' Motif LIKE (Jet) qui trouve s avec ou sans accents : chaque voyelle accentuable et le c
    ''' deviennent une classe, "Félix" donne "f[eéèêë]l[iîï]x".
    ''' </summary>
    Public Function trtaccentforlike(ByVal s As String) As String
        Dim i As Integer
        Dim c As String
        Dim r As String = ""
        For i = 1 To Len(s)
            c = Mid(LCase(s), i, 1)
            Select Case c
                Case "a", "à", "â", "ä" : r &= "[aàâä]"
                Case "e", "é", "è", "ê", "ë" : r &= "[eéèêë]"
                Case "i", "î", "ï" : r &= "[iîï]"
                Case "o", "ô", "ö" : r &= "[oôö]"
                Case "u", "ù", "û", "ü" : r &= "[uùûü]"
                Case "c", "ç" : r &= "[cç]"
                Case Else : r &= c
            End Select
        Next
        trtaccentforlike = r
    End Function

    ''' <summary>Prix saisi (texte en euros, virgule ou point) en centimes : "12,5" donne 1250.</summary>
    Public Function centimes(ByVal prix As Object) As Integer
        Dim s As String = IIf(TypeOf prix Is System.Windows.Forms.Control, prix.Text, CStr(prix))
        centimes = CInt(Math.Round(Val(Replace(Replace(s, " ", ""), ",", ".")) * 100))
    End Function

    ''' <summary>Valeur texte Cle de la clé de registre Section sous la ruche hKey ("" si absente).</summary>
    Public Function getstring(ByVal hKey As Integer, ByVal Section As String, ByVal Cle As String) As String
        Dim ruche As Microsoft.Win32.RegistryKey = IIf(hKey = HKEY_LOCAL_MACHINE, Microsoft.Win32.Registry.LocalMachine, Microsoft.Win32.Registry.CurrentUser)
        Dim k As Microsoft.Win32.RegistryKey = ruche.OpenSubKey(Section)
        getstring = ""
        If k Is Nothing Then Exit Function
        getstring = CStr(k.GetValue(Cle, ""))
        k.Close()
    End Function

    ''' <summary>Signale une erreur de programmation (message et journal), sans arrêter.</summary>
    Public Sub ErreurDev(ByVal NomProcedure As String, ByVal Description As String)
        BasSysteme.StopDev(NomProcedure & " : " & Description)
    End Sub

End Module

''' <summary>Sélection et écriture d'un enregistrement d'une table ouverte en dbOpenTable.</summary>
Partial Module basbase

    ''' <summary>
    ''' Place tb sur l'enregistrement de num n (index "num"). Vrai s'il existe. f_msg à Nothing
    ''' signale l'absence ; toute autre valeur laisse l'appelant la traiter.
    ''' </summary>
    Public Function selenr(ByVal n As Integer, ByRef tb As DAO.Recordset, Optional ByVal f_msg As Object = Nothing) As Boolean
        If tb.Index <> "num" Then tb.Index = "num"
        tb.Seek("=", n)
        selenr = Not tb.NoMatch
        If Not selenr And IsNothing(f_msg) Then
            msg_defaut("l'enregistrement n = " & CStr(n) & " n'existe pas", "Sp: selenr - Table: " & tb.Name)
        End If
    End Function

    ''' <summary>
    ''' Comme selenr ; IdErreur choisit le message quand l'enregistrement manque
    ''' (IdErreurSelEnrTb* : 3 ne dit rien, les autres affichent Message ou le numéro).
    ''' </summary>
    Public Function SelEnrTb(ByVal n As Integer, ByRef tb As DAO.Recordset, ByVal IdErreur As Short, ByVal Message As String) As Boolean
        SelEnrTb = selenr(n, tb, IdErreur)
        If Not SelEnrTb And IdErreur <> IdErreurSelEnrTb Then
            If Message = "" Then Message = "l'enregistrement n = " & CStr(n) & " n'existe pas dans " & tb.Name
            msg_defaut(Message, "Sp: SelEnrTb")
        End If
    End Function

    ''' <summary>
    ''' Enregistre la ligne en cours d'ajout ou de modification de tb (Update), puis relâche le
    ''' verrou multi-utilisateur comme edit_enr.
    ''' </summary>
    Public Sub update_enr(ByRef tb As DAO.Recordset, Optional ByVal f As Object = Nothing)
        On Error GoTo err_
        tb.Update()
        Exit Sub
err_:
        If err_dao(Err.Number, Err.Description, f) Then Resume
    End Sub

End Module

''' <summary>Octets et mots des entiers, accents, codes de retour de ShellExecute.</summary>
Partial Module BasSysteme

    Public Const ERROR_FILE_NOT_FOUND As Integer = 2
    Public Const ERROR_NO_ASSOC As Integer = 31

    ''' <summary>Octet de poids fort des 16 bits de x (0 à 255).</summary>
    Function PoidsFortInteger(ByVal x As Integer) As Short
        PoidsFortInteger = CShort((x And &HFF00) \ 256)
    End Function

    ''' <summary>Octet de poids faible de x (0 à 255).</summary>
    Function PoidsFaibleInteger(ByVal x As Integer) As Short
        PoidsFaibleInteger = CShort(x And &HFF)
    End Function

    ''' <summary>Les 16 bits de poids fort de x, lus signés comme PoidsFaibleLong : &amp;H80001234 donne -32768.</summary>
    Function PoidsFortLong(ByRef x As Integer) As Short
        PoidsFortLong = CShort(x >> 16)
    End Function

    ''' <summary>Nombre de bits du type de x : 8 (Byte), 16 (Short), 32 (Integer), 64 (Long).</summary>
    Function CalculNbBit(ByRef x As Object) As Short
        Select Case VarType(x)
            Case VariantType.Byte : CalculNbBit = 8
            Case VariantType.Short : CalculNbBit = 16
            Case VariantType.Long : CalculNbBit = 64
            Case Else : CalculNbBit = 32
        End Select
    End Function

    ''' <summary>Remplace dans s chaque accent par sa lettre sans accent (même longueur).</summary>
    Sub SupprimeAccent(ByRef s As String, ByVal accent As String, ByVal sans As String)
        s = Replace(s, accent, sans, , , CompareMethod.Binary)
    End Sub

End Module

''' <summary>Recherche d'un programme en cours.</summary>
Module moduleThreads

    ''' <summary>Identifiant du processus trouvé par trouve_process (0 sinon).</summary>
    Public thread_trouve As Integer

    ''' <summary>Vrai quand un processus de ce nom ("teltarex.exe") tourne ; garde son identifiant.</summary>
    Public Function trouve_process(ByVal nom As String) As Boolean
        Dim p() As Process = Process.GetProcessesByName(Path.GetFileNameWithoutExtension(nom))
        thread_trouve = 0
        If p.Length > 0 Then thread_trouve = p(0).Id
        trouve_process = p.Length > 0
    End Function

End Module
