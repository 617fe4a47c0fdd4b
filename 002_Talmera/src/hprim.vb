Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices.fonctionsCommunes
Imports Teleservices.CommunBiologie
Imports DMPLibrary.Tools.CDAReader

''' <summary>
''' Réception des résultats HPRIM : état partagé par frmHPRIM2, frmTConsult, frmresult et les
''' écrans de correspondance, bases et noms de tables, lecture des envois.
''' Un envoi (fichier RESUTEXT*, .hpm, ou ligne de la table hprim) contient un ou plusieurs
''' messages. Chaque message commence par 12 lignes d'en-tête : 1 code du dossier, 2 nom,
''' 3 prénom, 4 et 5 adresse, 6 code postal et ville, 7 date de naissance, 8 numéro de sécurité
''' sociale, 9 référence du laboratoire, 10 date du prélèvement, 11 émetteur (laboratoire),
''' 12 médecin destinataire. Suit le texte libre, puis, en HPRIM 2, la partie codée ouverte par
''' ****LAB**** (lignes RES|libellé|code|type|résultat|unité|normale inf|normale sup|anormalité|
''' statut|résultat 2|unité 2|normale inf 2|normale sup 2, et TEX|texte). ****FIN**** clôt le
''' message, ****FINFICHIER**** l'envoi. Les lignes sont numérotées à partir de 1.
''' </summary>
Module hprim

    Public Const MarqueCodage As String = "****LAB****"
    Public Const MarqueFinMessage As String = "****FIN****"
    Public Const MarqueFinFichier As String = "****FINFICHIER****"
    Public Const NbLignesEntete As Integer = 12

    Public Structure type_fichier
        Dim nom As String
    End Structure

    ''' <summary>Un message listé : son numéro dans la table hprim (-1 pour un fichier) et sa ligne ****FIN****.</summary>
    Public Structure type_mess
        Dim numMess As Integer
        Dim ligneFichier As Integer
    End Structure

    ''' <summary>
    ''' Bornes des messages d'un envoi : finResult(i) ligne ****FIN**** du message i,
    ''' debutCodage() lignes des marques ****LAB**** et ****FIN****, dans l'ordre (1 à nb_dc).
    ''' </summary>
    Public Structure type_str_mess
        Dim finResult() As Integer
        Dim debutCodage() As Integer
        Dim nb_fr As Integer
        Dim nb_dc As Integer
        Dim valable As Boolean
    End Structure

    Public Structure type_donnees
        Dim impossDecrypt As Boolean
        Dim messConsult As Boolean
        Dim messTraites As Boolean
        Dim noFichier As Integer
        Dim place_dans_fich As Integer
        Dim nomFichier As String
        Dim contenuFichier As String
        Dim extension As String
    End Structure

    Public Structure type_valeur
        Dim result As String
        Dim unite As String
        Dim valNormInf As String
        Dim valNormSup As String
    End Structure

    ''' <summary>Une ligne RES de la partie codée ; valeurs(0) et valeurs(1) sont les deux unités.</summary>
    Public Structure type_resultat
        Dim typeSegment As String
        Dim libelleAnalyse As String
        Dim codeAnalyse As String
        Dim typeResult As String
        Dim valeurs() As type_valeur
        Dim indicAnormalite As String
        Dim statutResult As String
    End Structure

    Public Structure type_labo
        Dim numLabo As Integer
    End Structure

    ' --- bases, tables et champs (noms fixés par frmNomMed) ---
    Public baseHPRIM As DAO.Database
    Public base_com As DAO.Database
    Public base_pat As DAO.Database
    Public base_dmp As DAO.Database
    Public tableHPRIM As DAO.Recordset
    Public table_HPRIM As DAO.Recordset
    Public table_pat As DAO.Recordset
    Public table_com As DAO.Recordset
    Public table_CorrespHPRIM As DAO.Recordset
    Public RequeteSQL As String
    Public nomBaseHPRIM As String
    Public nomTableHPRIM As String
    Public nomTableHPRIMCORRESP As String
    Public NomTableMedCorresp As String
    Public NomTablePatCorresp As String
    Public nomTableLaboHPRIM As String
    Public nomTableCode As String
    Public nomChampMessTraites As String
    Public nomChampTraite As String
    Public nomChampConsulte As String
    Public nomChampProp As String
    Public nomChampPatConnu As String
    Public nomContenu As String
    Public nomExtension As String
    Public nomDate As String
    Public nom_num_teltarex As String

    ' --- dossiers et options ---
    Public cheminHPRIM As String
    Public chemin_HPRIM As String
    Public cheminDirHPRIM As String
    Public cheminDirBioServ As String
    Public insert_base_hprim As Boolean
    Public stockageNonStructure As Boolean
    Public stockageNomParDefaut As Boolean
    Public dern_no_alt As String
    Public mode_param As Boolean
    Public listeLabo() As type_labo
    Public ajoutLabo As Boolean

    ' --- envois et messages listés ---
    Public liste_fichiers() As type_fichier
    Public nb_fichiers As Integer
    Public nbTotalMess As Integer
    Public resulSelect As Integer
    Public res_donnees() As type_donnees
    Public liste_str_mess() As type_str_mess
    Public listeMess() As type_mess
    Public liste_nb_mess() As Integer
    Public messB() As Boolean
    Public pasMedDansBase() As Boolean
    Public leNbMessDansEnvoi As Integer
    Public compteurGlobal As Integer
    Public compteurDC As Integer
    Public cmptDC As Integer
    Public maxCompteurGlobal As Integer
    Public maxCompteurDC As Integer
    Public finResult() As Integer
    Public debutCodage() As Integer
    Public lesMessTraites, lesMessProp, lesMessConsult, lesMessPatConnu As String
    Public tousMessTraites, tousMessProp, tousMessConsult, tousMessPatConnu As String
    Public caraDeConversion As String
    Public contenuFichierTemporaire As String
    Public cheminFichierTemporaire As String
    Public i As Integer

    ' --- message en cours ---
    Public nomPatient, prenomPatient, nomNaissancePatient, dateNaissPatient As String
    Public adrPatient, CPPatient, VillePatient As String
    Public nirPatient As String
    Public datePreleve As String
    Public medecinHPRIM As String
    Public laboHPRIM As String
    Public nomLabo As String
    Public emetteurMessage As String
    Public resultats() As type_resultat
    Public nbChamps As Integer
    Public indexResult As Integer

    ' --- déroulement du traitement ---
    Public hprim1, pasDansBase, pasStruct, impossDecrypt, aff_err As Boolean
    Public fConsult, simple_consultation, mode_traitement, coche_consult_visible As Boolean
    Public demi_traite, resultats_traites, messDefTraite, consultHPRIM As Boolean
    Public traitementGlobal, traitementNormal, annulProcedure, annuleTraitementGlobal As Boolean
    Public resultActive, pasDeChoix As Boolean
    Public continue_Renamed, continueVar, annulVar, a_ignorer, variable_de_liste, var_num As Boolean
    Public variable_creation As String
    Public choixMAJVar(2) As Boolean
    Public flg_BioBaseModif As Boolean
    Public maxNumBioBaseAvantModif As Integer

    ''' <summary>Les lignes de s, quelle que soit la fin de ligne (CR LF, LF ou CR).</summary>
    Public Function lignesEnvoi(ByVal s As String) As String()
        If s Is Nothing Then s = ""
        Return s.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ControlChars.Lf)
    End Function

    ''' <summary>Vrai pour un envoi en texte seul (HPRIM 1) : aucune partie codée ****LAB****.</summary>
    Public Function isHPRIM1(ByVal s As String) As Boolean
        Dim l As String
        For Each l In lignesEnvoi(s)
            If Trim(l) = MarqueCodage Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Nombre de messages de l'envoi s, et leurs bornes dans finResult(1 à n) et debutCodage(1 à
    ''' cmptDC). ****FINFICHIER**** clôt aussi un dernier message resté ouvert ; un envoi sans
    ''' marque est un seul message qui finit après sa dernière ligne.
    ''' </summary>
    Public Function NbMessDansEnvoi(ByVal s As String) As Integer
        Dim l() As String = lignesEnvoi(s)
        Dim n, nbDC, k As Integer
        Dim ouvert As Boolean
        Dim t As String
        ReDim finResult(0)
        ReDim debutCodage(0)
        For k = 1 To l.Length
            t = Trim(l(k - 1))
            If t = MarqueFinFichier Then
                If ouvert Then Call finirMessage(k, n, nbDC)
                ouvert = False
                Exit For
            ElseIf t = MarqueFinMessage Then
                Call finirMessage(k, n, nbDC)
                ouvert = False
            ElseIf t = MarqueCodage Then
                nbDC = nbDC + 1
                ReDim Preserve debutCodage(nbDC)
                debutCodage(nbDC) = k
                ouvert = True
            ElseIf t <> "" Then
                ouvert = True
            End If
        Next
        If ouvert Then Call finirMessage(l.Length + 1, n, nbDC)
        cmptDC = nbDC
        If n > maxCompteurGlobal Then maxCompteurGlobal = n
        If nbDC > maxCompteurDC Then maxCompteurDC = nbDC
        NbMessDansEnvoi = n
    End Function

    Private Sub finirMessage(ByVal ligne As Integer, ByRef n As Integer, ByRef nbDC As Integer)
        n = n + 1
        ReDim Preserve finResult(n)
        finResult(n) = ligne
        nbDC = nbDC + 1
        ReDim Preserve debutCodage(nbDC)
        debutCodage(nbDC) = ligne
    End Sub

    ''' <summary>Numéro de la première ligne du message n (1 pour le premier).</summary>
    Private Function debutMessage(ByVal l() As String, ByVal n As Integer) As Integer
        Dim k, vus As Integer
        debutMessage = 1
        If n <= 1 Then Exit Function
        For k = 1 To l.Length
            If Trim(l(k - 1)) = MarqueFinMessage Then
                vus = vus + 1
                If vus = n - 1 Then Return k + 1
            End If
        Next
        debutMessage = l.Length + 1
    End Function

    ''' <summary>
    ''' Prépare l'envoi d'une ligne de la table hprim : un contenu chiffré (des octets de contrôle
    ''' hors CR, LF, tabulation et saut de page) lève impossDecrypt et garde dans nomLabo sa
    ''' première ligne ; sinon les messages sont comptés (NbMessDansEnvoi) et le contenu est écrit
    ''' dans le dossier courant sous numMess.extension, le fichier que la consultation relit.
    ''' </summary>
    Public Sub champDansFichierTemp(ByVal numMess As Integer, ByVal contenu As Object, ByVal extension As Object)
        Dim s As String = IIf(IsDBNull(contenu) Or IsNothing(contenu), "", contenu)
        Dim c As Char
        impossDecrypt = False
        For Each c In s
            If AscW(c) < 32 And c <> ControlChars.Cr And c <> ControlChars.Lf And c <> ControlChars.Tab And c <> ControlChars.FormFeed Then
                impossDecrypt = True
                Exit For
            End If
        Next
        If impossDecrypt Then
            nomLabo = Trim(lignesEnvoi(s)(0))
            leNbMessDansEnvoi = 1
            Exit Sub
        End If
        leNbMessDansEnvoi = NbMessDansEnvoi(s)
        If numMess >= 0 Then File.WriteAllText(Path.Combine(CurDir(), numMess & "." & CStr(extension)), s, System.Text.Encoding.GetEncoding("iso8859-1"))
    End Sub

    ''' <summary>
    ''' Lit l'en-tête du message n de l'envoi : patient, date de prélèvement, laboratoire (ligne 11)
    ''' et médecin destinataire (ligne 12). Les lignes absentes donnent "".
    ''' </summary>
    Public Sub infosPatient(ByVal contenu As String, ByVal n As Integer)
        Dim l() As String = lignesEnvoi(contenu)
        Dim d As Integer = debutMessage(l, n)
        Dim entete(NbLignesEntete) As String
        Dim k, p As Integer
        For k = 1 To NbLignesEntete
            If d + k - 2 < l.Length Then entete(k) = Trim(l(d + k - 2)) Else entete(k) = ""
        Next
        nomPatient = entete(2)
        prenomPatient = entete(3)
        adrPatient = Trim(entete(4) & " " & entete(5))
        p = InStr(entete(6), " ")
        If p > 0 And IsNumeric(Left(entete(6), IIf(p > 0, p - 1, 0))) Then
            CPPatient = Left(entete(6), p - 1)
            VillePatient = Trim(Mid(entete(6), p + 1))
        Else
            CPPatient = ""
            VillePatient = entete(6)
        End If
        dateNaissPatient = entete(7)
        nirPatient = Replace(entete(8), " ", "")
        datePreleve = entete(10)
        laboHPRIM = entete(11)
        medecinHPRIM = entete(12)
    End Sub

    ''' <summary>
    ''' Les lignes RES du message n, dans resultats(1 à nbChamps) ; pasStruct quand il n'y en a pas.
    ''' </summary>
    Public Sub lectureResultats(ByVal contenu As String, ByVal n As Integer)
        Dim l() As String = lignesEnvoi(contenu)
        Dim k As Integer
        Dim dansCodage As Boolean
        Dim champs() As String
        ReDim resultats(0)
        nbChamps = 0
        For k = debutMessage(l, n) To l.Length
            Dim t As String = Trim(l(k - 1))
            If t = MarqueFinMessage Or t = MarqueFinFichier Then Exit For
            If t = MarqueCodage Then dansCodage = True
            If dansCodage And Left(t, 4) = "RES|" Then
                champs = (t & "||||||||||||||").Split("|"c)
                nbChamps = nbChamps + 1
                ReDim Preserve resultats(nbChamps)
                With resultats(nbChamps)
                    .typeSegment = champs(0)
                    .libelleAnalyse = Trim(champs(1))
                    .codeAnalyse = Trim(champs(2))
                    .typeResult = Trim(champs(3))
                    ReDim .valeurs(1)
                    .valeurs(0).result = Trim(champs(4))
                    .valeurs(0).unite = Trim(champs(5))
                    .valeurs(0).valNormInf = Trim(champs(6))
                    .valeurs(0).valNormSup = Trim(champs(7))
                    .indicAnormalite = Trim(champs(8))
                    .statutResult = Trim(champs(9))
                    .valeurs(1).result = Trim(champs(10))
                    .valeurs(1).unite = Trim(champs(11))
                    .valeurs(1).valNormInf = Trim(champs(12))
                    .valeurs(1).valNormSup = Trim(champs(13))
                End With
            End If
        Next
        pasStruct = nbChamps = 0
    End Sub

    ''' <summary>
    ''' Ouvre dans table_pat les patients non annulés de nom (d'usage ou de naissance) nomNaissancePatient et de prénom
    ''' prenomPatient, nés le dateNaissPatient quand c'est une date (vide quand aucun ne correspond).
    ''' </summary>
    Public Sub recherchePatient()
        Dim qd As DAO.QueryDef
        Dim avecDate As Boolean = IsDate(dateNaissPatient)
        If Not table_pat Is Nothing Then
            On Error Resume Next
            table_pat.Close()
            On Error GoTo 0
        End If
        qd = base_pat.CreateQueryDef("", "PARAMETERS pNom Text ( 255 ), pPrenom Text ( 255 ), pDate DateTime; " &
                                     "SELECT * FROM patient_data WHERE annule = False AND (nom = pNom OR nom_naissance = pNom) AND prenom = pPrenom" &
                                     IIf(avecDate, " AND date_nais = pDate", "") & " ORDER BY num;")
        qd.Parameters("pNom").Value = videsinothing(nomNaissancePatient)
        qd.Parameters("pPrenom").Value = videsinothing(prenomPatient)
        If avecDate Then qd.Parameters("pDate").Value = CDate(dateNaissPatient)
        table_pat = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
        qd.Close()
    End Sub

    ''' <summary>Crée le patient du message en cours dans patient_data ; rend son numéro.</summary>
    Public Function creerNouveauPatient(ByVal num_medecin As Integer) As Integer
        Dim tb As DAO.Recordset = base_pat.OpenRecordset("patient_data", DAO.RecordsetTypeEnum.dbOpenTable)
        Dim n As Integer = basbase.addnew_enr(tb, Nothing, Nothing)
        tb.Fields("nom").Value = UCase(IIf(videsinothing(nomPatient) = "", videsinothing(nomNaissancePatient), nomPatient))
        tb.Fields("nom_naissance").Value = UCase(videsinothing(nomNaissancePatient))
        tb.Fields("prenom").Value = videsinothing(prenomPatient)
        If IsDate(dateNaissPatient) Then tb.Fields("date_nais").Value = CDate(dateNaissPatient)
        tb.Fields("nir").Value = videsinothing(nirPatient)
        tb.Fields("adr_rue").Value = videsinothing(adrPatient)
        tb.Fields("num_medecin").Value = num_medecin
        tb.Fields("annule").Value = False
        basbase.update_enr(tb, Nothing)
        tb.Close()
        creerNouveauPatient = n
    End Function

    ''' <summary>Remplace les fins de ligne (caractères 10 et 13) par des espaces.</summary>
    Public Function enleve_10_et_13(ByVal s As String) As String
        enleve_10_et_13 = Trim(Replace(Replace(Replace(s, vbCrLf, " "), vbCr, " "), vbLf, " "))
    End Function

    ''' <summary>
    ''' Médecin d'après la table des correspondances (nom_med_labo, forme "nom.prénom") : renseigne
    ''' num_medecin quand une correspondance est trouvée (sinon il garde le médecin déjà posé) et
    ''' rend "nom prénom" du médecin trouvé.
    ''' </summary>
    Public Function getNomMedecinHPRIM_Teltarex(ByVal nomLaboMedecin As String) As String
        Dim qd As DAO.QueryDef
        Dim rs As DAO.Recordset
        Dim trouve As Boolean
        getNomMedecinHPRIM_Teltarex = ""
        qd = baseHPRIM.CreateQueryDef("", "PARAMETERS pNom Text ( 255 ); SELECT num_med_teltarex FROM [" & NomTableMedCorresp & "] WHERE nom_med_labo = pNom;")
        qd.Parameters("pNom").Value = nomLaboMedecin
        rs = qd.OpenRecordset()
        trouve = Not rs.EOF
        If trouve Then num_medecin = Val(videsinull(rs.Fields("num_med_teltarex")))
        rs.Close()
        qd.Close()
        If trouve And num_medecin > 0 Then
            rs = base_com.OpenRecordset("SELECT nom, prenom FROM medecin_base WHERE num = " & CStr(num_medecin) & ";")
            If Not rs.EOF Then getNomMedecinHPRIM_Teltarex = videsinull(rs.Fields("nom")) & " " & videsinull(rs.Fields("prenom"))
            rs.Close()
        End If
    End Function

    ''' <summary>
    ''' Liste dans liste_fichiers(1 à nb_fichiers), par ordre de nom, les fichiers du masque
    ''' ("dossier\RESUTEXT*.*"), avec les sous-dossiers si sousDossiers ; dateFichier reçoit la date
    ''' du plus récent. Rend nb_fichiers.
    ''' </summary>
    Public Function recherche_fichiers(ByVal masque As String, Optional ByRef dateFichier As String = "", Optional ByVal sousDossiers As Boolean = False) As Integer
        Dim dossier As String = Path.GetDirectoryName(masque.Replace("\", "/"))
        Dim fichiers() As String
        Dim plusRecent As Date
        If dossier = "" Then dossier = CurDir()
        ReDim liste_fichiers(0)
        nb_fichiers = 0
        If Directory.Exists(dossier) Then
            ' Windows compare les noms sans la casse (Option Compare Text : Like aussi), et un « .* » final
            ' y prend aussi un nom sans extension (RESUTEXT reçu par modem).
            Dim motif As String = Path.GetFileName(masque.Replace("\", "/"))
            fichiers = Array.FindAll(Directory.GetFiles(dossier, "*", IIf(sousDossiers, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)),
                                     Function(f) Path.GetFileName(f) Like motif Or (motif.EndsWith(".*") And Path.GetFileName(f) Like Left(motif, motif.Length - 2)))
            Array.Sort(fichiers, StringComparer.OrdinalIgnoreCase)
            ReDim liste_fichiers(fichiers.Length)
            For Each f As String In fichiers
                nb_fichiers = nb_fichiers + 1
                liste_fichiers(nb_fichiers).nom = f
                If File.GetLastWriteTime(f) > plusRecent Then plusRecent = File.GetLastWriteTime(f)
            Next
        End If
        If nb_fichiers > 0 Then dateFichier = CStr(plusRecent)
        recherche_fichiers = nb_fichiers
    End Function

    ''' <summary>Efface le fichier s'il existe.</summary>
    Public Sub DeleteFile(ByVal fichier As String)
        If File.Exists(fichier) Then File.Delete(fichier)
    End Sub

    ''' <summary>
    ''' Vrai quand chaque fichier reçu (RESUTEXT* du dossier HPRIM, hors .old) porte une marque
    ''' HPRIM (****FIN****, ****FINFICHIER**** ou ****LAB****).
    ''' </summary>
    Public Function Verif_File_Format() As Boolean
        Dim k As Integer
        Dim s As String
        Verif_File_Format = True
        recherche_fichiers(cheminDirHPRIM & "\RESUTEXT*.*")
        For k = 1 To nb_fichiers
            If LCase(Right(liste_fichiers(k).nom, 4)) <> ".old" Then
                s = File.ReadAllText(liste_fichiers(k).nom, System.Text.Encoding.Default)
                If InStr(s, MarqueFinMessage) = 0 And InStr(s, MarqueFinFichier) = 0 And InStr(s, MarqueCodage) = 0 Then Return False
            End If
        Next
    End Function

    ''' <summary>Les lignes debut à fin du fichier, jointes par CR LF, dans texte et en retour.</summary>
    Public Function AffichePourConsult(ByVal fichier As String, ByVal debut As Integer, ByVal fin As Integer, ByRef texte As Object) As String
        Dim l() As String = lignesEnvoi(File.ReadAllText(fichier, System.Text.Encoding.GetEncoding("iso8859-1")))
        Dim k As Integer
        Dim s As New System.Text.StringBuilder
        For k = Math.Max(debut, 1) To Math.Min(fin, l.Length)
            s.Append(l(k - 1)).Append(vbCrLf)
        Next
        texte = s.ToString()
        AffichePourConsult = texte
    End Function

    ''' <summary>
    ''' Montre le résultat choisi : un message HPRIM lisible (plusDeLectureMedPatVar) passe par la
    ''' consultation de frmHPRIM2 ; un autre fichier ou dossier s'ouvre avec son programme ; un
    ''' résultat chiffré ou un fichier disparu ne peut être vu (consultImpossible).
    ''' </summary>
    Public Sub visualiserFichierActuel(Optional ByRef plusDeLectureMedPatVar As Boolean = False, Optional ByRef consultImpossible As Boolean = False)
        Dim nom As String
        plusDeLectureMedPatVar = False
        consultImpossible = False
        If resulSelect < 1 Or res_donnees Is Nothing Then Exit Sub
        If resulSelect > UBound(res_donnees) Then Exit Sub
        With res_donnees(resulSelect)
            If .impossDecrypt Then
                consultImpossible = True
                MsgBox("Ce résultat est crypté : il ne peut pas être lu.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            nom = videsinothing(.nomFichier)
            ' Traité, le fichier reçu est gardé en .old ; une ligne de la base listée en .old se lit dans le fichier que la liste a écrit.
            If Not File.Exists(nom) And File.Exists(nom & ".old") Then nom = nom & ".old"
            If Not File.Exists(nom) And Right(nom, 4) = ".old" Then nom = Left(nom, Len(nom) - 4)
            Select Case UCase(Path.GetExtension(IIf(Right(nom, 4) = ".old", Path.GetFileNameWithoutExtension(nom), nom)))
                Case ".TXT", ".HPM", ".HPB", ".HPR", ""
                    If videsinothing(.contenuFichier) <> "" And Not Directory.Exists(nom) Then
                        contenuFichierTemporaire = .contenuFichier
                        If File.Exists(nom) Then cheminFichierTemporaire = nom
                        hprim1 = isHPRIM1(.contenuFichier)
                        infosPatient(.contenuFichier, Math.Max(.place_dans_fich, 1))
                        lectureResultats(.contenuFichier, Math.Max(.place_dans_fich, 1))
                        plusDeLectureMedPatVar = True
                        Exit Sub
                    End If
            End Select
            If File.Exists(nom) Or Directory.Exists(nom) Then
                Process.Start(nom)
            Else
                consultImpossible = True
                MsgBox("Le fichier " & nom & " est introuvable.", MsgBoxStyle.Exclamation)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Traite le message choisi : lit son en-tête et ses résultats, retrouve le médecin (nom puis
    ''' prénom à la ligne 12) et le patient, leurs écrans de choix s'ouvrant s'ils sont inconnus,
    ''' puis montre frmresult et attend sa décision. Un message classé est marqué "O" à sa place
    ''' dans messTraites2.
    ''' </summary>
    Public Sub traiteMess_teltarex(ByVal numMess As Integer)
        Dim place, p As Integer
        Dim contenu, nomMed, prenomMed As String
        If resulSelect < 1 Then Exit Sub
        consultHPRIM = False
        fConsult = False
        annulProcedure = False
        pasDeChoix = False
        place = Math.Max(res_donnees(resulSelect).place_dans_fich, 1)
        contenu = videsinothing(res_donnees(resulSelect).contenuFichier)
        contenuFichierTemporaire = contenu
        cheminFichierTemporaire = res_donnees(resulSelect).nomFichier
        hprim1 = isHPRIM1(contenu)
        infosPatient(contenu, place)
        lectureResultats(contenu, place)
        p = InStr(medecinHPRIM, " ")
        nomMed = IIf(p > 0, Left(medecinHPRIM, Math.Max(p - 1, 0)), medecinHPRIM)
        prenomMed = IIf(p > 0, Trim(Mid(medecinHPRIM, p + 1)), "")
        num_medecin = 0
        frmHPRIM2.getNumMedecin(nomMed, prenomMed)
        num_patient = 0
        nomNaissancePatient = nomPatient
        recherchePatient()
        If Not mVSMTeltarex.chargerMedecinEtPatient(nomMed, prenomMed, False) Or annulProcedure Then Exit Sub
        pasDansBase = num_patient = 0
        frmresult.Dispose()
        mode_traitement = True
        frmresult.Show()
        frmresult.attente()
        mode_traitement = False
        If Not (annulProcedure Or pasDeChoix) And frmresult._SSChoixSauve_1.Checked Then
            sauveResultatsBase()
            frmpause.Hide()
            annulProcedure = annulVar
        End If
        ' Fermée par le code, frmresult refuse (FormClosing) : la suivante en est une neuve, rechargée.
        frmresult.Dispose()
        If annulProcedure Or pasDeChoix Then Exit Sub
        If numMess < 0 And File.Exists(res_donnees(resulSelect).nomFichier) Then numMess = envoiDansBase(res_donnees(resulSelect).nomFichier)
        If numMess >= 0 Then majEtatMessage(numMess, place, nomChampMessTraites, "O")
        res_donnees(resulSelect).messTraites = True
        With frmHPRIM2.ListViewResult.Items(resulSelect - 1)
            .Text = "Traité"
            .ImageIndex = IIf(num_patient > 0, 4, 5)
        End With
    End Sub

    ''' <summary>
    ''' Range dans la table hprim l'envoi reçu en fichier dont un message vient d'être traité (ses
    ''' messages non traités, patient connu) et garde le fichier sous le nom .old, comme
    ''' l'effacement ; les messages listés de ce fichier pointent désormais sur la ligne. Rend son numMess.
    ''' </summary>
    Private Function envoiDansBase(ByVal fichier As String) As Integer
        Dim rs As DAO.Recordset
        Dim contenu As String = videsinothing(res_donnees(resulSelect).contenuFichier)
        Dim etats As String = StrDup(Math.Max(NbMessDansEnvoi(contenu), 1), "N")
        Dim k As Integer
        rs = baseHPRIM.OpenRecordset(nomTableHPRIM, DAO.RecordsetTypeEnum.dbOpenTable)
        rs.AddNew()
        envoiDansBase = rs.Fields("numMess").Value
        rs.Fields(nomContenu).Value = contenu
        rs.Fields(nomDate).Value = File.GetLastWriteTime(fichier)
        rs.Fields(nomExtension).Value = LCase(Mid(Path.GetExtension(fichier), 2))
        ' Un fichier sans extension (RESUTEXT reçu par modem) garde le type lu dans son contenu.
        If Path.GetExtension(fichier) = "" Then rs.Fields(nomExtension).Value = res_donnees(resulSelect).extension
        rs.Fields(nomChampMessTraites).Value = etats
        rs.Fields(nomChampProp).Value = etats
        rs.Fields(nomChampConsulte).Value = etats
        rs.Fields(nomChampPatConnu).Value = Replace(etats, "N", "O")
        rs.Fields(nomChampTraite).Value = False
        rs.Update()
        rs.Close()
        File.Move(fichier, fichier & ".old")
        For k = 1 To UBound(res_donnees)
            If res_donnees(k).nomFichier = fichier Then listeMess(k).numMess = envoiDansBase
        Next
    End Function

    ''' <summary>
    ''' Classe les lignes RES du message en cours dans la biologie du patient (choix "Base de
    ''' données" de frmresult) : chaque libellé trouve sa variable bio_base par la table des
    ''' correspondances, sinon par son nom ; un libellé inconnu ouvre frmVarInconnue (lier, créer,
    ''' ignorer ou annuler : annulVar). Crée un examen bio_data et ses lignes ; rend son numéro,
    ''' 0 quand rien n'est classé. Sans partie codée, le texte n'est classé (bio_com) qu'avec stockageNonStructure.
    ''' </summary>
    Public Function sauveResultatsBase() As Integer
        Dim frm As New frmbio
        Dim k, numVar, u As Integer
        annulVar = False
        If num_patient = 0 Or (pasStruct And Not stockageNonStructure) Then Return 0
        frm.ts = New List(Of type_biologie)
        For k = 1 To nbChamps
            indexResult = k
            numVar = numVariableBio(resultats(k).libelleAnalyse, u)
            If numVar = 0 Then numVar = variableInconnue(k, u)
            If annulVar Then Return 0
            If numVar > 0 Then
                Dim tb As New type_biologie
                tb.Initialize()
                tb.IdExType = numVar
                tb.Etat = "E"
                tb.num_var_ext = calcul_num_var_ext(4, numVar)
                tb.variable.codeVariable = resultats(k).codeAnalyse
                tb.variable.libelleVariable = resultats(k).libelleAnalyse
                Dim v As type_valeur = resultats(k).valeurs(u)
                tb.variable.uniteVariable.Add(New uneUniteVariable With {.valeurVariable = v.result, .uniteVariable = v.unite, .lowRef = v.valNormInf, .highRef = v.valNormSup})
                frm.ts.Add(tb)
            End If
        Next
        If frm.ts.Count = 0 And Not pasStruct Then Return 0
        sauveResultatsBase = basbase.addnew_enr(bio, Nothing, Nothing)
        bio.Fields("num_patient").Value = num_patient
        bio.Fields("num_medecin").Value = num_medecin
        bio.Fields("date").Value = CDate(date_jour)
        bio.Fields("num_document").Value = 0
        bio.Fields("num_consult").Value = 1
        bio.Fields("entete").Value = "¤" & videsinull(medecin.Fields("nom")) & "¤¤¤¤¤" & date_jour & "¤"
        bio.Fields("saisie").Value = True
        bio.Fields("nom").Value = Left("Résultat " & laboHPRIM, 255)
        bio.Fields("date_preleve").Value = IIf(IsDate(datePreleve), VB6.Format(datePreleve, "dd/mm/yyyy"), date_jour)
        If pasStruct Then bio.Fields("bio_com").Value = messageCourant()
        ' Chaque valeur reçue ("E") va dans les valeurs suivies du patient, comme à l'import CDA.
        For Each tb As type_biologie In frm.ts
            enr_variable(tb.num_var_ext, calcul_num_doc_ext(frmChoixUtil.IdClasseDocBio, sauveResultatsBase), 0, CDate(bio.Fields("date_preleve").Value), tb.variable.uniteVariable(tb.indexParcoursLie).valeurVariable)
        Next
        frm.sauvegardeComposition(bio, sauveResultatsBase, True)
        basbase.update_enr(bio, Nothing)
        frm.Dispose()
    End Function

    ''' <summary>
    ''' Variable bio_base du libellé reçu : celle de la table des correspondances (u reçoit l'unité
    ''' du résultat en cours, 0 ou 1, qui est la sienne), sinon la variable non annulée de ce nom ; 0 sinon.
    ''' </summary>
    Private Function numVariableBio(ByVal libelle As String, ByRef u As Integer) As Integer
        Dim qd As DAO.QueryDef
        Dim rs As DAO.Recordset
        u = 0
        qd = baseHPRIM.CreateQueryDef("", "PARAMETERS pNom Text ( 255 ); SELECT numBioBase, unite FROM [" & nomTableHPRIMCORRESP & "] WHERE nom = pNom;")
        qd.Parameters("pNom").Value = libelle
        rs = qd.OpenRecordset()
        If Not rs.EOF Then
            numVariableBio = Val(videsinull(rs.Fields("numBioBase")))
            If videsinull(rs.Fields("unite")) <> "" And videsinull(rs.Fields("unite")) = resultats(indexResult).valeurs(1).unite Then u = 1
        End If
        rs.Close()
        qd.Close()
        If numVariableBio > 0 Then Exit Function
        qd = base_com.CreateQueryDef("", "PARAMETERS pNom Text ( 255 ); SELECT num FROM bio_base WHERE nom = pNom AND annule = False;")
        qd.Parameters("pNom").Value = libelle
        rs = qd.OpenRecordset()
        If Not rs.EOF Then numVariableBio = rs.Fields("num").Value
        rs.Close()
        qd.Close()
    End Function

    ''' <summary>
    ''' Montre frmVarInconnue pour le résultat k et attend le choix : rend la variable liée ou
    ''' créée (u : l'unité choisie), 0 pour une variable ignorée ou un traitement annulé.
    ''' </summary>
    Private Function variableInconnue(ByVal k As Integer, ByRef u As Integer) As Integer
        Dim d As Double
        var_num = Double.TryParse(resultats(k).valeurs(0).result, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d)
        variable_de_liste = False
        variable_creation = ""
        continue_Renamed = False
        continueVar = False
        ' Créer une variable passe par frmbio, que frmNomMed n'initialise (caché) qu'en mode Teltarex.
        If frmbio.ts Is Nothing Then frmbio.frmbio_Load(Nothing, New System.EventArgs())
        With frmVarInconnue
            .varInconnue.Text = resultats(k).libelleAnalyse
            ._unite_0.Text = resultats(k).valeurs(0).unite
            ._unite_1.Text = resultats(k).valeurs(1).unite
            .Show()
            .label_no_var.Text = k & "/" & nbChamps
            .MAJ_liste_var()
        End With
        While Not continue_Renamed
            System.Windows.Forms.Application.DoEvents()
        End While
        frmVarInconnue.Hide()
        If annulVar Or Not continueVar Then Return 0
        u = IIf(frmVarInconnue._SSUnite_1.Checked, 1, 0)
        If choixMAJVar(1) Then Return numVariableBio(variable_creation, 0)
        Return numVariableBio(resultats(k).libelleAnalyse, 0)
    End Function

    ''' <summary>Met la lettre etat à la place du message dans le champ d'état de la ligne numMess.</summary>
    Public Sub majEtatMessage(ByVal numMess As Integer, ByVal place As Integer, ByVal nomChamp As String, ByVal etat As String)
        Dim rs As DAO.Recordset
        Dim s As String
        rs = baseHPRIM.OpenRecordset("SELECT * FROM [" & nomTableHPRIM & "] WHERE numMess = " & CStr(numMess) & ";", DAO.RecordsetTypeEnum.dbOpenDynaset)
        If Not rs.EOF Then
            s = videsinull(rs.Fields(nomChamp))
            If Len(s) < place Then s = s & StrDup(place - Len(s), "N")
            Mid(s, place, 1) = etat
            rs.Edit()
            rs.Fields(nomChamp).Value = s
            If nomChamp = nomChampMessTraites Then rs.Fields(nomChampTraite).Value = InStr(s, "N") = 0
            rs.Update()
        End If
        rs.Close()
        ' Classé, le message n'est plus proposé (prop2) : la liste des résultats traités le montre.
        If nomChamp = nomChampMessTraites Then majEtatMessage(numMess, place, nomChampProp, etat)
    End Sub

    ''' <summary>
    ''' Classe le message en cours dans le dossier du patient : une ligne docu_data (classe 15,
    ''' courrier reçu) garde son texte, copié aussi sous basedoc\numéro.txt. Faux sans patient.
    ''' </summary>
    Public Function transfert_Document() As Boolean
        Dim rs As DAO.Recordset
        Dim n As Integer
        Dim texte As String
        If num_patient = 0 Then Return False
        texte = messageCourant()
        rs = db_docu.OpenRecordset("docu_data", DAO.RecordsetTypeEnum.dbOpenTable)
        n = basbase.addnew_enr(rs, Nothing, Nothing)
        rs.Fields("num_patient").Value = num_patient
        rs.Fields("num_medecin").Value = num_medecin
        rs.Fields("classe").Value = 15
        rs.Fields("date").Value = IIf(IsDate(datePreleve), datePreleve, Today)
        rs.Fields("nom").Value = "Résultat " & laboHPRIM
        rs.Fields("titre").Value = "Résultat du " & datePreleve & " pour " & nomPatient & " " & prenomPatient
        rs.Fields("texte").Value = texte
        basbase.update_enr(rs, Nothing)
        rs.Close()
        Directory.CreateDirectory(Path.Combine(cheminBasesTeltarex, "basedoc"))
        File.WriteAllText(Path.Combine(cheminBasesTeltarex, "basedoc", n & ".txt"), texte, System.Text.Encoding.Default)
        transfert_Document = True
    End Function

    ''' <summary>
    ''' Écrit le fichier que frmresult imprime : six lignes d'en-tête (laboratoire, patient,
    ''' naissance, adresse, prélèvement, prescripteur), puis le texte du message en cours sans
    ''' ses lignes d'en-tête ni sa partie codée.
    ''' </summary>
    Public Sub fichierImpression(ByVal fichier As String)
        Dim l() As String = lignesEnvoi(messageCourant())
        Dim k As Integer
        Dim n As Integer = FreeFile()
        ' frmTConsult_t a peut-être déjà ajouté le code postal et la ville à l'adresse.
        Dim adresse As String = IIf(InStr(adrPatient, CPPatient & " " & VillePatient) > 0, adrPatient, adrPatient & " " & CPPatient & " " & VillePatient)
        FileOpen(n, fichier, OpenMode.Output)
        PrintLine(n, "Laboratoire : " & laboHPRIM)
        PrintLine(n, "Patient : " & nomPatient & " " & prenomPatient)
        PrintLine(n, "Né(e) le : " & dateNaissPatient)
        PrintLine(n, "Adresse : " & Trim(adresse))
        PrintLine(n, "Prélèvement du : " & datePreleve)
        PrintLine(n, "Prescripteur : " & medecinHPRIM)
        For k = NbLignesEntete To l.Length - 1
            If Trim(l(k)) = MarqueCodage Then Exit For
            PrintLine(n, l(k))
        Next
        FileClose(n)
    End Sub

    ''' <summary>Texte du message en cours (sa place dans l'envoi en cours de traitement).</summary>
    Private Function messageCourant() As String
        Dim l() As String = lignesEnvoi(contenuFichierTemporaire)
        Dim place As Integer = 1
        Dim k As Integer
        Dim s As New System.Text.StringBuilder
        If resulSelect > 0 Then place = Math.Max(res_donnees(resulSelect).place_dans_fich, 1)
        For k = debutMessage(l, place) To l.Length
            Dim t As String = Trim(l(k - 1))
            If t = MarqueFinMessage Or t = MarqueFinFichier Then Exit For
            s.Append(l(k - 1)).Append(vbCrLf)
        Next
        Return s.ToString()
    End Function

    ''' <summary>Ajuste les images de la fiche à leur cadre.</summary>
    Public Sub redimageImage(ByRef frm As System.Windows.Forms.Form)
        For Each c As System.Windows.Forms.Control In frm.Controls
            If TypeOf c Is System.Windows.Forms.PictureBox Then CType(c, System.Windows.Forms.PictureBox).SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Next
    End Sub

    ''' <summary>
    ''' Trace dans la table hprim un document reçu et déjà classé (identifiant "classe.numéro",
    ''' gardé dans id, son numéro dans num_hprim_data) : une ligne traitée dont les nbMess messages
    ''' sont marqués traités, proposés, consultés et de patient connu.
    ''' </summary>
    Public Sub majChampsHPRIM(ByVal nbMess As Integer, ByVal identifiantDocument As String, ByVal titre As String)
        Dim qd As DAO.QueryDef
        Dim etats As String = StrDup(Math.Max(nbMess, 1), "O")
        qd = baseHPRIM.CreateQueryDef("", "PARAMETERS pContenu LongText, pDate DateTime, pId Text ( 255 ), pNum Long, pEtats Text ( 255 ); " &
            "INSERT INTO [" & nomTableHPRIM & "] ([" & nomContenu & "], [" & nomDate & "], id, [" & nom_num_teltarex & "], [" & nomExtension & "], [" &
            nomChampMessTraites & "], [" & nomChampProp & "], [" & nomChampConsulte & "], [" & nomChampPatConnu & "], [" & nomChampTraite & "]) " &
            "VALUES (pContenu, pDate, pId, pNum, 'doc', pEtats, pEtats, pEtats, pEtats, True);")
        qd.Parameters("pContenu").Value = titre
        qd.Parameters("pDate").Value = Now
        qd.Parameters("pId").Value = identifiantDocument
        qd.Parameters("pNum").Value = CInt(Val(Mid(identifiantDocument, InStr(identifiantDocument, ".") + 1)))
        qd.Parameters("pEtats").Value = etats
        qd.Execute()
        qd.Close()
    End Sub

    ''' <summary>
    ''' Ouvre les bases : hprim.mdb (dossier cheminHPRIM), puis la base commune, la base patients,
    ''' la base des variables et la base documents du logiciel hôte (chemins posés par Demarrage), et les tables que les
    ''' traitements tiennent ouvertes (medecin, dessin, bio).
    ''' </summary>
    Public Sub ouverture_bases()
        baseHPRIM = Teleservices.BaseUtil.zzzWork.OpenDatabase(cheminHPRIM & "\" & nomBaseHPRIM)
        base_com = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom_base_com)
        base_pat = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom_base_pat)
        db_docu = Teleservices.BaseUtil.zzzWork.OpenDatabase(chemin_local & "basedocu.mdb")
        db_var = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom_base_var)
        db_com = base_com
        db_pat = base_pat
        base_dmp = base_pat
        medecin = base_com.OpenRecordset("medecin_base", DAO.RecordsetTypeEnum.dbOpenTable)
        dessin = base_pat.OpenRecordset("dessin_data", DAO.RecordsetTypeEnum.dbOpenTable)
        bio = base_pat.OpenRecordset("bio_data", DAO.RecordsetTypeEnum.dbOpenTable)
    End Sub

End Module
