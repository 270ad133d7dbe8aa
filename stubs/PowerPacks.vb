' Stand-in for the shapes of Microsoft.VisualBasic.PowerPacks (ShapeContainer, LineShape,
' RectangleShape), which are not to be had here. A ShapeContainer lies behind its sibling controls,
' draws its shapes on itself and over the siblings they cross, and hands them the mouse there.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public Class ShapeContainer
        Inherits System.Windows.Forms.Control
        Private ReadOnly _shapes As New ShapeCollection(Me)

        Public ReadOnly Property Shapes() As ShapeCollection
            Get
                Return _shapes
            End Get
        End Property

        ' The container lies behind its sibling controls and draws its shapes over them too.
        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent Is Nothing Then Exit Sub
            For Each c As Control In Parent.Controls
                Hook(c)
            Next
            AddHandler Parent.ControlAdded, Sub(sender As Object, a As ControlEventArgs) Hook(a.Control)
        End Sub

        Private Sub Hook(ByVal c As Control)
            If c Is Me Then Exit Sub
            AddHandler c.Paint, AddressOf OverPaint
            AddHandler c.MouseMove, AddressOf OverMouseMove
            AddHandler c.MouseUp, AddressOf OverMouseUp
            SendToBack()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            DrawShapes(e.Graphics)
        End Sub

        Private Sub DrawShapes(ByVal g As Graphics)
            For Each s As Shape In _shapes
                s.Draw(g)
            Next
        End Sub

        ' The sibling controls get the shapes drawn over them, shifted to their place.
        Private Sub OverPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            Dim c As Control = sender
            e.Graphics.TranslateTransform(Left - c.Left, Top - c.Top)
            DrawShapes(e.Graphics)
            e.Graphics.ResetTransform()
        End Sub

        Private Function Shifted(ByVal sender As Object, ByVal e As MouseEventArgs) As MouseEventArgs
            Dim c As Control = sender
            Return New MouseEventArgs(e.Button, e.Clicks, e.X + c.Left - Left, e.Y + c.Top - Top, e.Delta)
        End Function

        Private Sub OverMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim s As Shape = ShapeMouse(Shifted(sender, e), False)
            CType(sender, Control).Cursor = If(s Is Nothing, Cursors.Default, s.Cursor)
        End Sub

        Private Sub OverMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            ShapeMouse(Shifted(sender, e), True)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim s As Shape = ShapeMouse(e, False)
            Cursor = If(s Is Nothing, Cursors.Default, s.Cursor)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            ShapeMouse(e, True)
        End Sub

        ' The shape under the mouse (or the one being dragged) gets the event in its own coordinates.
        Private dragged As Shape
        Private Function ShapeMouse(ByVal e As MouseEventArgs, ByVal up As Boolean) As Shape
            Dim hit As Shape = dragged
            If hit Is Nothing Then
                For Each s As Shape In _shapes
                    If s.HitTest(e.Location) Then hit = s
                Next
            End If
            dragged = If(e.Button = MouseButtons.Left AndAlso Not up, hit, Nothing)
            If hit IsNot Nothing Then hit.RaiseMouse(e, up)
            Return hit
        End Function

        Friend Sub Redraw()
            If Parent IsNot Nothing Then Parent.Invalidate(True) Else Invalidate()
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)
        Private ReadOnly owner As ShapeContainer

        Friend Sub New(ByVal container As ShapeContainer)
            owner = container
        End Sub

        Public Sub AddRange(ByVal shapes() As Shape)
            For Each s As Shape In shapes
                s.Container = owner
                Add(s)
            Next
            owner.Redraw()
        End Sub
    End Class

    ''' <summary>
    ''' Only MouseMove and MouseUp are raised here, while the PowerPacks Shape also raises Click,
    ''' MouseDown, MouseEnter and its other mouse events, so handlers for those would never run
    ''' against this stub.
    ''' </summary>
    Public MustInherit Class Shape
        Inherits System.ComponentModel.Component
        Public Property Name As String
        Public Property Cursor As Cursor = Cursors.Default
        Friend Container As ShapeContainer
        Public Event MouseMove As MouseEventHandler
        Public Event MouseUp As MouseEventHandler

        Friend MustOverride Sub Draw(ByVal g As Graphics)
        Friend MustOverride Function HitTest(ByVal p As Point) As Boolean
        Friend MustOverride ReadOnly Property Origin() As Point

        Friend Sub RaiseMouse(ByVal e As MouseEventArgs, ByVal up As Boolean)
            Dim own As New MouseEventArgs(e.Button, e.Clicks, e.X - Origin.X, e.Y - Origin.Y, e.Delta)
            If up Then
                RaiseEvent MouseUp(Me, own)
            Else
                RaiseEvent MouseMove(Me, own)
            End If
        End Sub

        Protected Sub Changed()
            If Container IsNot Nothing Then Container.Redraw()
        End Sub
    End Class

    Public Class LineShape
        Inherits Shape
        Private _x1, _y1, _x2, _y2 As Integer

        Public Property X1 As Integer
            Get
                Return _x1
            End Get
            Set(ByVal value As Integer)
                _x1 = value : Changed()
            End Set
        End Property
        Public Property Y1 As Integer
            Get
                Return _y1
            End Get
            Set(ByVal value As Integer)
                _y1 = value : Changed()
            End Set
        End Property
        Public Property X2 As Integer
            Get
                Return _x2
            End Get
            Set(ByVal value As Integer)
                _x2 = value : Changed()
            End Set
        End Property
        Public Property Y2 As Integer
            Get
                Return _y2
            End Get
            Set(ByVal value As Integer)
                _y2 = value : Changed()
            End Set
        End Property

        Friend Overrides Sub Draw(ByVal g As Graphics)
            ' The pen is always SystemPens.WindowText, one pixel wide, whereas the PowerPacks
            ' LineShape draws with its BorderColor, BorderWidth and BorderStyle properties, which
            ' this stub does not have.
            g.DrawLine(SystemPens.WindowText, X1, Y1, X2, Y2)
        End Sub

        Friend Overrides Function HitTest(ByVal p As Point) As Boolean
            Dim r As Rectangle = Rectangle.FromLTRB(Math.Min(X1, X2), Math.Min(Y1, Y2), Math.Max(X1, X2), Math.Max(Y1, Y2))
            r.Inflate(2, 2)
            Return r.Contains(p)
        End Function

        Friend Overrides ReadOnly Property Origin() As Point
            Get
                Return New Point(Math.Min(X1, X2), Math.Min(Y1, Y2))
            End Get
        End Property
    End Class

    Public Class RectangleShape
        Inherits Shape
        Private _location As Point
        Private _size As New Size(75, 23)

        Public Property Location As Point
            Get
                Return _location
            End Get
            Set(ByVal value As Point)
                _location = value : Changed()
            End Set
        End Property
        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(ByVal value As Size)
                _size = value : Changed()
            End Set
        End Property

        Friend Overrides Sub Draw(ByVal g As Graphics)
            ' Only the outline is drawn, with the fixed WindowText pen; the PowerPacks
            ' RectangleShape also honours BorderColor, BorderWidth, FillColor, FillStyle and
            ' CornerRadius, none of which exist here.
            g.DrawRectangle(SystemPens.WindowText, New Rectangle(Location, Size))
        End Sub

        Friend Overrides Function HitTest(ByVal p As Point) As Boolean
            Return New Rectangle(Location, Size).Contains(p)
        End Function

        Friend Overrides ReadOnly Property Origin() As Point
            Get
                Return Location
            End Get
        End Property
    End Class
End Namespace
