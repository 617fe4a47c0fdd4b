' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support (VB6 upgrade helpers): Format with
' the VB6 format rules, twips/pixels conversions, list item text and data, font changes, and the
' FixedLengthString and ListBoxItem types. Only the members the program calls are here.
Imports System.Globalization
Imports System.Text

Namespace VB6

    Public Enum ShiftConstants
        ShiftMask = 1
        CtrlMask = 2
        AltMask = 4
    End Enum

    Public Module Support

        ' The screen is taken at 96 dots per inch, 15 twips a pixel, as X servers report it.
        Private Const TwipsParPixel As Double = 15

        ''' <summary>
        ''' All four conversions here use a fixed 15 twips a pixel on both axes. The Compatibility
        ''' library works this out from the screen's actual dots per inch, so results differ from it
        ''' on any display not set to 96 DPI.
        ''' </summary>
        Public Function TwipsToPixelsX(ByVal Twips As Double) As Double
            Return Twips / TwipsParPixel
        End Function

        Public Function TwipsToPixelsY(ByVal Twips As Double) As Double
            Return Twips / TwipsParPixel
        End Function

        Public Function PixelsToTwipsX(ByVal Pixels As Double) As Double
            Return Pixels * TwipsParPixel
        End Function

        Public Function PixelsToTwipsY(ByVal Pixels As Double) As Double
            Return Pixels * TwipsParPixel
        End Function

        ''' <summary>VB6 Format: dates with VB6 tokens (mm after hh is minutes), numbers with their
        ''' pattern, strings with @ and &amp; placeholders. A numeric or date string is formatted as
        ''' a number or a date.</summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "",
                Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday,
                Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
            If Expression Is Nothing OrElse IsDBNull(Expression) Then Return ""
            If Style Is Nothing Then Style = ""
            If Style.IndexOf("@"c) >= 0 OrElse Style.IndexOf("&"c) >= 0 Then
                Return FormatChaine(CStr(Expression), Style)
            End If
            If TypeOf Expression Is String Then
                If Style = "" Then Return CStr(Expression)
                If IsNumeric(Expression) Then
                    Expression = CDbl(Expression)
                ElseIf IsDate(Expression) Then
                    Expression = CDate(Expression)
                Else
                    Return CStr(Expression)
                End If
            End If
            If TypeOf Expression Is Date Then Return FormatDate(CDate(Expression), Style, DayOfWeek, WeekOfYear)
            Return Strings.Format(Expression, Style)
        End Function

        Private Function FormatDate(ByVal d As Date, ByVal Style As String, ByVal Jour1 As FirstDayOfWeek, ByVal Semaine1 As FirstWeekOfYear) As String
            Dim dtf As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
            If Style = "" Then
                If d.TimeOfDay.Ticks = 0 Then Return d.ToString("d")
                If d.Date = New Date(1899, 12, 30) Then Return d.ToString("T")
                Return d.ToString("G")
            End If
            Dim sb As New StringBuilder
            Dim apresHeure As Boolean = False
            Dim i As Integer = 0
            While i < Style.Length
                Dim c As Char = Style(i)
                Dim l As Char = Char.ToLowerInvariant(c)
                Dim n As Integer = 1
                If "dmyhnsqw".IndexOf(l) >= 0 Then
                    While i + n < Style.Length AndAlso Char.ToLowerInvariant(Style(i + n)) = l
                        n += 1
                    End While
                End If
                Select Case l
                    Case "d"c
                        Select Case n
                            Case 1, 2 : sb.Append(Chiffres(d.Day, n))
                            Case 3 : sb.Append(dtf.GetAbbreviatedDayName(d.DayOfWeek))
                            Case 4 : sb.Append(dtf.GetDayName(d.DayOfWeek))
                            Case 5 : sb.Append(d.ToString("d"))
                            Case Else : sb.Append(d.ToString("D"))
                        End Select
                        apresHeure = False
                    Case "m"c
                        If apresHeure AndAlso n <= 2 Then
                            sb.Append(Chiffres(d.Minute, n))
                        Else
                            Select Case n
                                Case 1, 2 : sb.Append(Chiffres(d.Month, n))
                                Case 3 : sb.Append(dtf.GetAbbreviatedMonthName(d.Month))
                                Case Else : sb.Append(dtf.GetMonthName(d.Month))
                            End Select
                        End If
                        apresHeure = False
                    Case "y"c
                        Select Case n
                            Case 1 : sb.Append(d.DayOfYear)
                            Case 2 : sb.Append((d.Year Mod 100).ToString("00"))
                            Case Else : sb.Append(d.Year.ToString("0000"))
                        End Select
                        apresHeure = False
                    Case "h"c
                        sb.Append(Chiffres(d.Hour, n))
                        apresHeure = True
                    Case "n"c
                        sb.Append(Chiffres(d.Minute, n))
                        apresHeure = False
                    Case "s"c
                        sb.Append(Chiffres(d.Second, n))
                        apresHeure = False
                    Case "q"c
                        sb.Append((d.Month - 1) \ 3 + 1)
                    Case "w"c
                        sb.Append(If(n = 1, Weekday(d, Jour1), DatePart(DateInterval.WeekOfYear, d, Jour1, Semaine1)))
                    Case "/"c
                        sb.Append(dtf.DateSeparator)
                    Case ":"c
                        sb.Append(dtf.TimeSeparator)
                    Case "\"c
                        If i + 1 < Style.Length Then i += 1 : sb.Append(Style(i))
                    Case """"c
                        Dim fin As Integer = Style.IndexOf(""""c, i + 1)
                        If fin < 0 Then fin = Style.Length
                        sb.Append(Style, i + 1, fin - i - 1)
                        n = fin - i + 1
                    Case Else
                        sb.Append(c)
                End Select
                i += n
            End While
            Return sb.ToString()
        End Function

        ''' <summary>A date part as one token (d, m, h...) writes it: at least one digit, or two for a doubled token.</summary>
        Private Function Chiffres(ByVal Valeur As Integer, ByVal n As Integer) As String
            Return If(n = 1, Valeur.ToString(), Valeur.ToString("00"))
        End Function

        ' @ stands for a character or a space, & for a character or nothing; the text fills the
        ' placeholders from the right, unless the style begins with "!".
        Private Function FormatChaine(ByVal s As String, ByVal Style As String) As String
            If Style.StartsWith("!") Then Return FormatGauche(s, Style.Substring(1))
            Return StrReverse(FormatGauche(StrReverse(s), StrReverse(Style)))
        End Function

        ' The placeholders filled from the left; the text left over follows them.
        Private Function FormatGauche(ByVal s As String, ByVal Style As String) As String
            Dim sb As New StringBuilder
            Dim k As Integer = 0
            For Each c As Char In Style
                If c = "@"c OrElse c = "&"c Then
                    If k < s.Length Then sb.Append(s(k)) Else If c = "@"c Then sb.Append(" "c)
                    k += 1
                Else
                    sb.Append(c)
                End If
            Next
            If k < s.Length Then sb.Append(s.Substring(k))
            Return sb.ToString()
        End Function

        Private Function Elements(ByVal ctl As Control) As IList
            If TypeOf ctl Is ListBox Then Return DirectCast(ctl, ListBox).Items
            Return DirectCast(ctl, ComboBox).Items
        End Function

        Public Function GetItemString(ByVal ctl As Control, ByVal Index As Integer) As String
            Dim o As Object = Elements(ctl)(Index)
            Return If(o Is Nothing, "", o.ToString())
        End Function

        Public Sub SetItemString(ByVal ctl As Control, ByVal Index As Integer, ByVal Item As String)
            Dim liste As IList = Elements(ctl)
            liste(Index) = New ListBoxItem(Item, GetItemData(ctl, Index))
        End Sub

        Public Function GetItemData(ByVal ctl As Control, ByVal Index As Integer) As Integer
            Dim o As ListBoxItem = TryCast(Elements(ctl)(Index), ListBoxItem)
            Return If(o Is Nothing, 0, o.ItemData)
        End Function

        Public Sub SetItemData(ByVal ctl As Control, ByVal Index As Integer, ByVal ItemData As Integer)
            Dim liste As IList = Elements(ctl)
            Dim o As ListBoxItem = TryCast(liste(Index), ListBoxItem)
            If o Is Nothing Then
                liste(Index) = New ListBoxItem(CStr(liste(Index)), ItemData)
            Else
                o.ItemData = ItemData
            End If
        End Sub

        Public Function FontChangeName(ByVal CurrentFont As Font, ByVal Name As String) As Font
            Return New Font(Name, CurrentFont.Size, CurrentFont.Style, CurrentFont.Unit)
        End Function

        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal Size As Single) As Font
            Return New Font(CurrentFont.FontFamily, Size, CurrentFont.Style, CurrentFont.Unit)
        End Function

        Private Function FontChangeStyle(ByVal CurrentFont As Font, ByVal s As FontStyle, ByVal avec As Boolean) As Font
            Return New Font(CurrentFont, If(avec, CurrentFont.Style Or s, CurrentFont.Style And Not s))
        End Function

        Public Function FontChangeBold(ByVal CurrentFont As Font, ByVal Bold As Boolean) As Font
            Return FontChangeStyle(CurrentFont, FontStyle.Bold, Bold)
        End Function

        Public Function FontChangeItalic(ByVal CurrentFont As Font, ByVal Italic As Boolean) As Font
            Return FontChangeStyle(CurrentFont, FontStyle.Italic, Italic)
        End Function

        Public Function FontChangeStrikeout(ByVal CurrentFont As Font, ByVal Strikeout As Boolean) As Font
            Return FontChangeStyle(CurrentFont, FontStyle.Strikeout, Strikeout)
        End Function

        Public Function FontChangeUnderline(ByVal CurrentFont As Font, ByVal Underline As Boolean) As Font
            Return FontChangeStyle(CurrentFont, FontStyle.Underline, Underline)
        End Function

        Public Function CopyArray(ByVal Source As Array) As Array
            If Source Is Nothing Then Return Nothing
            Return DirectCast(Source.Clone(), Array)
        End Function

        ''' <summary>The arguments joined by tabs, as VB6 Print lays out items separated by commas.</summary>
        Public Function TabLayout(ByVal ParamArray Args() As Object) As String
            Dim sb As New StringBuilder
            For i As Integer = 0 To Args.Length - 1
                If i > 0 Then sb.Append(vbTab)
                sb.Append(CStr(Args(i)))
            Next
            Return sb.ToString()
        End Function

    End Module

    ''' <summary>A list entry with its text and the VB6 ItemData number.</summary>
    Public Class ListBoxItem
        Public ItemString As String
        Public ItemData As Integer

        Public Sub New(ByVal ItemString As String, ByVal ItemData As Integer)
            Me.ItemString = ItemString
            Me.ItemData = ItemData
        End Sub

        Public Overrides Function ToString() As String
            Return ItemString
        End Function
    End Class

    ''' <summary>A VB6 fixed-length string: the value is cut or padded with spaces to its length.</summary>
    Public Class FixedLengthString
        Private m_nMaxChars As Integer
        Private m_strValue As String

        Public Sub New(ByVal MaxChars As Integer)
            m_nMaxChars = MaxChars
            m_strValue = New String(ChrW(0), MaxChars)
        End Sub

        Public Sub New(ByVal MaxChars As Integer, ByVal InitialValue As String)
            m_nMaxChars = MaxChars
            Value = InitialValue
        End Sub

        Public Property Value() As String
            Get
                Return m_strValue
            End Get
            Set(ByVal v As String)
                If v Is Nothing Then v = ""
                m_strValue = If(v.Length >= m_nMaxChars, v.Substring(0, m_nMaxChars), v.PadRight(m_nMaxChars))
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return m_strValue
        End Function
    End Class

End Namespace
