' These tests check the behaviour of compatibility classes that the jobs rely on. Printer output
' goes to PNG pages in the folder named by TALMERA_PRINTER_DIR, and the pixels are checked with
' Encre. The VB6 Dir/File/Drive list boxes are tested with Windows-style paths, and VB6.Format
' under a French culture. The tests also cover Scripting.FileSystemObject listing, renaming and
' wildcard deletion, and the drawing of PowerPacks shapes through a ShapeContainer. Tests that
' need files run inside DansUnDossier, which deletes its folder afterwards.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

' The stand-ins' own work that the jobs rest on: printed pages, listed files, VB6 formats, drawn shapes.
Public Class StandInTests

    ''' <summary>Runs the test in a fresh temporary folder, deleted afterwards.</summary>
    Private Shared Sub DansUnDossier(ByVal Essai As Action(Of String))
        Dim d As String = Path.Combine(Path.GetTempPath(), "stubs_" & Path.GetRandomFileName())
        Directory.CreateDirectory(d)
        Try
            Essai(d)
        Finally
            Directory.Delete(d, True)
        End Try
    End Sub

    ''' <summary>
    ''' A pixel counts as ink when any channel is below 200, so light anti-aliasing at the edges is
    ''' ignored; Right and Bottom are exclusive bounds.
    ''' </summary>
    Private Shared Function Encre(ByVal b As Bitmap, ByVal r As Rectangle) As Boolean
        For x As Integer = r.Left To r.Right - 1
            For y As Integer = r.Top To r.Bottom - 1
                Dim c As Color = b.GetPixel(x, y)
                If c.R < 200 OrElse c.G < 200 OrElse c.B < 200 Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub LeTextePrintEstDessineSurUnePagePngParPage()
        DansUnDossier(Sub(dossier)
            ' The variable decides where pages are written and is cleared in the Finally so that
            ' other tests are not affected.
            Environment.SetEnvironmentVariable("TALMERA_PRINTER_DIR", dossier)
            Try
                Dim p As New Printer
                ' 1440 twips is one inch, which is 150 dots at the page's 150 dots per inch.
                p.CurrentX = 1440
                p.CurrentY = 1440
                p.Print("Glycémie 1,05 g/l")
                ' Print ends the line, so CurrentX returns to the left edge.
                Assert.Equal(0, p.CurrentX)
                p.NewPage()
                p.Print("Page 2")
                p.EndDoc()
                ' A second EndDoc with nothing printed since the first one adds no page, which
                ' leaves exactly 2 files.
                p.EndDoc()
                Dim pages As String() = Directory.GetFiles(dossier, "*.png")
                ' Pages are sorted by name so that pages(0) is the first page.
                Array.Sort(pages)
                Assert.Equal(2, pages.Length)
                Using b As New Bitmap(pages(0))
                    ' A4 at 150 dots per inch; the line begins one inch (150 dots) from the corner.
                    Assert.Equal(New Size(1240, 1754), b.Size)
                    Assert.True(Encre(b, New Rectangle(150, 150, 400, 40)))
                    ' Rows 0 to 144 and columns 0 to 144 must stay blank, so the text starts no
                    ' earlier than the one-inch mark.
                    Assert.False(Encre(b, New Rectangle(0, 0, 1240, 145)))
                    Assert.False(Encre(b, New Rectangle(0, 0, 145, 1754)))
                End Using
            Finally
                Environment.SetEnvironmentVariable("TALMERA_PRINTER_DIR", Nothing)
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub LesListesDeDossiersEtDeFichiersMontrentLeDisque()
        DansUnDossier(Sub(dossier)
            Directory.CreateDirectory(Path.Combine(dossier, "Resultats"))
            File.WriteAllText(Path.Combine(dossier, "labo.hpm"), "H")
            File.WriteAllText(Path.Combine(dossier, "note.txt"), "N")
            Dim dossiers As New VB6.DirListBox
            Dim fichiers As New VB6.FileListBox
            Dim changements As Integer = 0
            ' As on a VB6 form, the Change handler passes the folder list's path to the file list.
            AddHandler dossiers.Change, Sub(s As Object, e As EventArgs)
                                            changements += 1
                                            fichiers.Path = dossiers.Path
                                        End Sub
            ' A Windows name with a drive letter and backslashes reaches the same folder.
            dossiers.Path = "c:" & dossier.Replace("/", "\") & "\"
            Assert.Equal(dossier, dossiers.Path)
            Assert.Equal(1, changements)
            ' Trim is used because the item text is only matched by the folder name.
            Assert.Contains(dossiers.Items.Cast(Of String)(), Function(i) i.Trim() = "Resultats")
            ' Only files appear, in name order; the Resultats folder is not listed.
            Assert.Equal(New String() {"labo.hpm", "note.txt"}, fichiers.Items.Cast(Of String)().ToArray())
            fichiers.Pattern = "*.hpm"
            Assert.Equal(New String() {"labo.hpm"}, fichiers.Items.Cast(Of String)().ToArray())
            Dim lecteurs As New VB6.DriveListBox
            lecteurs.Drive = "/"
            Assert.Equal("/", lecteurs.Drive)
            Assert.ThrowsAny(Of Exception)(Sub() dossiers.Path = Path.Combine(dossier, "absent"))
        End Sub)
    End Sub

    <Fact>
    Public Sub FormatSuitLesReglesVB6()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        Dim d As New Date(2024, 3, 7, 14, 5, 9)
        ' mm right after hh is read as minutes and elsewhere as the month, so the two mm give 03
        ' and 05.
        Assert.Equal("07/03/2024 14:05:09", VB6.Format(d, "dd/mm/yyyy hh:mm:ss"))
        ' The string is read as a French date (7 March), and Dddd gives the full French day name.
        Assert.Equal("jeudi 07 mars 2024", VB6.Format("07/03/2024", "Dddd dd mmmm yyyy"))
        Assert.Equal("202403070000", VB6.Format(d, "yyyymmdd0000"))
        ' A numeric string is formatted as a number, padded to two digits by "00".
        Assert.Equal("05", VB6.Format("5", "00"))
        ' @ fills from the right, so "42" in three @ becomes " 42".
        Assert.Equal(" 42 %", VB6.Format(42, "@@@ %"))
        Assert.Equal("texte", VB6.Format("texte", "00"))
        ' A non-numeric string comes back unchanged and DBNull gives an empty string.
        Assert.Equal("", VB6.Format(DBNull.Value, "00"))
    End Sub

    <Fact>
    Public Sub LeFileSystemObjectListeEfface()
        DansUnDossier(Sub(dossier)
            Directory.CreateDirectory(Path.Combine(dossier, "sous"))
            File.WriteAllText(Path.Combine(dossier, "a.tmp"), "12345")
            File.WriteAllText(Path.Combine(dossier, "b.tmp"), "1")
            File.WriteAllText(Path.Combine(dossier, "c.txt"), "1")
            Dim fso As New Scripting.FileSystemObject
            Dim rep As Scripting.Folder = fso.GetFolder(dossier.Replace("/", "\") & "\")
            ' Files counts only the three files; the subfolder appears under SubFolders.
            Assert.Equal(3, rep.Files.Count)
            Assert.Equal(0, CInt(rep.Files(0).Attributes))
            Assert.Equal("sous", rep.SubFolders(0).Name)
            ' Size is the sum of file lengths: 5 + 1 + 1 = 7 bytes.
            Assert.Equal(7.0, rep.Size)
            ' Windows drops a trailing space: renaming a file onto its own name keeps it.
            Dim c As String = Path.Combine(dossier, "c.txt")
            fso.MoveFile(c, c & " ")
            Assert.True(fso.FileExists(c))
            ' ForAppending with create False on an existing file must open without error; it is
            ' closed at once.
            fso.OpenTextFile(c, Scripting.IOMode.ForAppending, False, Scripting.Tristate.TristateFalse).Close()
            fso.DeleteFile(Path.Combine(dossier, "*.tmp"))
            ' Only c.txt is left, which shows that the wildcard deleted both .tmp files and
            ' nothing else.
            Assert.Equal(New String() {c}, Directory.GetFiles(dossier))
            Dim numero As Integer = 0
            Try
                ' With no .tmp file left, the wildcard matches nothing and the test expects error
                ' 53.
                fso.DeleteFile(Path.Combine(dossier, "*.tmp"))
            Catch ex As Exception
                numero = Err.Number
            End Try
            Assert.Equal(53, numero)
        End Sub)
    End Sub

    <Fact>
    Public Sub LeVoyantOpaqueEstPeintDansSonConteneur()
        Using f As New Form
            f.ClientSize = New Size(100, 100)
            Dim conteneur As New ShapeContainer
            conteneur.Size = New Size(100, 100)
            Dim voyant As New OvalShape
            ' An opaque back style makes BackColor fill the inside of the oval, not just its
            ' border.
            voyant.BackStyle = BackStyle.Opaque
            voyant.Location = New Point(10, 10)
            voyant.Size = New Size(40, 40)
            Dim ligne As New LineShape
            ' A horizontal line at y = 80 across the width, 3 pixels thick, so (50, 80) falls on
            ' it.
            ligne.X1 = 0 : ligne.Y1 = 80 : ligne.X2 = 99 : ligne.Y2 = 80
            ligne.BorderColor = Color.Blue
            ligne.BorderWidth = 3
            conteneur.Shapes.AddRange(New Shape() {voyant, ligne})
            f.Controls.Add(conteneur)
            ' The colour is set after the shapes are added, so the drawing must use the current
            ' value; RGB gives an OLE colour, which FromOle converts.
            voyant.BackColor = ColorTranslator.FromOle(RGB(0, 255, 0))
            Using b As New Bitmap(100, 100)
                conteneur.DrawToBitmap(b, New Rectangle(0, 0, 100, 100))
                Assert.Equal(Color.FromArgb(0, 255, 0).ToArgb(), b.GetPixel(30, 30).ToArgb())
                Assert.Equal(Color.Blue.ToArgb(), b.GetPixel(50, 80).ToArgb())
                ' (30, 30) is the centre of the oval, which spans 10 to 50; (70, 30) lies outside
                ' it and must not be green.
                Assert.NotEqual(Color.FromArgb(0, 255, 0).ToArgb(), b.GetPixel(70, 30).ToArgb())
            End Using
        End Using
    End Sub

End Class
