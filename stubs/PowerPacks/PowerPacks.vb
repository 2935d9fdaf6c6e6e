' Stand-in for Microsoft.VisualBasic.PowerPacks, which can't be had here: the shapes that the rooms
' and the toolbar of CrawlNotes are made of, with only the members that CrawlNotes calls.

''' <summary>
''' Transparent draws no fill over the back colour, Solid fills with FillColor, and every other
''' name is the HatchStyle of that name drawn in FillColor, in the order of HatchStyle.
''' </summary>
Public Enum FillStyle
    Transparent = -1
    Solid = 0
    Horizontal
    Vertical
    ForwardDiagonal
    BackwardDiagonal
    Cross
    DiagonalCross
    Percent05
    Percent10
    Percent20
    Percent25
    Percent30
    Percent40
    Percent50
    Percent60
    Percent70
    Percent75
    Percent80
    Percent90
End Enum

Public Enum BackStyle
    Transparent
    Opaque
End Enum

Public MustInherit Class Shape
    Public Name As String
    Friend Container As ShapeContainer

    Public Event Click As EventHandler
    Public Event DoubleClick As EventHandler
    Public Event MouseEnter As EventHandler
    Public Event MouseLeave As EventHandler
    Public Event MouseDown As MouseEventHandler
    Public Event MouseMove As MouseEventHandler
    Public Event MouseUp As MouseEventHandler

    ''' <summary>
    ''' Draws the shape; its coordinates are those of the container's client area.
    ''' </summary>
    Friend MustOverride Sub Draw(ByVal g As Graphics)

    ''' <summary>
    ''' A LineShape keeps this default, so in this stub a line is never hit and gets no mouse
    ''' events, and a shape drawn under it takes them instead; in PowerPacks a click on the line
    ''' itself reaches the LineShape.
    ''' </summary>
    Friend Overridable Function HitTest(ByVal p As Point) As Boolean
        Return False
    End Function

    Protected Sub Repaint()
        If Container IsNot Nothing Then Container.Invalidate()
    End Sub

    Friend Sub RaiseClick(ByVal e As EventArgs)
        RaiseEvent Click(Me, e)
    End Sub
    Friend Sub RaiseDoubleClick(ByVal e As EventArgs)
        RaiseEvent DoubleClick(Me, e)
    End Sub
    Friend Sub RaiseMouseEnter(ByVal e As EventArgs)
        RaiseEvent MouseEnter(Me, e)
    End Sub
    Friend Sub RaiseMouseLeave(ByVal e As EventArgs)
        RaiseEvent MouseLeave(Me, e)
    End Sub
    Friend Sub RaiseMouseDown(ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(Me, e)
    End Sub
    Friend Sub RaiseMouseMove(ByVal e As MouseEventArgs)
        RaiseEvent MouseMove(Me, e)
    End Sub
    Friend Sub RaiseMouseUp(ByVal e As MouseEventArgs)
        RaiseEvent MouseUp(Me, e)
    End Sub
End Class

Public Class LineShape
    Inherits Shape
    Public X1, Y1, X2, Y2 As Integer

    Friend Overrides Sub Draw(ByVal g As Graphics)
        g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
    End Sub
End Class

Public MustInherit Class SimpleShape
    Inherits Shape
    Public Anchor As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Left
    Public FillGradientColor As Color
    Public SelectionColor As Color
    Public Tag As Object

    Private m_BackColor As Color = Color.White
    Private m_BackStyle As BackStyle = BackStyle.Transparent
    Private m_FillColor As Color = Color.Black
    Private m_FillStyle As FillStyle = FillStyle.Transparent
    Private m_Location As Point
    Private m_Size As Size

    Public Property BackColor() As Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal value As Color)
            m_BackColor = value
            Repaint()
        End Set
    End Property
    Public Property BackStyle() As BackStyle
        Get
            Return m_BackStyle
        End Get
        Set(ByVal value As BackStyle)
            m_BackStyle = value
            Repaint()
        End Set
    End Property
    Public Property FillColor() As Color
        Get
            Return m_FillColor
        End Get
        Set(ByVal value As Color)
            m_FillColor = value
            Repaint()
        End Set
    End Property
    Public Property FillStyle() As FillStyle
        Get
            Return m_FillStyle
        End Get
        Set(ByVal value As FillStyle)
            m_FillStyle = value
            Repaint()
        End Set
    End Property
    Public Property Location() As Point
        Get
            Return m_Location
        End Get
        Set(ByVal value As Point)
            m_Location = value
            Repaint()
        End Set
    End Property
    Public Property Size() As Size
        Get
            Return m_Size
        End Get
        Set(ByVal value As Size)
            m_Size = value
            Repaint()
        End Set
    End Property

    Protected MustOverride Sub AddOutline(ByVal path As GraphicsPath, ByVal area As Rectangle)

    Private Function GetOutline() As GraphicsPath
        Dim path As New GraphicsPath
        AddOutline(path, New Rectangle(m_Location, m_Size))
        Return path
    End Function

    Friend Overrides Sub Draw(ByVal g As Graphics)
        Using path As GraphicsPath = GetOutline()
            If m_BackStyle = BackStyle.Opaque Then g.FillPath(New SolidBrush(m_BackColor), path)
            If m_FillStyle = FillStyle.Solid Then
                g.FillPath(New SolidBrush(m_FillColor), path)
            ElseIf m_FillStyle <> FillStyle.Transparent Then
                Dim pattern As HatchStyle = [Enum].Parse(GetType(HatchStyle), m_FillStyle.ToString())
                g.FillPath(New HatchBrush(pattern, m_FillColor, Color.Transparent), path)
            End If
            g.DrawPath(Pens.Black, path)
        End Using
    End Sub

    Friend Overrides Function HitTest(ByVal p As Point) As Boolean
        Using path As GraphicsPath = GetOutline()
            Return path.IsVisible(p)
        End Using
    End Function
