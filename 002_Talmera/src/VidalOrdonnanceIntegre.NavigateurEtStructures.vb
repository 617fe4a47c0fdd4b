' Loads a product's stored HTML into a WebBrowser control and looks up Cim10 entries, and declares
' structures for drug classes and their interactions. InitWebBrowser chains two queries: it goes
' from the product code in db_med to an HTML row in db_med_abs. It then writes that HTML to a
' temporary file for this control, navigates to the file and waits for the page before searching
' it. The two Cim10 lookups build the same filter on field f3 and differ only in the column they
' return.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DMPLibrary
Imports System.Runtime.InteropServices


Partial Friend Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    ''' <summary>
    ''' Initialisation de la webbrowser
    ''' </summary>
    Function InitWebBrowser(ByRef CodeProduitGlobal As String, ByRef WebBrowser As System.Windows.Forms.WebBrowser, Optional ByRef id As Short = -1) As Boolean
        Dim ok As Boolean = False

        ' The control stays hidden while it is resized and loaded, and is made visible only after
        ' navigation starts.
        WebBrowser.Visible = False
        ' Tag may hold a height in twips. A non-empty string or a non-zero Double or Single is
        ' converted to pixels; any other Tag leaves the height unchanged.
        If TypeOf WebBrowser.Tag Is String Then
            If WebBrowser.Tag <> "" Then WebBrowser.Height = CInt(_TwipsToPixelsY(CSng(WebBrowser.Tag)))
        Else
            If TypeOf WebBrowser.Tag Is Double Or TypeOf WebBrowser.Tag Is Single Then
                If WebBrowser.Tag <> 0 Then WebBrowser.Height = CInt(_TwipsToPixelsY(CSng(WebBrowser.Tag)))
            End If
        End If

        Dim monRs As DAO.Recordset = Nothing
        Dim monRsAbs As DAO.Recordset = Nothing

        Dim html As String
        Dim fileN As String
        Dim NomEl As String = ""

        fileN = RepertoireTemp & "file"
        ' Errors are ignored while reading the control's Name. The path becomes
        ' "file_<name>.html", giving each control its own file, or "file.html" if the read fails.
        On Error Resume Next
        fileN = fileN & "_" & WebBrowser.Name
        On Error GoTo 0

        fileN = fileN & ".html"

        ' Single quotes in the code are doubled so the SQL literal stays valid. The join supplies
        ' f1, the key used to look up the HTML in t5c.
        monRs = SQL.SqlSelect(db_med _
                              , "t5e inner join t4b on t5e.f0=t4b.f0" _
                              , "t5e.f0 = '" & Replace(CodeProduitGlobal, "'", "''") & "'", , "t4b.fs , t5e.*")
        If monRs.RecordCount > 0 Then
            monRsAbs = SQL.SqlSelect(db_med_abs _
                                     , "t5c", "f0 = " & CStr(monRs.Fields("f1").Value))
            ' The file is written and True returned only when the HTML row exists; otherwise the
            ' control stays hidden.
            If monRsAbs.RecordCount > 0 Then
                html = CStr(monRsAbs.Fields("f3").Value)

                NomEl = BBasFrmOrdonnance.getNomId(CStr(id))

                EffaceFichier(fileN)

                Dim fte As Integer = FreeFile()
                FileOpen(fte, fileN, OpenMode.Binary)
                FilePut(fte, html)
                FileClose(fte)

                WebBrowser.Navigate(New Uri(fileN))
                WebBrowser.Visible = True
                ' Pumps the message loop until the document is at least Interactive, because the
                ' DOM used below is not available before then.
                While WebBrowser.ReadyState < WebBrowserReadyState.Interactive
                    System.Windows.Forms.Application.DoEvents()
                End While

                Dim monBodyRange As Object = WebBrowser.Document.DomDocument.BODY.createTextRange()
                ' With an empty element name, no search or scroll is attempted.
                If NomEl <> "" Then
                    If monBodyRange.findText(NomEl, 0, 4) = True Then
                        monBodyRange.ScrollIntoView(False)
                        WebBrowser.Document.DomDocument.BODY.doScroll()
                        WebBrowser.Document.DomDocument.BODY.text = 16384
                    Else
                        Call StopDev()
                    End If
                End If
                monBodyRange = Nothing
                WebBrowser.Visible = True

                ok = True
            End If

            ' Each recordset is closed only on the path that opened it.
            monRsAbs.Close()
            monRsAbs = Nothing
        End If

        monRs.Close()
        monRs = Nothing

        Return ok
    End Function

    Public Function getCim10ParCode(ByVal code As String) As String
        Dim resultat As String
        Dim where As String
        Dim champs As String
        Dim table As String
        Dim ordre As String = ""
        champs = "f0 , f2, f3 "
        table = "t4n"
        Dim rs As DAO.Recordset
        ' Filters on f3 and returns f2 from the first matching row, or an empty string when no row
        ' matches.
        where = BBasFrmOrdonnance.CalculWhereLibelle(code, "f3", False)
        rs = SQL.SqlSelect(db_med, table, where, ordre, champs)
        If rs.EOF Then
            resultat = ""
        Else
            resultat = CStr(rs.Fields("f2").Value)
        End If
        rs.Close()
        Return resultat
    End Function

    Public Function getCim10Id(ByVal code As String) As Integer
        Dim resultat As Integer
        Dim where As String
        Dim champs As String
        Dim table As String
        Dim ordre As String = ""
        champs = "f0 , f2, f3 "
        table = "t4n"
        Dim rs As DAO.Recordset
        where = BBasFrmOrdonnance.CalculWhereLibelle(code, "f3", False)
        ' Uses the same filter as getCim10ParCode but returns the key f0, with -1 meaning no
        ' match.
        rs = SQL.SqlSelect(db_med, table, where, ordre, champs)
        If rs.EOF Then
            rs.Close()
            resultat = -1
        Else
            resultat = CInt(rs.Fields("f0").Value)
            rs.Close()
        End If
        Return resultat
    End Function

    ''' <summary>
    ''' Groups a class code and label with the indices of the drugs listed under it.
    ''' </summary>
    Public Structure dictClasses
        Public classeMedicament As Short
        Public libelleClasse As String
        Public indicesMedicaments As List(Of Short)
    End Structure

    ''' <summary>
    ''' Describes one interaction between two classes, referenced by index, together with its
    ''' heading and text.
    ''' </summary>
    Public Structure interactions
        Public indiceClasse0 As Short
        Public indiceClasse1 As Short
        Public enteteLibelle As String
        Public chaineLibelle As String
    End Structure

    ''' <summary>
    ''' Holds the interactions collected for one drug index, with its update date kept as a string.
    ''' </summary>
    Public Structure interactionsMedicament
        Public indiceMedicament As Short
        Public dateMaj As String
        Public listeInteractions As List(Of VidalOrdonnanceIntegre.interactions)
    End Structure

End Class
