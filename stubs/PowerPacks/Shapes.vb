' Stand-in for the Microsoft.VisualBasic.PowerPacks shapes: a ShapeContainer control that draws
' the line, oval and rectangle shapes it holds, with the properties the forms set.
Imports System.Drawing.Drawing2D

Public Enum BackStyle
    Transparent = 0
    Opaque = 1
End Enum

''' <summary>The control that holds shapes and draws them, the first added on top.</summary>
Public Class ShapeContainer
    Inherits UserControl

    Private ReadOnly m_Shapes As ShapeCollection

    Public Sub New()
        m_Shapes = New ShapeCollection(Me)
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        BackColor = Color.Transparent
    End Sub

    Public ReadOnly Property Shapes() As ShapeCollection
        Get
            Return m_Shapes
        End Get
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        For i As Integer = m_Shapes.Count - 1 To 0 Step -1
            If m_Shapes(i).Visible Then m_Shapes(i).Dessiner(e.Graphics)
        Next
    End Sub
End Class

Public Class ShapeCollection
    Implements IEnumerable

    Private ReadOnly m_Owner As ShapeContainer
    Private ReadOnly m_Liste As New List(Of Shape)

    Friend Sub New(ByVal Owner As ShapeContainer)
        m_Owner = Owner
    End Sub

    Public Sub AddRange(ByVal Shapes() As Shape)
        For Each s As Shape In Shapes
            m_Liste.Add(s)
            s.Parent = m_Owner
        Next
        m_Owner.Invalidate()
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_Liste.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Shape
        Get
            Return m_Liste(Index)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_Liste.GetEnumerator()
    End Function
End Class

''' <summary>What every shape has: a name, a border, visibility and the container that draws it.</summary>
Public MustInherit Class Shape
    Private m_Visible As Boolean = True
    Private m_BorderColor As Color = SystemColors.WindowText
    Private m_BorderWidth As Integer = 1
    Private m_BorderStyle As DashStyle = DashStyle.Solid

    Public Property Name As String = ""
    Public Property Parent As ShapeContainer

    Public Property Visible() As Boolean
        Get
            Return m_Visible
        End Get
        Set(ByVal value As Boolean)
            m_Visible = value
            Invalidate()
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal value As Color)
            m_BorderColor = value
            Invalidate()
        End Set
    End Property

    Public Property BorderWidth() As Integer
        Get
            Return m_BorderWidth
        End Get
        Set(ByVal value As Integer)
            m_BorderWidth = value
            Invalidate()
        End Set
    End Property

    Public Property BorderStyle() As DashStyle
        Get
            Return m_BorderStyle
        End Get
        Set(ByVal value As DashStyle)
            m_BorderStyle = value
            Invalidate()
        End Set
    End Property

    Public Sub Invalidate()
        If Parent IsNot Nothing Then Parent.Invalidate()
    End Sub

    Public Sub Refresh()
        If Parent IsNot Nothing Then Parent.Refresh()
    End Sub

    ''' <summary>The border pen; a Custom style with no pattern is drawn solid.</summary>
    Protected Function Crayon() As Pen
        Dim p As New Pen(m_BorderColor, m_BorderWidth)
        If m_BorderStyle <> DashStyle.Custom Then p.DashStyle = m_BorderStyle
        Return p
    End Function

    Friend MustOverride Sub Dessiner(ByVal g As Graphics)
End Class

Public Class LineShape
    Inherits Shape

    Private m_X1, m_Y1, m_X2, m_Y2 As Integer

    Public Property X1() As Integer
        Get
            Return m_X1
        End Get
        Set(ByVal value As Integer)
            m_X1 = value
            Invalidate()
        End Set
    End Property

    Public Property Y1() As Integer
        Get
            Return m_Y1
        End Get
        Set(ByVal value As Integer)
            m_Y1 = value
            Invalidate()
        End Set
    End Property

    Public Property X2() As Integer
        Get
            Return m_X2
        End Get
        Set(ByVal value As Integer)
            m_X2 = value
            Invalidate()
        End Set
    End Property

    Public Property Y2() As Integer
        Get
            Return m_Y2
        End Get
        Set(ByVal value As Integer)
            m_Y2 = value
            Invalidate()
        End Set
    End Property

    Friend Overrides Sub Dessiner(ByVal g As Graphics)
        Using p As Pen = Crayon()
            g.DrawLine(p, m_X1, m_Y1, m_X2, m_Y2)
        End Using
    End Sub
End Class

''' <summary>A shape inside a rectangle: its bounds and its back colour, painted when opaque.</summary>
Public MustInherit Class SimpleShape
    Inherits Shape

    Private m_Bounds As Rectangle = New Rectangle(0, 0, 75, 23)
    Private m_BackColor As Color = SystemColors.Control
    Private m_BackStyle As BackStyle = BackStyle.Transparent

    Public Property FillColor As Color = Color.Black

    Public Sub SetBounds(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        m_Bounds = New Rectangle(x, y, width, height)
        Invalidate()
    End Sub

    Public Property Location() As Point
        Get
            Return m_Bounds.Location
        End Get
        Set(ByVal value As Point)
            SetBounds(value.X, value.Y, m_Bounds.Width, m_Bounds.Height)
        End Set
    End Property

    Public Property Size() As Size
        Get
            Return m_Bounds.Size
        End Get
        Set(ByVal value As Size)
            SetBounds(m_Bounds.X, m_Bounds.Y, value.Width, value.Height)
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return m_Bounds.Width
        End Get
        Set(ByVal value As Integer)
            SetBounds(m_Bounds.X, m_Bounds.Y, value, m_Bounds.Height)
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return m_Bounds.Height
        End Get
        Set(ByVal value As Integer)
            SetBounds(m_Bounds.X, m_Bounds.Y, m_Bounds.Width, value)
        End Set
    End Property

    Public Property BackColor() As Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal value As Color)
            m_BackColor = value
            Invalidate()
        End Set
    End Property

    Public Property BackStyle() As BackStyle
        Get
            Return m_BackStyle
        End Get
        Set(ByVal value As BackStyle)
            m_BackStyle = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Fills the shape with BackColor when opaque, then draws its border.</summary>
    Protected Sub Peindre(ByVal Remplir As Action(Of Brush, Rectangle), ByVal Tracer As Action(Of Pen, Rectangle))
        If BackStyle = BackStyle.Opaque Then
            Using b As New SolidBrush(BackColor)
                Remplir(b, Cadre)
            End Using
        End If
        Using p As Pen = Crayon()
            Tracer(p, Cadre)
        End Using
    End Sub

    ''' <summary>The bounds, one pixel in so that the border stays inside.</summary>
    Protected ReadOnly Property Cadre() As Rectangle
        Get
            Return New Rectangle(m_Bounds.X, m_Bounds.Y, Math.Max(0, m_Bounds.Width - 1), Math.Max(0, m_Bounds.Height - 1))
        End Get
    End Property
End Class

Public Class RectangleShape
    Inherits SimpleShape

    Friend Overrides Sub Dessiner(ByVal g As Graphics)
        Peindre(AddressOf g.FillRectangle, AddressOf g.DrawRectangle)
    End Sub
End Class

Public Class OvalShape
    Inherits SimpleShape

    Friend Overrides Sub Dessiner(ByVal g As Graphics)
        Peindre(AddressOf g.FillEllipse, AddressOf g.DrawEllipse)
    End Sub
End Class
