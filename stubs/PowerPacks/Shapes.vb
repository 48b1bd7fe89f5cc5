' Stand-in written for this project for the PowerPacks shapes that SubDisp_Monitor uses; it is not the original Microsoft.VisualBasic.PowerPacks library.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.PowerPacks

    Public Enum BackStyle
        Transparent = 0
        Opaque = 1
    End Enum

    ' Base type of the shapes a ShapeContainer holds.
    Public MustInherit Class Shape
        Friend Container As ShapeContainer
        Private _visible As Boolean = True
        Public Property Name As String
        Public Property Tag As Object
        Public Property Cursor As Cursor = Cursors.Default
        Public Event Click As EventHandler

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If value <> _visible Then _visible = value : Container?.ShapeChanged(True)
            End Set
        End Property

        Friend Sub RaiseClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        Friend MustOverride Sub AddOutline(path As GraphicsPath)
        Friend MustOverride Sub Paint(g As Graphics)
    End Class

    Public Class OvalShape
        Inherits Shape
        Private _location As Point, _size As Size
        Private _backColor As Color = SystemColors.Control, _borderColor As Color = SystemColors.WindowText
        Private _backStyle As BackStyle = BackStyle.Transparent
        ' Stored only: the ellipse is always filled solid, as with the default FillStyle.
        Public Property FillGradientColor As Color = Color.Blue

        Public Property Location As Point
            Get
                Return _location
            End Get
            Set(value As Point)
                If value <> _location Then _location = value : Container?.ShapeChanged(True)
            End Set
        End Property
        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(value As Size)
                If value <> _size Then _size = value : Container?.ShapeChanged(True)
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value : Container?.ShapeChanged(False)
            End Set
        End Property
        Public Property BackStyle As BackStyle
            Get
                Return _backStyle
            End Get
            Set(value As BackStyle)
                _backStyle = value : Container?.ShapeChanged(False)
            End Set
        End Property
        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value : Container?.ShapeChanged(False)
            End Set
        End Property

        Friend Overrides Sub AddOutline(path As GraphicsPath)
            path.AddEllipse(New Rectangle(_location, _size))
        End Sub

        Friend Overrides Sub Paint(g As Graphics)
            If _size.Width <= 0 OrElse _size.Height <= 0 Then Return
            Dim box As New Rectangle(_location.X, _location.Y, _size.Width - 1, _size.Height - 1)
            If _backStyle = BackStyle.Opaque Then
                Using b As New SolidBrush(_backColor)
                    g.FillEllipse(b, box)
                End Using
            End If
            ' The border is always drawn solid and one pixel wide, since this stub has no
            ' BorderWidth or BorderStyle properties, unlike the PowerPacks OvalShape, where those
            ' two properties set the border's width and dash pattern.
            Using p As New Pen(_borderColor, 1)
                g.DrawEllipse(p, box)
            End Using
        End Sub
    End Class

    ' Only AddRange is public, as the designer code needs nothing else.
    Public Class ShapeCollection
        Friend ReadOnly Items As New List(Of Shape)
        Private ReadOnly _owner As ShapeContainer

        Friend Sub New(owner As ShapeContainer)
            _owner = owner
        End Sub

        Public Sub AddRange(shapes As Shape())
            For Each s As Shape In shapes
                s.Container = _owner
                Items.Add(s)
            Next
            _owner.ShapeChanged(True)
        End Sub
    End Class

    ' Covers its parent and draws the shapes. Its Region is the union of the visible shapes, so
    ' elsewhere the parent shows through and gets the clicks.
    Public Class ShapeContainer
        Inherits Control
        Public ReadOnly Property Shapes As ShapeCollection

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.Transparent
            Shapes = New ShapeCollection(Me)
            ShapeChanged(True)
        End Sub

        Friend Sub ShapeChanged(outlineChanged As Boolean)
            If outlineChanged Then
                Using path As New GraphicsPath()
                    For Each s As Shape In Shapes.Items
                        If s.Visible Then s.AddOutline(path)
                    Next
                    Region = New Region(path)
                End Using
            End If
            Invalidate()
        End Sub

        ' The first shape in the collection is on top.
        Private Function ShapeAt(pt As Point) As Shape
            For Each s As Shape In Shapes.Items
                Using path As New GraphicsPath()
                    If s.Visible Then s.AddOutline(path)
                    If path.IsVisible(pt) Then Return s
                End Using
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            For i As Integer = Shapes.Items.Count - 1 To 0 Step -1
                If Shapes.Items(i).Visible Then Shapes.Items(i).Paint(e.Graphics)
            Next
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim s As Shape = ShapeAt(e.Location)
            If s IsNot Nothing Then s.RaiseClick()
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim s As Shape = ShapeAt(e.Location)
            Cursor = If(s Is Nothing, Cursors.Default, s.Cursor)
        End Sub
    End Class

End Namespace
