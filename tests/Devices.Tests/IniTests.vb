''' <summary>
''' The ini functions of the Win32 stand-in read and write the program's ini files as Windows does.
''' </summary>
Public Class IniTests

    <Fact>
    Public Sub LitEtEcritUnFichierIniAnsi()
        ' A random folder keeps runs apart, and the Finally removes it even when an assertion
        ' fails.
        Dim dossier = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dossier)
        Dim ansi = Encoding.GetEncoding(1252)
        Try
            Dim fichier = Path.Combine(dossier, "Talmera.ini")
            ' The file is written in Windows-1252 with spaces around "=", a trailing space and a
            ' quoted value; the reads below expect the spaces trimmed and the quotes removed.
            File.WriteAllText(fichier, "[Options]" & vbCrLf & "chemin_dest_HPRIM = C:\résultats " & vbCrLf & "mode_test=1" & vbCrLf & vbCrLf &
                              "[HPRIM]" & vbCrLf & "der=""12""" & vbCrLf, ansi)
            ' The program names its files the Windows way: "\" separators and any case.
            Dim nom = dossier & "\TALMERA.INI"
            ' The buffer is filled in place; n is the number of characters copied, not counting
            ' the terminating null.
            Dim tampon = Space(100)

            ' The lower-case section and upper-case key still match "[Options]" and
            ' "chemin_dest_HPRIM".
            Dim n = GetPrivateProfileString("options", "CHEMIN_DEST_HPRIM", "~", tampon, Len(tampon), nom)
            Assert.Equal("C:\résultats", Left(tampon, n))
            Assert.Equal(vbNullChar, Mid(tampon, n + 1, 1))
            n = GetPrivateProfileString("HPRIM", "der", "~", tampon, Len(tampon), nom)
            Assert.Equal("12", Left(tampon, n))
            n = GetPrivateProfileString("HPRIM", "absent", "~", tampon, Len(tampon), nom)
            Assert.Equal("~", Left(tampon, n))
            ' A size of 5 leaves room for 4 characters plus the null, so the value is cut to
            ' "C:\r".
            n = GetPrivateProfileString("Options", "chemin_dest_HPRIM", "", tampon, 5, nom)
            Assert.Equal("C:\r", Left(tampon, n))
            Assert.Equal(1, GetPrivateProfileInt("Options", "mode_test", 0, nom))
            Assert.Equal(7, GetPrivateProfileInt("Options", "absent", 7, nom))

            ' A return of 1 is success. mode_test is rewritten in place, the new key autoconnect
            ' goes at the end of its section before the blank line, and the new section [MsSante]
            ' is added at the end of the file.
            Assert.Equal(1, WritePrivateProfileString("Options", "mode_test", "0", nom))
            Assert.Equal(1, WritePrivateProfileString("Options", "autoconnect", "1", nom))
            Assert.Equal(1, WritePrivateProfileString("MsSante", "emails", "dr@exemple.fr", nom))
            ' Lines that were not written keep their spacing and their trailing space, and é stays
            ' one Windows-1252 byte.
            Assert.Equal("[Options]" & vbCrLf & "chemin_dest_HPRIM = C:\résultats " & vbCrLf & "mode_test=0" & vbCrLf & "autoconnect=1" & vbCrLf & vbCrLf &
                         "[HPRIM]" & vbCrLf & "der=""12""" & vbCrLf & "[MsSante]" & vbCrLf & "emails=dr@exemple.fr" & vbCrLf, File.ReadAllText(fichier, ansi))

            ' A file in a folder that doesn't exist can't be written.
            Assert.Equal(0, WritePrivateProfileString("Options", "mode_test", "1", dossier & "\absent\Talmera.ini"))
        Finally
            Directory.Delete(dossier, True)
        End Try
    End Sub

End Class
