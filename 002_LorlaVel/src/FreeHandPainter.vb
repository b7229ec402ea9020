' Provides a picture box that lets the user draw freehand with the mouse. A press arms painting
' and records the start point. Each move while armed stores a black segment of PenSize width in
' Lines and draws it at once through a temporary Graphics, capping its end with a filled circle.
' Release disarms painting and forces a repaint, where OnPaint replays every stored segment so
' strokes survive invalidation. Clear empties the list and resets the background to white.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Point
Imports System.Drawing

'the class
<ComponentModel.DisplayName("Free Hand Painter")> _
<ComponentModel.ToolboxItem(True)> _
<ComponentModel.Description("A Picturebox that allows free-hand drawing.")> _
<Drawing.ToolboxBitmap(GetType(FreeHandPainter), "FreeHandPainter.bmp")> _
Partial Public Class FreeHandPainter

    Inherits PictureBox

    ''' <summary>
    ''' One straight piece of a stroke, from the previous mouse position to the current one, with
    ''' the color and width it was drawn in; the parameterless constructor puts both ends at
    ''' Point.Empty.
    ''' </summary>
    Private Class Line

        Public Property LastPoint() As Point

            Get
                Return _LastPoint
            End Get
            Set(ByVal value As Point)
                _LastPoint = value
            End Set
        End Property
        Private _LastPoint As Point


        Public Property CurrentPoint() As Point

            Get
                Return _CurrentPoint
            End Get
            Set(ByVal value As Point)
                _CurrentPoint = value
            End Set
        End Property
        Private _CurrentPoint As Point


        Public Property Color() As Color

            Get
                Return _Color
            End Get
            Set(ByVal value As Color)
                _Color = value
            End Set
        End Property
        Private _Color As Color

        Public Property Width() As Integer

            Get
                Return _Width
            End Get
            Set(ByVal value As Integer)
                _Width = value
            End Set
        End Property
        Private _Width As Integer

        Sub New()
            Me.New(Point.Empty, Point.Empty)
        End Sub

        Sub New(ByVal StartPoint As Point, ByVal EndPoint As Point)
            _LastPoint = StartPoint
            _CurrentPoint = EndPoint
        End Sub

    End Class

    Private lastPoint As Point
    Private penColor As Color = New Color()
    Private penAlpha As Integer
    Private penWidth As Single
    ''' <summary>
    ''' Segments drawn since creation or the last Clear, in drawing order; this list alone is what
    ''' repaints restore.
    ''' </summary>
    Private Lines As New List(Of Line)
    Private drawingPen As Pen
    Private shouldPaint As Boolean = False

    <ComponentModel.Category("Unique Settings")> _
    <ComponentModel.Description("Size of Pen.")> _
    Public Property PenSize() As Integer
        Get
            Return _PenSize
        End Get
        Set(ByVal value As Integer)
            _PenSize = value
        End Set
    End Property
    ''' <summary>
    ''' Read on every mouse move, so a change mid-stroke only affects segments drawn afterwards.
    ''' </summary>
    Private _PenSize As Integer = 20


    <ComponentModel.Description("Make a new FreeHandPainter where size is unknown.")> _
    Public Sub New()
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.BackColor = Color.White
        ' MouseDown is attached here rather than through Handles, so each constructor must add it
        ' or shouldPaint never becomes True.
        AddHandler Me.MouseDown, AddressOf Me_MouseDown
    End Sub

    <ComponentModel.Description("Make a new FreeHandPainter with predetermined width and height.")> _
    Public Sub New(ByVal Width As Integer, ByVal Height As Integer)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.Width = Width
        Me.Height = Height
        Me.BackColor = Color.White
        AddHandler Me.MouseDown, AddressOf Me_MouseDown
    End Sub

    ''' <summary>
    ''' Starts a stroke at the pressed point, so MouseMove draws and records from there.
    ''' </summary>
    Private Sub Me_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        shouldPaint = True
        lastPoint = New Point(e.X, e.Y)
    End Sub

    Private Sub Me_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        shouldPaint = False
        ' Refresh repaints synchronously, so the stored segments are redrawn over what MouseMove
        ' drew directly.
        Me.Refresh()
    End Sub

    Private Sub Me_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If shouldPaint Then

            ' Draw from where we last were to where we
            ' currently are
            ' Current point is temporary...

            Dim currentPoint As Point = New Point(e.X, e.Y)
            ' The segment is recorded before it is drawn so OnPaint can replay it later.
            Dim tempLine As Line = New Line(lastPoint, currentPoint)
            tempLine.Width = PenSize
            tempLine.Color = Color.Black
            Lines.Add(tempLine)

            ' Get our graphics object

            Dim g As Graphics = Me.CreateGraphics
            ' Create temporary pen...

            penColor = tempLine.Color
            ' Alpha is forced to 255, making every stroke fully opaque regardless of the stored
            ' color.
            penAlpha = 255
            penWidth = tempLine.Width

            Dim tempPen As System.Drawing.Pen = New Pen(Color.FromArgb(penAlpha, penColor), penWidth)
            tempPen.DashPattern = {1.0F}
            Dim tempBrush As New SolidBrush(penColor)

            ' Draw line to screen

            g.DrawLine(tempPen, lastPoint, currentPoint)
            ' The circle is centred on the segment end. With penWidth 20 at point (100, 50) it
            ' fills the 20 by 20 box from (90, 40), rounding the joint with the next segment.
            g.FillEllipse(tempBrush, currentPoint.X - (penWidth / 2), currentPoint.Y - (penWidth / 2), penWidth, penWidth)

            ' Release pen and brush

            g.Dispose()
            tempPen.Dispose()
            tempBrush.Dispose()

            ' Advancing lastPoint makes the next segment start where this one ended, chaining
            ' segments into one continuous stroke.
            lastPoint = currentPoint

        End If
    End Sub

    Private redrawLines As Boolean = False
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
        ' Lines are drawn after the base paint so they sit on top of the background and any image.
        DrawLines(pe.Graphics)
        redrawLines = False
    End Sub

    Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)
        MyBase.OnBackColorChanged(e)
        redrawLines = True
    End Sub

    Public Sub Clear()
        Lines.Clear()
        Me.BackColor = Color.White
        ' Refresh redraws at once with the now empty list, leaving a blank white surface.
        Me.Refresh()
    End Sub

    Private Sub DrawLines(ByVal g As Graphics)
        ' Each segment gets its own pen and brush, built the same way as in MouseMove, so a
        ' replayed stroke matches the one drawn live.
        For Each l As Line In Lines
            penColor = l.Color
            penAlpha = 255
            penWidth = l.Width
            Dim p As System.Drawing.Pen = New Pen(Color.FromArgb(penAlpha, penColor), penWidth)
            p.DashPattern = {1.0F}
            g.DrawLine(p, l.LastPoint, l.CurrentPoint)
            Dim b As New SolidBrush(penColor)
            g.FillEllipse(b, l.CurrentPoint.X - (penWidth / 2), l.CurrentPoint.Y - (penWidth / 2), penWidth, penWidth)
            b.Dispose()
            p.Dispose()
        Next
    End Sub

End Class
