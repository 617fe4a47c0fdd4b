' Example host of the Teleservices library: it makes the library's settings, reads the cards, then runs each
' job of the library as a host would, showing its screens. Arguments: the jobs to run (cartes, eprescription,
' qrcode, annuaire, traces, ins, medecintraitant, droits; all when none), and --captures <folder> to save a
' screenshot of each screen (ImageMagick's import). Each message box the library opens is logged, captured
' and closed, so that the run goes on by itself.
Imports System.Threading

Public Module Programme
    Public HoteExemple As New Hote
    Public FenetreHote As Form
    Private journalHote As TextBox
    Private dossierCaptures As String = ""
    Private numeroCapture As Integer = 0
    Private WithEvents automate As New Windows.Forms.Timer With {.Interval = 400}
    Public Echecs As Integer = 0
    Public dernierMessage As String = ""

    Public Sub journal(texte As String)
        Console.WriteLine(texte)
        If journalHote IsNot Nothing Then journalHote.AppendText(texte & vbCrLf)
    End Sub

    Public Sub resultat(job As String, reussi As Boolean, detail As String)
        journal(If(reussi, "[OK] ", "[ECHEC] ") & job & " : " & detail)
        If Not reussi Then Echecs += 1
    End Sub

    ''' <summary>Lets the screens draw and the library's threads call back for ms milliseconds.</summary>
    Public Sub attendre(ms As Integer)
        Dim fin As Date = Now.AddMilliseconds(ms)
        While Now < fin
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Saves the screen; pomper False when a shown library window keeps asking to be painted (see qrcode).</summary>
    Public Sub capturer(nom As String, Optional pomper As Boolean = True)
        If pomper Then attendre(300) Else Thread.Sleep(300)
        If dossierCaptures = "" Then Return
        numeroCapture += 1
        Dim fichier As String = Path.Combine(dossierCaptures, numeroCapture.ToString("00") & "-" & nom & ".png")
        Using p As Process = Process.Start(New ProcessStartInfo("import", "-window root """ & fichier & """") With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        journal("  capture " & fichier)
    End Sub

    ''' <summary>A message box of the library: its text goes to the log, the screen is captured, then it is closed.</summary>
    Private Sub automate_Tick(sender As Object, e As EventArgs) Handles automate.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.GetType().Name.Contains("MessageBox") AndAlso f.Visible AndAlso f.Tag Is Nothing Then
                f.Tag = "vu"
                Dim champ = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim texte As String = If(champ Is Nothing, f.Text, CStr(champ.GetValue(f)))
                dernierMessage = texte
                journal("  message : " & texte.Replace(vbCrLf, " ").Replace(vbLf, " "))
                automate.Stop()
                capturer("message")
                automate.Start()
                f.DialogResult = DialogResult.OK
                f.Close()
            End If
        Next
    End Sub

    Private Function reglerIni(fichier As String, section As String, cle As String, valeur As String) As Boolean
        Return WritePrivateProfileString(section, cle, valeur, fichier) <> 0
    End Function

    Public Sub Main(args As String())
        Console.OutputEncoding = New Text.UTF8Encoding(False)
        Dim jobs As New List(Of String)
        For i As Integer = 0 To args.Length - 1
            If args(i) = "--captures" Then
                dossierCaptures = Path.GetFullPath(args(i + 1))
                Directory.CreateDirectory(dossierCaptures)
                i += 1
            Else
                jobs.Add(args(i))
            End If
        Next
        If jobs.Count = 0 Then jobs.AddRange({"cartes", "eprescription", "traces", "qrcode", "annuaire", "ins", "medecintraitant", "droits"})

        ' The host's settings: its ini files in its folder, as the program keeps them.
        Dim dossier As String = AppDomain.CurrentDomain.BaseDirectory
        tcecini = Path.Combine(dossier, "tcec.ini")
        fisisv32ini = Path.Combine(dossier, "fisisv32.ini")
        iprotocole = 2
        basePath = dossier.TrimEnd("/"c, "\"c)
        Directory.CreateDirectory(Path.Combine(dossier, "TLSI"))
        initialiser_librairie(HoteExemple)

        FenetreHote = New Form With {.Text = "Exemple hôte des téléservices", .Width = 900, .Height = 600}
        journalHote = New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical, .Font = New Drawing.Font("DejaVu Sans Mono", 8)}
        FenetreHote.Controls.Add(journalHote)
        AddHandler FenetreHote.Shown, Sub()
                                          automate.Start()
                                          Try
                                              If Not jobs.Contains("cartes") OrElse Taches.cartes() Then
                                                  For Each job As String In jobs.Where(Function(j) j <> "cartes")
                                                      journal("=== " & job)
                                                      Try
                                                          GetType(Taches).GetMethod(job).Invoke(Nothing, Nothing)
                                                      Catch ex As Exception
                                                          resultat(job, False, ex.ToString())
                                                      End Try
                                                  Next
                                              End If
                                          Catch ex As Exception
                                              resultat("cartes", False, ex.ToString())
                                          End Try
                                          journal("=== fin : " & Echecs & " échec(s)")
                                          FenetreHote.Close()
                                      End Sub
        Application.Run(FenetreHote)
        Environment.Exit(If(Echecs = 0, 0, 1))
    End Sub
End Module
