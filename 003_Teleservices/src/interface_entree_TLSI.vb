' Launches two external teleservice programs for the patient chosen from the Vitale card: the
' attending-doctor declaration and the reimbursement history. Each entry point runs the same gate
' sequence: demo or licence check, beneficiary checks, the card-reader parameter and counter
' check, then the instance identifier. Only after every gate passes does it write an XML request
' file under the TLSI folder and start the matching executable with that file's path. Both entry
' points read shared globals (card contents, reader handles, the selected beneficiary index, the
' ini path) and the teleservices_librairie object. That object is set by initialiser_librairie, so
' that function must run before either entry point is used.
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Public Module interface_entree_TLSI
    ''' <summary>
    ''' Teleservice : Accès à la déclaration médecin traitant : point d'entrée de la fonction
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub declarationMedecinTraitant()

        ' The practitioner identifier is read first because the demo branch below needs it; this
        ' call goes through teleservices_librairie, so it fails if initialiser_librairie has not
        ' stored an interface yet.
        Dim identifiantPS As String = teleservices_librairie.getIdentifiantPraticienCourant(identtableprat)

        ' si mode démo on n'accede pas au téléservice de déclaration de Médecin Traitant
        If G_modedemonstration Then
            ' In demo mode only identifiers starting with "99" or "00" may go on; any other prefix
            ' stops here.
            If Left(identifiantPS, 2) <> "99" And Left(identifiantPS, 2) <> "00" Then
                ' The cursor is reset before the message box, so a wait cursor set by the caller
                ' does not stay up while the user reads the refusal.
                Cursor.Current = Cursors.Default
                MsgBox("Version de démonstration : vous ne pouvez pas accéder à la déclaration médecin traitant.", MsgBoxStyle.Exclamation, "TransCAM - Version de démonstration")
                Exit Sub
            End If
        Else
            Dim resultatValidationLicenceDMT As Integer
            ' Outside demo mode the licence library decides access; any negative result counts as
            ' refused, and zero or positive lets the call go on.
            resultatValidationLicenceDMT = Flic32c_VerifLicence(2, 6, 1, 0)
            If resultatValidationLicenceDMT < 0 Then
                'la licence n'est pas valide pour cet accés
                MsgBox("Version de démonstration : vous ne pouvez pas accéder à la déclaration médecin traitant.", MsgBoxStyle.Exclamation, "TransCAM - Version de démonstration")
                Exit Sub
            End If
        End If


        ' si aucun patient choisi ... sortie immédiate
        If benec = 0 Or Not vitale_presente Then
            ' benec is the index of the selected beneficiary, with 0 meaning none; the card must
            ' also still be marked present, or there is no data to send.
            MsgBox("Choisissez d'abord un patient en lisant sa carte VITALE avant d'accéder à la déclaration médecin traitant", MsgBoxStyle.OkOnly)
            Exit Sub
        End If


        ' si non porteur de carte : sortie immédiate si beneficiaire de moins de 16 ans
        If benec = 1 Then
            ' C'est ok
        Else
            Dim dateDe16ans As String
            ' The limit is the current moment minus sixteen years, formatted year first, so a
            ' plain string comparison with the card's birth date orders dates correctly.
            dateDe16ans = VB6.Format(DateAdd(DateInterval.Year, -16, Now), "yyyymmdd0000")
            ' Only a beneficiary other than the card holder (benec <> 1) reaches this test; a
            ' birth date that compares greater than the limit means under sixteen, which this
            ' service refuses.
            If VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE) > dateDe16ans Then
                MsgBox("Bénéficiaire invalide pour accès à la déclaration de médecin traitant :" & vbCrLf & _
                       "La déclaration de médecin traitant ne s'applique pas aux assurés de moins de 16 ans")
                Exit Sub
            End If
        End If

        ' verif du parametre en couches six pour cet accés
        If (GetPrivateProfileint("general", "teleservices", 0, tcecini) = 1) Then
            Dim resint_ As Integer
            Dim compteurTemp_ As Integer
            ' The reader's current counter and presence state are read again, so the check below
            ' reflects the card as it is now, not as it was when the beneficiary was chosen.
            resint_ = LireCompteurCarte(G_resVitale, 2, compteurTemp_, CVetatpresence, CVetattension)
            ' A presence state other than 1 means the card left the reader, so the data held in
            ' memory can no longer be trusted to match it.
            If CVetatpresence <> 1 Then
                MsgBox("La carte VITALE n'est plus présente dans le lecteur" & vbCrLf & _
                       "Relisez la carte VITALE avant de demander l'historique")
                Exit Sub
            End If
            ' CVcompteur holds the counter seen when the beneficiary was chosen; a different value
            ' means the card was read again meanwhile and benec may point at stale data.
            If compteurTemp_ <> CVcompteur Then
                MsgBox("La carte VITALE a été relue depuis le choix du bénéficiaire" & vbCrLf & _
                       "Relisez la carte VITALE avant de demander l'historique")
                Exit Sub
            End If
        Else
            MsgBox("L'accès au téléservice déclaration de médecin traitant n'a pas été paramétré correctement sur votre poste" & vbCrLf & _
                   "Consultez votre installateur")
            Exit Sub
        End If


        'nouveau 07/02/14 ajout du numéro d'instance transcam au fichier
        Dim InstanceIdString As String = Space(255)
        ' GetPrivateProfileString returns the number of characters copied into the 255-space
        ' buffer, so 0 means the key is absent or empty.
        Dim resultLecIniInstanceId As Integer = GetPrivateProfileString("general", "instanceTranscam", "", InstanceIdString, 255, tcecini)

        ' A new GUID is generated only when none is stored, and it is written back to the ini file
        ' so every later call sends the same instance identifier.
        If resultLecIniInstanceId = 0 Then
            'génération d'un nouveau numéro d'instance
            InstanceIdString = System.Guid.NewGuid().ToString()
            WritePrivateProfileString("general", "instanceTranscam", InstanceIdString, tcecini)
        Else
            ' The buffer keeps its space padding and terminator after the copied text, so it is
            ' cut to the returned length.
            InstanceIdString = Left(InstanceIdString, resultLecIniInstanceId)
        End If
        ' la carte est présente : on cherche le nom du patient choisi
        Dim nompatientchoisi As String
        Dim prenompatientchoisi As String
        nompatientchoisi = ""
        prenompatientchoisi = ""
        ' Both names start empty and stay empty if no populated slot is found.
        Dim jj As Short
        ' Both branches below leave the loop, so only the first populated beneficiary slot among 1
        ' to 19 is examined; its name is used only if its quality code is "00".
        For jj = 1 To 19
            If VITALE.benef(jj).FieldsCount > 0 Then
                If VITALE.benef(jj).Fields(VITALE_QUALITE) = "00" Then
                    ' le bénéficiaire "00" défini le patient choisi
                    nompatientchoisi = VITALE.benef(jj).Fields(VITALE_NOM_PATRO)
                    ' The birth surname is preferred, and the usual name is used when the birth
                    ' surname field is empty.
                    If nompatientchoisi = "" Then nompatientchoisi = VITALE.benef(jj).Fields(VITALE_NOM_USUEL)
                    prenompatientchoisi = VITALE.benef(jj).Fields(VITALE_PRENOM)
                    Exit For
                Else
                    Exit For
                End If
            End If
        Next

        Dim versiontc As String
        ' Major and minor version numbers are padded to two digits each, e.g. version 3.7 gives
        ' "03.07".
        versiontc = VB6.Format(Val(My.Application.Info.Version.Major), "00") & "." & VB6.Format(Val(My.Application.Info.Version.Minor), "00")

        'écriture du fichier d'appel xml entrée sorties
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\TLSI\") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\TLSI\")
        ' OpenMode.Output truncates any request left by an earlier call, and channel 98 is closed
        ' again before the program is launched.
        FileOpen(98, My.Application.Info.DirectoryPath & "\TLSI\fisiDT.xml", OpenMode.Output)

        PrintLine(98, "<?xml version=""1.0"" encoding=""UTF-8"" ?>")
        PrintLine(98, "<requests>")
        PrintLine(98, "    <request>")
        PrintLine(98, "        <donnes_Session>")
        ' The "####0" mask writes the counter with no leading zeros, at least one digit.
        PrintLine(98, "            <compteur>" & VB6.Format(CVcompteur, "####0") & "</compteur>")
        PrintLine(98, "            <resCPS>" & G_resCPS & "</resCPS>")
        PrintLine(98, "            <resvitale>" & G_resVitale & "</resvitale>")
        PrintLine(98, "            <versionTC>" & versiontc & "</versionTC>")
        PrintLine(98, "            <pointini>" & tcecini & "</pointini>")
        ' This element carries the persistent instance identifier obtained above from the ini
        ' file.
        PrintLine(98, "            <numeroDInstanceLps>" & InstanceIdString & "</numeroDInstanceLps>")
        PrintLine(98, "        </donnes_Session>")


        ' bloc assure vitale
        PrintLine(98, "        <donnes_Vitale>")
        ' Card-level data comes from VITALE.assure, while the name and NIR fields further down
        ' come from the selected beneficiary VITALE.benef(benec).
        PrintLine(98, "            <nature>" & VITALE.assure.Fields(VITALE_TYPE_CARTE) & "</nature>")
        PrintLine(98, "            <numserie>" & VITALE.assure.Fields(VITALE_NUMERO_SERIE) & "</numserie>")
        PrintLine(98, "            <NIR_Assure>" & VITALE.assure.Fields(VITALE_NUMERO_IMMAT) & "</NIR_Assure>")
        PrintLine(98, "            <cle_NIR_Assure>" & VITALE.assure.Fields(VITALE_CLE_MATRICULE) & "</cle_NIR_Assure>")
        PrintLine(98, "            <code_Regime>" & VITALE.assure.Fields(VITALE_CODE_REGIME) & "</code_Regime>")
        PrintLine(98, "            <code_Caisse>" & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & "</code_Caisse>")
        PrintLine(98, "            <code_Centre>" & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) & "</code_Centre>")
        PrintLine(98, "            <nom_Usuel>" & VITALE.benef(benec).Fields(VITALE_NOM_USUEL) & "</nom_Usuel>")
        PrintLine(98, "            <nom_Famille>" & VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & "</nom_Famille>")
        PrintLine(98, "            <prenom>" & VITALE.benef(benec).Fields(VITALE_PRENOM) & "</prenom>")
        ' These two fields hold the name found by the loop above, not the selected beneficiary's
        ' name; they are empty when the first populated slot did not have quality "00".
        PrintLine(98, "            <nom_assure>" & nompatientchoisi & "</nom_assure>")
        PrintLine(98, "            <prenom_assure>" & prenompatientchoisi & "</prenom_assure>")
        PrintLine(98, "            <NIR_Beneficiaire>" & VITALE.benef(benec).Fields(VITALE_NIR_CERTIFIE) & "</NIR_Beneficiaire>")
        PrintLine(98, "            <cle_NIR_Beneficiaire>" & VITALE.benef(benec).Fields(VITALE_CLE_NIR_CERTIFIE) & "</cle_NIR_Beneficiaire>")
        PrintLine(98, "            <date_Certification_NIR>" & VITALE.benef(benec).Fields(VITALE_DATE_NIR_CERTIFIE) & "</date_Certification_NIR>")
        PrintLine(98, "            <date_Naissance>" & VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE) & "</date_Naissance>")
        PrintLine(98, "            <rang>" & VITALE.benef(benec).Fields(VITALE_RANG_GEMELLAIRE) & "</rang>")
        ' The holder flag is 1 only for beneficiary index 1, the same test that skipped the age
        ' check above.
        If benec = 1 Then
            PrintLine(98, "            <porteur>1</porteur>")
        Else
            PrintLine(98, "            <porteur>0</porteur>")
        End If
        PrintLine(98, "        </donnes_Vitale>")

        ' bloc PS cps
        PrintLine(98, "        <donnes_CPS>")
        ' The practitioner block reads fixed positions of bloc1CPS (0 to 3, then 5 and 6) and two
        ' fields of the situation situCPS(situec).
        PrintLine(98, "            <type_Carte>" & bloc1CPS.Fields(0) & "</type_Carte>")
        PrintLine(98, "            <type_Id_National>" & bloc1CPS.Fields(1) & "</type_Id_National>")
        PrintLine(98, "            <id_National>" & bloc1CPS.Fields(2) & "</id_National>")
        PrintLine(98, "            <cle_Id_National>" & bloc1CPS.Fields(3) & "</cle_Id_National>")
        PrintLine(98, "            <nom_Patronymique>" & bloc1CPS.Fields(5) & "</nom_Patronymique>")
        PrintLine(98, "            <prenom_Usuel>" & bloc1CPS.Fields(6) & "</prenom_Usuel>")
        PrintLine(98, "            <identifiant_Type>" & situCPS(situec).Fields(8) & "</identifiant_Type>")
        PrintLine(98, "            <cle_Identifiant_Type>" & situCPS(situec).Fields(9) & "</cle_Identifiant_Type>")
        PrintLine(98, "        </donnes_CPS>")
        PrintLine(98, "    </request>")
        PrintLine(98, "</requests>")

        ' The file must be closed before the launch so the external program finds it complete.
        FileClose(98)
        Dim nm As String
        Dim res As Integer
        nm = My.Application.Info.DirectoryPath & "\FisiDMT.exe"
        ' Dir$ returns an empty string when the executable is missing; in that case the request
        ' file stays written and nothing is launched, with no message.
        If Dir$(nm) <> "" Then
            ' Both the executable path and the XML path are wrapped in double quotes, so spaces in
            ' the install folder do not split the command line.
            nm = """" & My.Application.Info.DirectoryPath & "\FisiDMT.exe"" """ & My.Application.Info.DirectoryPath & "\TLSI\fisiDT.xml"""
            ' Shell starts the program with focus and returns without waiting for it to finish.
            res = Shell(nm, AppWinStyle.NormalFocus)
        End If

    End Sub

    ''' <summary>
    ''' Teleservice : Accès à l'historique de remboursements de l'assuré : point d'entrée de la fonction
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub historiqueDesRemboursements()
        ' Same practitioner lookup as the declaration entry point, and it also depends on
        ' initialiser_librairie having run.
        Dim identifiantPS As String = teleservices_librairie.getIdentifiantPraticienCourant(identtableprat)

        ' si mode démo on n'accede pas au téléservice d'historique des remboursements
        If G_modedemonstration Then
            ' The same "99" or "00" prefix rule applies in demo mode.
            If Left(identifiantPS, 2) <> "99" And Left(identifiantPS, 2) <> "00" Then
                Cursor.Current = Cursors.Default
                MsgBox("Version de démonstration : vous ne pouvez pas accéder à l'historique des remboursements.", MsgBoxStyle.Exclamation, "TransCAM - Version de démonstration")
                Exit Sub
            End If
        Else
            ' The licence check differs from the declaration one only in its second argument;
            ' again, any negative result refuses access.
            Dim result_ As Integer = Flic32c_VerifLicence(2, 5, 1, 0)
            If (result_ < 0) Then
                'la licence n'est pas valide pour cet accés
                MsgBox("Version de démonstration : vous ne pouvez pas accéder à l'historique des remboursements", MsgBoxStyle.Exclamation, "TransCAM - Version de démonstration")
                Exit Sub
            End If
        End If

        ' si aucun patient choisi ... sortie immédiate
        If benec = 0 Or Not vitale_presente Then
            ' A beneficiary must be selected from a card that is still present, the same condition
            ' as the declaration entry point.
            MsgBox("Choisissez d'abord un patient en lisant sa carte VITALE avant de demander l'historique", MsgBoxStyle.OkOnly)
            Exit Sub
        End If


        ' si non porteur de carte : sortie immédiate si beneficiaire de 16 ans ou plus
        If benec = 1 Then
            ' C'est ok
        Else
            Dim dateDe16ans As String
            ' The sixteen-year limit is built as in the declaration entry point, but the test
            ' below runs the other way.
            dateDe16ans = VB6.Format(DateAdd(DateInterval.Year, -16, Now), "yyyymmdd0000")
            ' A non-holder whose birth date compares lower than the limit is sixteen or older and
            ' is refused, so only the holder or a beneficiary under sixteen reaches the history.
            If VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE) < dateDe16ans Then
                MsgBox("Bénéficiaire invalide pour accès à l'historique" & vbCrLf & _
                       "Accès réservé au propriétaire de la carte et aux moins de 16 ans")
                Exit Sub
            End If
        End If

        ' verif du parametre en couches six pour cet accés
        If (GetPrivateProfileint("general", "teleservices", 0, tcecini) = 1) Then
            Dim resint_ As Integer
            Dim compteurTemp_ As Integer
            resint_ = LireCompteurCarte(G_resVitale, 2, compteurTemp_, CVetatpresence, CVetattension)
            If CVetatpresence <> 1 Then
                MsgBox("La carte VITALE n'est plus présente dans le lecteur" & vbCrLf & _
                       "Relisez la carte VITALE avant d'accéder à la déclaration médecin traitant")
                Exit Sub
            End If
            If compteurTemp_ <> CVcompteur Then
                MsgBox("La carte VITALE a été relue depuis le choix du bénéficiaire" & vbCrLf & _
                       "Relisez la carte VITALE avant d'accéder à la déclaration médecin traitant")
                Exit Sub
            End If
        Else
            MsgBox("L'accès au téléservice déclaration de médecin traitant n'a pas été paramétré correctement sur votre poste" & vbCrLf & _
                   "Consultez votre installateur")
            Exit Sub
        End If

        'nouveau 25022014 génération guid si pas déjà généré.
        Dim InstanceIdString As String = Space(255)
        ' The instance identifier is shared with the declaration entry point through the same ini
        ' key, so both programs receive the same value.
        Dim resultLecIniInstanceId As Integer = GetPrivateProfileString("general", "instanceTranscam", "", InstanceIdString, 255, tcecini)
        If resultLecIniInstanceId = 0 Then
            InstanceIdString = System.Guid.NewGuid().ToString()
            WritePrivateProfileString("general", "instanceTranscam", InstanceIdString, tcecini)
        Else
            InstanceIdString = Left(InstanceIdString, resultLecIniInstanceId)
        End If

        Dim versiontc As String
        versiontc = VB6.Format(Val(My.Application.Info.Version.Major), "00") & "." & VB6.Format(Val(My.Application.Info.Version.Minor), "00")

        'écriture du fichier d'appel xml entrée sorties
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\TLSI\") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\TLSI\")
        ' This request goes to its own file name, so it never overwrites the declaration request
        ' file.
        FileOpen(98, My.Application.Info.DirectoryPath & "\TLSI\fisiHRI.xml", OpenMode.Output)

        PrintLine(98, "<?xml version=""1.0"" encoding=""UTF-8"" ?>")
        PrintLine(98, "<requests>")
        PrintLine(98, "    <request>")
        PrintLine(98, "        <donnes_Session>")
        PrintLine(98, "            <compteur>" & VB6.Format(CVcompteur, "####0") & "</compteur>")
        PrintLine(98, "            <resCPS>" & G_resCPS & "</resCPS>")
        PrintLine(98, "            <resvitale>" & G_resVitale & "</resvitale>")
        PrintLine(98, "            <versionTC>" & versiontc & "</versionTC>")
        PrintLine(98, "            <pointini>" & tcecini & "</pointini>")
        PrintLine(98, "            <numeroDInstanceLps>" & InstanceIdString & "</numeroDInstanceLps>")
        PrintLine(98, "        </donnes_Session>")


        ' bloc assure vitale
        PrintLine(98, "        <donnes_Vitale>")
        PrintLine(98, "            <nature>" & VITALE.assure.Fields(VITALE_TYPE_CARTE) & "</nature>")
        PrintLine(98, "            <numserie>" & VITALE.assure.Fields(VITALE_NUMERO_SERIE) & "</numserie>")
        PrintLine(98, "            <NIR_Assure>" & VITALE.assure.Fields(VITALE_NUMERO_IMMAT) & "</NIR_Assure>")
        PrintLine(98, "            <cle_NIR_Assure>" & VITALE.assure.Fields(VITALE_CLE_MATRICULE) & "</cle_NIR_Assure>")
        PrintLine(98, "            <code_Regime>" & VITALE.assure.Fields(VITALE_CODE_REGIME) & "</code_Regime>")
        PrintLine(98, "            <code_Caisse>" & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & "</code_Caisse>")
        PrintLine(98, "            <code_Centre>" & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) & "</code_Centre>")
        PrintLine(98, "            <nom_Usuel>" & VITALE.benef(benec).Fields(VITALE_NOM_USUEL) & "</nom_Usuel>")
        PrintLine(98, "            <nom_Famille>" & VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & "</nom_Famille>")
        PrintLine(98, "            <prenom>" & VITALE.benef(benec).Fields(VITALE_PRENOM) & "</prenom>")
        PrintLine(98, "            <NIR_Beneficiaire>" & VITALE.benef(benec).Fields(VITALE_NIR_CERTIFIE) & "</NIR_Beneficiaire>")
        PrintLine(98, "            <cle_NIR_Beneficiaire>" & VITALE.benef(benec).Fields(VITALE_CLE_NIR_CERTIFIE) & "</cle_NIR_Beneficiaire>")
        PrintLine(98, "            <date_Certification_NIR>" & VITALE.benef(benec).Fields(VITALE_DATE_NIR_CERTIFIE) & "</date_Certification_NIR>")
        PrintLine(98, "            <date_Naissance>" & VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE) & "</date_Naissance>")
        PrintLine(98, "            <rang>" & VITALE.benef(benec).Fields(VITALE_RANG_GEMELLAIRE) & "</rang>")
        PrintLine(98, "        </donnes_Vitale>")

        ' bloc PS cps
        PrintLine(98, "        <donnes_CPS>")
        PrintLine(98, "            <type_Carte>" & bloc1CPS.Fields(0) & "</type_Carte>")
        PrintLine(98, "            <type_Id_National>" & bloc1CPS.Fields(1) & "</type_Id_National>")
        PrintLine(98, "            <id_National>" & bloc1CPS.Fields(2) & "</id_National>")
        PrintLine(98, "            <cle_Id_National>" & bloc1CPS.Fields(3) & "</cle_Id_National>")
        PrintLine(98, "            <nom_Patronymique>" & bloc1CPS.Fields(5) & "</nom_Patronymique>")
        PrintLine(98, "            <prenom_Usuel>" & bloc1CPS.Fields(6) & "</prenom_Usuel>")
        PrintLine(98, "            <identifiant_Type>" & situCPS(situec).Fields(8) & "</identifiant_Type>")
        PrintLine(98, "            <cle_Identifiant_Type>" & situCPS(situec).Fields(9) & "</cle_Identifiant_Type>")
        PrintLine(98, "        </donnes_CPS>")
        PrintLine(98, "    </request>")
        PrintLine(98, "</requests>")

        FileClose(98)
        Dim nm As String
        Dim res As Integer
        ' The history program is launched in the same way as the declaration one, and only if its
        ' executable exists in the application folder.
        nm = My.Application.Info.DirectoryPath & "\FisiHR.exe"
        If Dir$(nm) <> "" Then
            nm = """" & My.Application.Info.DirectoryPath & "\FisiHR.exe"" """ & My.Application.Info.DirectoryPath & "\TLSI\fisiHRI.xml"""
            res = Shell(nm, AppWinStyle.NormalFocus)
        End If

    End Sub
    ''' <summary>
    ''' Initialisation informations Pratique nécessaires aux télé procedure
    ''' </summary>
    ''' <param name="interfaceParente">teleservices_interface</param>
    ''' <returns>boolean</returns>
    ''' <remarks></remarks>
    Public Function initialiser_librairie(ByVal interfaceParente As Teleservices_interface) As Boolean
        ' Stores the caller's interface in teleservices_librairie, which both entry points use for
        ' the practitioner identifier; the function always returns True.
        teleservices_librairie = interfaceParente
        Return True
    End Function
    ''' <summary>
    ''' Initialisation des informations relatives à la carte DMP de(s) l'assuré(s)
    ''' Il faut obligatoirement lancer cette fonction avant toute utilisation du service
    ''' </summary>
    ''' <param name="interfaceParente">teleservice_interface_acces_dmp</param>
    ''' <returns>boolean</returns>
    ''' <remarks></remarks>
    Public Function initialiser_acces_dmp(ByVal interfaceParente As Teleservice_interface_acces_dmp) As Boolean
        ' Stores the caller's interface in teleservices_lib_dmp without checking it; the function
        ' always returns True.
        teleservices_lib_dmp = interfaceParente
        Return True
    End Function


End Module
