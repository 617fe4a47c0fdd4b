Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports DAO
Imports Talmera.PrgInterface
Imports Teleservices
Imports Talmera.vidalInterop

Partial Friend Class frmHPRIM2
    Inherits System.Windows.Forms.Form

#Disable Warning BC42105 ' La fonction ne retourne pas à tous les chemins d'accès de code
#Disable Warning BC42105 ' La fonction ne retourne pas à tous les chemins d'accès de code


#Disable Warning BC42105 ' La fonction ne retourne pas à tous les chemins d'accès de code

#Enable Warning BC42105 ' La fonction ne retourne pas à tous les chemins d'accès de code
#Enable Warning BC42105 ' La fonction ne retourne pas à tous les chemins d'accès de code
#Enable Warning BC42105 ' La fonction ne retourne pas à tous les chemins d'accès de code

    Public Sub afficheResultHPRIM_teltarex()
        Try
            Cursor.Current = Cursors.WaitCursor
            ChDir(cheminHPRIM)
            aff_err = False
            ListViewResult.Items.Clear()

            nombre_total_de_messages = 0
            nbTotalMess = 0
            resulSelect = 0
            nbTotFich = 0

            ReDim listeMess(0)
            ReDim pasMedDansBase(0)
            ReDim messB(0)
            ReDim res_donnees(0)
            ReDim liste_des_medecins(0)
            ReDim liste_des_patients(0)
            ReDim liste_nb_mess(0)
            ReDim liste_str_mess(0)

            caraDeConversion = "|"

            If tableHPRIM IsNot Nothing Then
                tableHPRIM.Close()
                tableHPRIM = Nothing
            End If

            ' Only rows whose processed flag is False are loaded, in ascending numMess order, so
            ' the list follows message number order.
            RequeteSQL = "SELECT * " &
                "FROM [" & nomTableHPRIM & "] WHERE [" & nomChampTraite & "] = FALSE " &
                        "ORDER BY numMess ASC;"

            tableHPRIM = baseHPRIM.OpenRecordset(RequeteSQL, RecordsetTypeEnum.dbOpenDynaset)
            Dim i As Double
            Dim lststr As New Generic.List(Of hprStr)

            Do While Not tableHPRIM.EOF
                Dim curstr = New hprStr
                With curstr
                    .consulte = ""
                    .patConnu = ""
                    .nomChampTraite = "True"
                    .numMess = CInt(tableHPRIM.Fields("numMess").Value)
                    .messTraites = CStr(tableHPRIM.Fields(nomChampMessTraites).Value)
                    .prop = CStr(tableHPRIM.Fields(nomChampProp).Value)
                    .nomExtension = CStr(tableHPRIM.Fields(nomExtension).Value)
                    .cheminFichier = videsinull(tableHPRIM.Fields("MessageID"))
                    .contenu = videsinull(tableHPRIM.Fields("contenu"))
                    ' With no MessageID the path falls back to the number plus the extension, e.g.
                    ' 42 and "hpm" give "42.hpm", a name relative to the current directory.
                    If .cheminFichier.Length = 0 Then
                        .cheminFichier = .numMess & "." & .nomExtension
                    End If
                End With
                lststr.Add(curstr)
                tableHPRIM.MoveNext()
            Loop

            ' FileOpen and File.Open below resolve any relative file name against this directory.
            ChDir(cheminDirHPRIM)

            recherche_fichiers(cheminDirHPRIM & "\" & "RESUTEXT" & "*.*", "", False)
            For i = 1 To nb_fichiers
                ' Files ending in ".old" are skipped, whatever their case.
                If LCase(Strings.Right(liste_fichiers(i).nom, 4)) <> ".old" Then
                    'une autre sécurité : 
                    'la vérification des 4 premiers octets n'est pas suffisante, 
                    'vu qu'on les supprime quand on imprime

                    Dim strCreaFromFich As New hprStr

                    Dim numfich As Short
                    numfich = FreeFile()

                    Dim chaine As String = ""
                    Dim chaineCompl As String = ""

                    FileOpen(numfich, liste_fichiers(i).nom, OpenMode.Binary, OpenAccess.Read)
                    Dim tailleDuFichier As Integer = LOF(numfich)
                    Dim longueur_lue As Integer = 256
                    ' Each pass reads up to 256 bytes into a space-filled buffer. When 256 or
                    ' fewer remain, the buffer becomes the remainder plus one, e.g. a 600-byte
                    ' file is read as 256, 256, then 89.
                    Do
                        Application.DoEvents()
                        If Not (tailleDuFichier - Loc(numfich) > longueur_lue) Then
                            longueur_lue = CInt(tailleDuFichier - Loc(numfich) + 1)
                        End If
                        chaineCompl = StrDup(longueur_lue, " ")
                        FileGet(numfich, chaineCompl)
                        chaine = chaine & chaineCompl
                        If Err.Number <> 0 Then
                            MsgBox(ErrorToString(), MsgBoxStyle.Exclamation)
                            Exit Do
                        End If
                    Loop While Not EOF(numfich)

                    FileClose(numfich)


                    ' The "FIN" search is case-sensitive despite Option Compare Text, so only an
                    ' upper-case "FIN" tags the file as hpm. The end marker also contains "FIN".
                    If InStr(1, chaine, "****FINFICHIER****") > 0 _
                    Or InStr(1, chaine, "FIN", CompareMethod.Binary) > 0 Then
                        strCreaFromFich.nomExtension = "hpm"
                    Else
                        strCreaFromFich.nomExtension = "hpb"
                    End If
                    ' Entries built from files or folders carry -1 here; only database rows have a
                    ' real message number.
                    strCreaFromFich.numMess = -1
                    strCreaFromFich.nomChampTraite = ""
                    strCreaFromFich.messTraites = "N"
                    strCreaFromFich.prop = ""
                    strCreaFromFich.consulte = ""
                    strCreaFromFich.patConnu = ""
                    strCreaFromFich.cheminFichier = liste_fichiers(i).nom

                    '20200317 modif : évite l'exception IOException reçue par le DemoClient
                    Dim fs As FileStream = File.Open(strCreaFromFich.cheminFichier, FileMode.Open)
                    strCreaFromFich.contenu = StreamUtil.getStandardStringFromStream(fs)
                    fs.Close()
                    ' Aucun message d'un fichier reçu n'est traité : un "N" par message.
                    strCreaFromFich.messTraites = StrDup(Math.Max(NbMessDansEnvoi(strCreaFromFich.contenu), 1), "N")

                    lststr.Add(strCreaFromFich)
                End If
            Next
            Dim dirs() As String = IO.Directory.GetDirectories(cheminDirHPRIM)
            'récupération des dossiers venant de messageId
            For Each curdir As String In dirs
                Dim curdirDate As DateTime
                ' Only subfolders whose whole name parses exactly in this format are taken, e.g.
                ' an 18-digit name. Such a folder is listed only if it holds entete.txt, and its
                ' path stands in for the file.
                If DateTime.TryParseExact(IO.Path.GetFileName(curdir), "yyyyMMddmmssffffff", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, curdirDate) Then
                    'the entire directory is a date, so it's supposed to be a MessageId-based directory
                    If File.Exists(curdir & "/entete.txt") Then

                        Dim strCreaFromFich As New hprStr
                        strCreaFromFich.numMess = -1
                        strCreaFromFich.prop = ""
                        strCreaFromFich.nomExtension = ""
                        strCreaFromFich.consulte = ""
                        strCreaFromFich.patConnu = ""
                        strCreaFromFich.contenu = ""
                        strCreaFromFich.cheminFichier = curdir
                        lststr.Add(strCreaFromFich)
                    End If
                End If
            Next
            If lststr.Count = 0 Then
                'pas de résultat
                ListViewResult.Items.Add("mess" & nbTotalMess, "Aucun résultat.", "")
                Me.traiteResult.Enabled = False
                Me.traiteResultGlob.Enabled = False
            Else
                chargeResultats(lststr)
                If aff_err = True Then
                    MsgBox("ATTENTION : IL SE PEUT QUE CERTAINS RESULTATS NE S'AFFICHENT PAS A CAUSE D'UN FICHIER MANQUANT.", MsgBoxStyle.Exclamation)
                End If
            End If

            SSPanelInfoResul.Text = CStr(nbTotalMess) & " résultat(s) non traité(s)."
            aff_err = False
            nbTotMessGlob = nbTotalMess

            ' These arrays are resized and emptied on every refresh, using the current counter
            ' maxima plus one.
            ReDim finResult(0 To maxCompteurGlobal + 1)
            ReDim debutCodage(0 To maxCompteurDC + 1)

            Application.DoEvents()

            ' When debut is True, resulSelect keeps the 0 set at the start.
            If debut = False Then
                resulSelect = 1
            End If
            Cursor.Current = Cursors.Default

            ' The processing buttons are also disabled when the list is still empty after loading.
            If Me.ListViewResult.Items.Count = 0 Then
                Me.ListViewResult.Items.Add("mess" & nbTotalMess, "Aucun résultat.", "")
                Me.traiteResult.Enabled = False
                Me.traiteResultGlob.Enabled = False
            Else
                Me.ListViewResult.Items.Item(0).Selected = True
            End If

            impossDecrypt = False
            boutonConsult.Enabled = False
            boutonEffacer.Enabled = False
            SSP.Tag = 2
            SSP2.Tag = 2
        Catch ex As Exception
            Dim msg As String = ex.Message
            If Not ex.InnerException Is Nothing Then msg &= vbCrLf & ex.InnerException.Message
            MsgBox("Erreur " & msg & " : " & ex.StackTrace,, "afficheResultHPRIM_teltarex")
        End Try

    End Sub
End Class
