' Stand-in for Microsoft.VisualBasic.PowerPacks (not served by any package registry):
' ShapeContainer hosts shapes and paints them; RectangleShape paints its fill and BackgroundImage
' and raises the mouse events of the area it covers.
Namespace Microsoft.VisualBasic.PowerPacks

    Public Enum BackStyle
        Transparent = 0
        Opaque = 1
    End Enum

    Public MustInherit Class Shape
        Implements IDisposable

        Public Event MouseDown As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event MouseUp As MouseEventHandler

        Public Property Name As String
        Public Property Parent As ShapeContainer
        Public Property BackColor As Color = Color.Transparent
        Public Property BackStyle As BackStyle = BackStyle.Transparent
        Public Property FillGradientColor As Color = Color.Black
        Public Property BackgroundImage As Image

        Private _bounds As Rectangle

        Public Property Location As Point
            Get
                Return _bounds.Location
            End Get
            Set(value As Point)
                _bounds.Location = value
                Refresh()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _bounds.Size
            End Get
            Set(value As Size)
                _bounds.Size = value
                Refresh()
            End Set
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return _bounds.Width
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return _bounds.Height
            End Get
        End Property

        Public ReadOnly Property Bounds As Rectangle
            Get
                Return _bounds
            End Get
        End Property

        Public Sub Refresh()
            If Parent IsNot Nothing Then Parent.FitToShapes()
        End Sub

        Friend MustOverride Sub Paint(g As Graphics)

        Friend Sub RaiseMouse(kind As Integer, e As MouseEventArgs)
            Select Case kind
                Case 0 : RaiseEvent MouseDown(Me, e)
                Case 1 : RaiseEvent MouseMove(Me, e)
                Case Else : RaiseEvent MouseUp(Me, e)
            End Select
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Parent IsNot Nothing Then Parent.Shapes.Remove(Me)
            Parent = Nothing
        End Sub
    End Class

    Public Class RectangleShape
        Inherits Shape

        Friend Overrides Sub Paint(g As Graphics)
            If BackStyle = BackStyle.Opaque Then
                Using b As New SolidBrush(BackColor)
                    g.FillRectangle(b, Bounds)
                End Using
            End If
            If BackgroundImage IsNot Nothing Then g.DrawImage(BackgroundImage, Bounds)
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)

        Private ReadOnly _owner As ShapeContainer

        Friend Sub New(owner As ShapeContainer)
            _owner = owner
        End Sub

        Public Sub AddRange(shapes As Shape())
            For Each s In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Shape)
            MyBase.InsertItem(index, item)
            item.Parent = _owner
            _owner.FitToShapes()
        End Sub
    End Class

    ''' <summary>A control no bigger than its shapes, so it never covers the rest of the form.</summary>
    Public Class ShapeContainer
        Inherits UserControl

        Public ReadOnly Property Shapes As ShapeCollection

        Public Sub New()
            Shapes = New ShapeCollection(Me)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        Friend Sub FitToShapes()
            Dim area As Rectangle = Rectangle.Empty
            For Each s In Shapes
                area = If(area.IsEmpty, s.Bounds, Rectangle.Union(area, s.Bounds))
            Next
            MyBase.SetBoundsCore(Left, Top, area.Right, area.Bottom, BoundsSpecified.Size)
            Invalidate()
        End Sub

        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            ' The size always follows the shapes.
            Dim area As Rectangle = Rectangle.Empty
            For Each s In Shapes
                area = If(area.IsEmpty, s.Bounds, Rectangle.Union(area, s.Bounds))
            Next
            MyBase.SetBoundsCore(x, y, area.Right, area.Bottom, specified)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s In Shapes
                s.Paint(e.Graphics)
            Next
        End Sub

        Private Function HitShape(p As Point) As Shape
            For i = Shapes.Count - 1 To 0 Step -1
                If Shapes(i).Bounds.Contains(p) Then Return Shapes(i)
            Next
            Return Nothing
        End Function

        Private _captured As Shape

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            _captured = HitShape(e.Location)
            If _captured IsNot Nothing Then _captured.RaiseMouse(0, e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim s = If(_captured, HitShape(e.Location))
            If s IsNot Nothing Then s.RaiseMouse(1, e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim s = If(_captured, HitShape(e.Location))
            _captured = Nothing
            If s IsNot Nothing Then s.RaiseMouse(2, e)
        End Sub
    End Class
End Namespace
