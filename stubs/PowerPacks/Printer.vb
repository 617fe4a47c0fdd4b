' Stand-in for the VB6 Printer of Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6. A
' printer is a device: this one draws each page with System.Drawing on an A4 sheet at 150 dots
' per inch, and writes it as a PNG file into the folder named by the TALMERA_PRINTER_DIR
' environment variable (by default "impressions" beside the program), one file a page named
' <document>_p<page>.png. Positions follow ScaleMode (twips by default, 1440 an inch), ScaleLeft
' and ScaleTop.
Imports System.Drawing.Imaging
Imports System.Drawing.Text

Namespace Printing.Compatibility.VB6

    ''' <summary>The printers of the machine: the one PNG printer.</summary>
    Public NotInheritable Class Printers
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Count() As Integer
            Get
                Return 1
            End Get
        End Property

        Public Shared ReadOnly Property Item(ByVal Index As Integer) As Printer
            Get
                If Index <> 0 Then Err.Raise(9, "Printers", "L'indice n'appartient pas à la sélection")
                Return New Printer()
            End Get
        End Property
    End Class

    Public Class Printer
        Private Const Dpi As Single = 150
        Private Shared s_Documents As Integer

        ' The paper, in twips, whatever the orientation: A4 unless Width and Height are set.
        Private m_LargeurPapier As Single = 11906
        Private m_HauteurPapier As Single = 16838
        Private m_Orientation As Short = 1
        Private m_ScaleMode As Short = 1
        Private m_Page As Bitmap
        Private m_Graphics As Graphics
        Private m_Document As String
        Private m_NumPage As Integer

        Public Property CurrentX As Single
        Public Property CurrentY As Single
        Public Property ScaleLeft As Single
        Public Property ScaleTop As Single
        Public Property Font As Font = New Font("Arial", 10)
        Public Property ForeColor As Integer = 0
        Public Property FillColor As Integer = 0
        ''' <summary>0 fills boxes drawn by Line with FillColor; 1 (the default) leaves them empty.</summary>
        Public Property FillStyle As Short = 1
        Public Property PrintQuality As Short = -4
        Public Property PaperSize As Short = 9
        Public Property Copies As Short = 1
        Public Property Duplex As Short = 1

        Public ReadOnly Property DeviceName() As String
            Get
                Return "Impression PNG"
            End Get
        End Property

        ''' <summary>1 portrait, 2 landscape; a page already begun keeps its own.</summary>
        Public Property Orientation() As Short
            Get
                Return m_Orientation
            End Get
            Set(ByVal value As Short)
                Valide(value = 1 OrElse value = 2)
                m_Orientation = value
            End Set
        End Property

        ''' <summary>0 user (read as twips), 1 twips, 2 points, 3 pixels, 4 characters, 5 inches,
        ''' 6 millimetres, 7 centimetres.</summary>
        Public Property ScaleMode() As Short
            Get
                Return m_ScaleMode
            End Get
            Set(ByVal value As Short)
                Valide(value >= 0 AndAlso value <= 7)
                m_ScaleMode = value
            End Set
        End Property

        Private Shared Sub Valide(ByVal Condition As Boolean)
            If Not Condition Then Err.Raise(380, "Printer", "Valeur de propriété non valide")
        End Sub

        ''' <summary>The page width in twips, in the current orientation; setting it sets the paper.</summary>
        Public Property Width() As Single
            Get
                Return If(m_Orientation = 1, Math.Min(m_LargeurPapier, m_HauteurPapier), Math.Max(m_LargeurPapier, m_HauteurPapier))
            End Get
            Set(ByVal value As Single)
                Valide(value > 0)
                m_LargeurPapier = value
            End Set
        End Property

        Public Property Height() As Single
            Get
                Return If(m_Orientation = 1, Math.Max(m_LargeurPapier, m_HauteurPapier), Math.Min(m_LargeurPapier, m_HauteurPapier))
            End Get
            Set(ByVal value As Single)
                Valide(value > 0)
                m_HauteurPapier = value
            End Set
        End Property

        Public ReadOnly Property ScaleWidth() As Single
            Get
                Return Width / TwipsParUnite(True)
            End Get
        End Property

        Public ReadOnly Property ScaleHeight() As Single
            Get
                Return Height / TwipsParUnite(False)
            End Get
        End Property

        Public ReadOnly Property FontCount() As Integer
            Get
                Return NomsPolices().Length
            End Get
        End Property

        Public ReadOnly Property Fonts(ByVal Index As Integer) As String
            Get
                Return NomsPolices()(Index)
            End Get
        End Property

        Private Shared Function NomsPolices() As String()
            Using polices As New InstalledFontCollection()
                Return Array.ConvertAll(polices.Families, Function(f As FontFamily) f.Name)
            End Using
        End Function

        Private Function TwipsParUnite(ByVal Horizontal As Boolean) As Single
            Select Case m_ScaleMode
                Case 2 : Return 20
                Case 3 : Return 1440 / Dpi
                Case 4 : Return If(Horizontal, 120, 240)
                Case 5 : Return 1440
                Case 6 : Return 1440 / 25.4F
                Case 7 : Return 1440 / 2.54F
                Case Else : Return 1
            End Select
        End Function

        Private Function PixelX(ByVal x As Single) As Single
            Return (x - ScaleLeft) * TwipsParUnite(True) / 1440 * Dpi
        End Function

        Private Function PixelY(ByVal y As Single) As Single
            Return (y - ScaleTop) * TwipsParUnite(False) / 1440 * Dpi
        End Function

        ''' <summary>The page being drawn, begun blank at the first drawing.</summary>
        Private Function Feuille() As Graphics
            If m_Page Is Nothing Then
                If m_Document Is Nothing Then
                    s_Documents += 1
                    m_Document = Now.ToString("yyyyMMdd_HHmmss_fff") & "_" & s_Documents
                    m_NumPage = 0
                End If
                m_Page = New Bitmap(CInt(Width / 1440 * Dpi), CInt(Height / 1440 * Dpi))
                m_Page.SetResolution(Dpi, Dpi)
                m_Graphics = Graphics.FromImage(m_Page)
                m_Graphics.Clear(Color.White)
                m_Graphics.TextRenderingHint = TextRenderingHint.AntiAlias
            End If
            Return m_Graphics
        End Function

        Private Sub SortirPage()
            If m_Page Is Nothing Then Exit Sub
            Dim dossier As String = Environment.GetEnvironmentVariable("TALMERA_PRINTER_DIR")
            If String.IsNullOrEmpty(dossier) Then dossier = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "impressions")
            IO.Directory.CreateDirectory(dossier)
            m_NumPage += 1
            m_Page.Save(IO.Path.Combine(dossier, m_Document & "_p" & m_NumPage & ".png"), ImageFormat.Png)
            m_Graphics.Dispose()
            m_Page.Dispose()
            m_Graphics = Nothing
            m_Page = Nothing
        End Sub

        Private Function Mesure(ByVal Texte As String) As SizeF
            If m_Graphics IsNot Nothing Then Return m_Graphics.MeasureString(Texte, Font, PointF.Empty, StringFormat.GenericTypographic)
            Using b As New Bitmap(1, 1)
                b.SetResolution(Dpi, Dpi)
                Using g As Graphics = Graphics.FromImage(b)
                    Return g.MeasureString(Texte, Font, PointF.Empty, StringFormat.GenericTypographic)
                End Using
            End Using
        End Function

        ''' <summary>The height of the text's lines in the font, in scale units.</summary>
        Public Function TextHeight(ByVal Text As String) As Single
            Return Lignes(Text).Length * Font.GetHeight(Dpi) * 1440 / Dpi / TwipsParUnite(False)
        End Function

        Private Shared Function Lignes(ByVal Texte As String) As String()
            Return Texte.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
        End Function

        Public Function TextWidth(ByVal Text As String) As Single
            Dim largeur As Single = 0
            For Each ligne As String In Lignes(Text)
                largeur = Math.Max(largeur, Mesure(ligne).Width)
            Next
            Return largeur * 1440 / Dpi / TwipsParUnite(True)
        End Function

        ''' <summary>Writes the arguments at CurrentX, CurrentY, then moves to the start of the next line.</summary>
        Public Sub Print(ByVal ParamArray Args() As Object)
            Dim texte As String = String.Concat(Array.ConvertAll(Args, Function(a As Object) CStr(a)))
            Dim g As Graphics = Feuille()
            Using b As New SolidBrush(ColorTranslator.FromOle(ForeColor))
                For Each ligne As String In Lignes(texte)
                    g.DrawString(ligne, Font, b, PixelX(CurrentX), PixelY(CurrentY), StringFormat.GenericTypographic)
                    CurrentY += TextHeight("")
                    CurrentX = ScaleLeft
                Next
            End Using
        End Sub

        ''' <summary>A line, or with Box a rectangle, filled with the colour when Fill is set, or
        ''' with FillColor when FillStyle is solid. A colour of -1 is ForeColor.</summary>
        Public Sub Line(ByVal Flags As Boolean, ByVal X1 As Single, ByVal Y1 As Single, ByVal RelativeEnd As Boolean,
                ByVal X2 As Single, ByVal Y2 As Single, ByVal Couleur As Integer, ByVal Box As Boolean, ByVal Fill As Boolean)
            If Flags Then X1 += CurrentX : Y1 += CurrentY
            If RelativeEnd Then X2 += X1 : Y2 += Y1
            Dim c As Color = ColorTranslator.FromOle(If(Couleur = -1, ForeColor, Couleur))
            Dim g As Graphics = Feuille()
            Dim ax As Single = PixelX(X1), ay As Single = PixelY(Y1), bx As Single = PixelX(X2), by As Single = PixelY(Y2)
            Using p As New Pen(c)
                If Box Then
                    Dim r As New RectangleF(Math.Min(ax, bx), Math.Min(ay, by), Math.Abs(bx - ax), Math.Abs(by - ay))
                    If Fill OrElse FillStyle = 0 Then
                        Using b As New SolidBrush(If(Fill, c, ColorTranslator.FromOle(FillColor)))
                            g.FillRectangle(b, r)
                        End Using
                    End If
                    g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
                Else
                    g.DrawLine(p, ax, ay, bx, by)
                End If
            End Using
            CurrentX = X2
            CurrentY = Y2
        End Sub

        ''' <summary>Ends the page and begins another.</summary>
        Public Sub NewPage()
            Feuille()
            SortirPage()
            CurrentX = 0
            CurrentY = 0
        End Sub

        ''' <summary>Ends the document: the last page is written if anything was drawn on it.</summary>
        Public Sub EndDoc()
            SortirPage()
            m_Document = Nothing
            CurrentX = 0
            CurrentY = 0
        End Sub
    End Class

End Namespace