End Class

Public Class RectangleShape
    Inherits SimpleShape

    Protected Overrides Sub AddOutline(ByVal path As GraphicsPath, ByVal area As Rectangle)
        path.AddRectangle(area)
    End Sub
End Class

Public Class OvalShape
    Inherits SimpleShape

    Protected Overrides Sub AddOutline(ByVal path As GraphicsPath, ByVal area As Rectangle)
        path.AddEllipse(area)
    End Sub
End Class

Public Class ShapeCollection
    Inherits System.Collections.ObjectModel.Collection(Of Shape)
    Private ReadOnly Owner As ShapeContainer

    Friend Sub New(ByVal owner As ShapeContainer)
        Me.Owner = owner
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Shape)
        MyBase.InsertItem(index, item)
        item.Container = Owner
        Owner.Invalidate()
    End Sub

    Public Sub AddRange(ByVal shapes() As Shape)
        For Each item As Shape In shapes
            Add(item)
        Next
    End Sub
End Class

''' <summary>
''' Paints its back colour (Transparent until set), then each shape in order, and hands the mouse to
''' the topmost shape under the pointer; the shape pressed keeps the mouse until it is released.
''' It keeps its distance to every edge of the control holding it.
''' </summary>
Public Class ShapeContainer
    Inherits Control
    Public ReadOnly Shapes As ShapeCollection
    Private Pressed, Hovered As Shape
    Private LastSize As Size

    Public Sub New()
        Shapes = New ShapeCollection(Me)
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        BackColor = Color.Transparent
        Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    End Sub

    ''' <summary>
    ''' A shape anchored to both sides grows with the container; one anchored to the right or bottom
    ''' alone moves with that edge.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        Dim dx As Integer = Width - LastSize.Width, dy As Integer = Height - LastSize.Height
        LastSize = Size
        For Each item As SimpleShape In Shapes.OfType(Of SimpleShape)()
            Dim area As New Rectangle(item.Location, item.Size)
            If (item.Anchor And AnchorStyles.Right) <> 0 Then
                If (item.Anchor And AnchorStyles.Left) <> 0 Then area.Width += dx Else area.X += dx
            End If
            If (item.Anchor And AnchorStyles.Bottom) <> 0 Then
                If (item.Anchor And AnchorStyles.Top) <> 0 Then area.Height += dy Else area.Y += dy
            End If
            item.Location = area.Location
            item.Size = area.Size
        Next
        MyBase.OnSizeChanged(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        For Each item As Shape In Shapes
            item.Draw(e.Graphics)
        Next
    End Sub

    Private Function ShapeAt(ByVal p As Point) As Shape
        For i As Integer = Shapes.Count - 1 To 0 Step -1
            If Shapes(i).HitTest(p) Then Return Shapes(i)
        Next
        Return Nothing
    End Function

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Pressed = ShapeAt(e.Location)
        If Pressed IsNot Nothing Then Pressed.RaiseMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim under As Shape = ShapeAt(e.Location)
        If under IsNot Hovered Then
            If Hovered IsNot Nothing Then Hovered.RaiseMouseLeave(e)
            Hovered = under
            If under IsNot Nothing Then under.RaiseMouseEnter(e)
        End If
        under = If(Pressed, under)
        If under IsNot Nothing Then under.RaiseMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim target As Shape = If(Pressed, ShapeAt(e.Location))
        Pressed = Nothing
        If target IsNot Nothing Then target.RaiseMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        If Hovered IsNot Nothing Then Hovered.RaiseMouseLeave(e)
        Hovered = Nothing
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        Dim target As Shape = ShapeAt(e.Location)
        If target IsNot Nothing Then target.RaiseClick(e)
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        Dim target As Shape = ShapeAt(e.Location)
        If target IsNot Nothing Then target.RaiseDoubleClick(e)
    End Sub
End Class
