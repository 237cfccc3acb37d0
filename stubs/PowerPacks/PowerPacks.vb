' Stand-in for Microsoft.VisualBasic.PowerPacks, which no registry serves here: only the members
' that the ruler calls. Every container covers its form and draws the lines of all containers on
' that form, behind the form's other controls; a press or move near a visible line raises that
' line's event, and anything else goes on to the form's own mouse handlers.

''' <summary>
''' A control over the whole parent form that holds lines and draws them.
''' </summary>
Public Class ShapeContainer
    Inherits Control

    Private ReadOnly ShapeList As New ShapeCollection(Me)

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        BackColor = Color.Transparent
        Dock = DockStyle.Fill
    End Sub

    Public ReadOnly Property Shapes() As ShapeCollection
        Get
            Return ShapeList
        End Get
    End Property

    ''' <summary>
    ''' A new container goes just above the other containers of the form, so that the labels it
    ''' holds are not hidden behind them.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        If Parent Is Nothing Then Return
        For Each c As Control In Parent.Controls
            If TypeOf c Is ShapeContainer AndAlso c IsNot Me Then
                Parent.Controls.SetChildIndex(Me, Parent.Controls.GetChildIndex(c))
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The shapes of every container on the form, the lowest container's first.
    ''' </summary>
    Private Function AllShapes() As List(Of Shape)
        Dim shapes As New List(Of Shape)
        If Parent Is Nothing Then Return shapes
        For i As Integer = Parent.Controls.Count - 1 To 0 Step -1
            Dim c As ShapeContainer = TryCast(Parent.Controls(i), ShapeContainer)
            If c IsNot Nothing Then shapes.AddRange(c.Shapes.Items)
        Next
        Return shapes
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        For Each s As Shape In AllShapes()
            If s.Visible Then s.Draw(e.Graphics)
        Next
    End Sub

    Private Function ShapeAt(ByVal p As Point) As Shape
        Dim shapes As List(Of Shape) = AllShapes()
        For i As Integer = shapes.Count - 1 To 0 Step -1
            If shapes(i).Visible AndAlso shapes(i).HitTest(p) Then Return shapes(i)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Raises the form's own mouse event, as if no container lay over the form.
    ''' </summary>
    Private Sub PassOn(ByVal handlerName As String, ByVal e As MouseEventArgs)
        If Parent Is Nothing Then Return
        Dim moved As New MouseEventArgs(e.Button, e.Clicks, e.X + Left, e.Y + Top, e.Delta)
        GetType(Control).GetMethod(handlerName, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(Parent, New Object() {moved})
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Dim s As Shape = ShapeAt(e.Location)
        If s Is Nothing Then PassOn("OnMouseDown", e) Else s.RaiseMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim s As Shape = ShapeAt(e.Location)
        If s Is Nothing Then PassOn("OnMouseMove", e) Else s.RaiseMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        PassOn("OnMouseUp", e)
    End Sub
End Class

Public Class ShapeCollection
    Friend ReadOnly Items As New List(Of Shape)
    Private ReadOnly Owner As ShapeContainer

    Friend Sub New(ByVal owner As ShapeContainer)
        Me.Owner = owner
    End Sub

    Public Sub AddRange(ByVal shapes() As Shape)
        For Each s As Shape In shapes
            s.Parent = Owner
        Next
    End Sub
End Class

Public MustInherit Class Shape
    Private ParentContainer As ShapeContainer
    Private IsVisible As Boolean = True

    Public Property Name() As String

    Public Event MouseMove As MouseEventHandler
    Public Event MouseDown As MouseEventHandler

    ''' <summary>
    ''' Setting it takes the shape out of its old container and puts it into the new one.
    ''' </summary>
    Public Property Parent() As ShapeContainer
        Get
            Return ParentContainer
        End Get
        Set(ByVal value As ShapeContainer)
            If ParentContainer IsNot Nothing Then ParentContainer.Shapes.Items.Remove(Me)
            ParentContainer = value
            If value IsNot Nothing Then value.Shapes.Items.Add(Me)
            Redraw()
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return IsVisible
        End Get
        Set(ByVal value As Boolean)
            IsVisible = value
            Redraw()
        End Set
    End Property

    ''' <summary>
    ''' Draws the shape over the other shapes of its container.
    ''' </summary>
    Public Sub BringToFront()
        Parent = Parent
    End Sub

    Public Sub Dispose()
        Parent = Nothing
    End Sub

    Private Sub Redraw()
        If ParentContainer IsNot Nothing AndAlso ParentContainer.Parent IsNot Nothing Then ParentContainer.Parent.Invalidate(True)
    End Sub

    Friend Sub RaiseMouseDown(ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(Me, e)
    End Sub

    Friend Sub RaiseMouseMove(ByVal e As MouseEventArgs)
        RaiseEvent MouseMove(Me, e)
    End Sub

    Friend MustOverride Sub Draw(ByVal g As Graphics)

    Friend MustOverride Function HitTest(ByVal p As Point) As Boolean
End Class

Public Class LineShape
    Inherits Shape

    Public Property X1() As Integer
    Public Property Y1() As Integer
    Public Property X2() As Integer
    Public Property Y2() As Integer
    Public Property BorderColor() As Color = Color.Black
    Public Property BorderWidth() As Integer = 1
    Public Property SelectionColor() As Color

    Friend Overrides Sub Draw(ByVal g As Graphics)
        Using pen As New Pen(BorderColor, BorderWidth)
            g.DrawLine(pen, X1, Y1, X2, Y2)
        End Using
    End Sub

    ''' <summary>
    ''' True within two pixels of the line, beyond half its width.
    ''' </summary>
    Friend Overrides Function HitTest(ByVal p As Point) As Boolean
        Dim dx As Double = X2 - X1
        Dim dy As Double = Y2 - Y1
        Dim t As Double = 0
        If dx <> 0 Or dy <> 0 Then t = Math.Max(0, Math.Min(1, ((p.X - X1) * dx + (p.Y - Y1) * dy) / (dx * dx + dy * dy)))
        Dim ex As Double = X1 + t * dx - p.X
        Dim ey As Double = Y1 + t * dy - p.Y
        Return Math.Sqrt(ex * ex + ey * ey) <= 2 + BorderWidth / 2
    End Function
End Class
