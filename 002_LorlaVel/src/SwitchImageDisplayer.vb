Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Drawing



''' <summary>
''' Keeps a 98x66 frame at oldLocation. Larger images are stretched into it, and smaller ones are
''' shown at their own size and centered in it.
''' </summary>
<ToolboxItem(True), ToolboxBitmap(GetType(SwitchImageDisplayer), "SwitchImageDisplayer.bmp"), DisplayName("SwitchImageDisplayer"), Description("A PictureBox that displays the image on the switch ")> _
Public Class SwitchImageDisplayer : Inherits PictureBox

#Region "Property Side Effects and Overrides"

    ''' <summary>
    ''' Updates the image to the "Raw" display 
    ''' </summary>
    ''' <value>The image based on current selections</value>
    ''' <returns>The image found at myImage</returns>
    ''' <remarks>This handles checking the value for nothing and fixing the width/height of the control and set it's location.</remarks>
    Public Shadows Property Image() As Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As Image)
            ' Every set goes through sizing and centering. A set through a PictureBox-typed
            ' reference bypasses this Shadows property.
            UpdateImage(value)
        End Set
    End Property

#End Region

#Region "Fields"
    ''' <summary>
    ''' Top-left corner of the 98x66 frame the control centers itself in.
    ''' </summary>
    Private oldLocation As Point
#End Region

#Region "Constants"
    Const DEFAULT_WIDTH As Integer = 98
    Const DEFAULT_HEIGHT As Integer = 66
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

        Me.Width = DEFAULT_WIDTH
        Me.Height = DEFAULT_HEIGHT

        Me.BorderStyle = BorderStyle.FixedSingle
        SizeMode = PictureBoxSizeMode.AutoSize
        ' Needed for DragEnter and DragDrop to fire.
        AllowDrop = True

        oldLocation = Me.Location


    End Sub
#End Region

#Region "Public Methods"
    Public Sub UpdateImage(ByVal aImage As Image)
        Me.AjustSizeAndLocation(aImage)
    End Sub
#End Region

#Region "Control Event Handlers"
    Private Sub Me_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        ' An outside move makes the new position the frame corner before centering again.
        oldLocation = Me.Location
        Me.AjustSizeAndLocation(Me.Image)
    End Sub

    Private Sub AjustSizeAndLocation(ByVal aImage As Image)
        Dim myOffsetX As Integer
        Dim myOffsetY As Integer


        If IsNothing(aImage) Then
            Me.Width = DEFAULT_WIDTH
            Me.Height = DEFAULT_HEIGHT
            MyBase.Image = Nothing
        Else

            'Check if we need to resize the window
            If aImage.Width > DEFAULT_WIDTH Or aImage.Height > DEFAULT_HEIGHT Then
                Me.Width = DEFAULT_WIDTH
                Me.Height = DEFAULT_HEIGHT
                Me.SizeMode = PictureBoxSizeMode.StretchImage
            Else
                'use the larger border so put in the smaller images
                Me.SizeMode = PictureBoxSizeMode.AutoSize
            End If
            MyBase.Image = aImage
        End If

        ' Half the leftover space, rounded down. A 58x36 control moves by 20,15, and a 98x66 one
        ' does not move.
        myOffsetX = (DEFAULT_WIDTH - Me.Width) \ 2
        myOffsetY = (DEFAULT_HEIGHT - Me.Height) \ 2

        ' Detached so this move does not set oldLocation to the shifted point, which would push
        ' the control further on each update.
        RemoveHandler Me.LocationChanged, AddressOf Me_LocationChanged
        Me.Location = New Point(oldLocation.X + myOffsetX, oldLocation.Y + myOffsetY)
        AddHandler Me.LocationChanged, AddressOf Me_LocationChanged

        Me.Refresh()
    End Sub

    Private Sub Me_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        'dropping an image into the control is OK.
        UpdateImage(DirectCast(e.Data.GetData(DataFormats.Bitmap), Bitmap))
    End Sub

    Private Sub Me_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        'allow dragging an image onto this control.
        If e.Data.GetDataPresent(DataFormats.Bitmap) Then
            ' Move is granted only for bitmap data. Anything else leaves None and the drop is
            ' refused.
            e.Effect = DragDropEffects.Move
        End If
    End Sub

#End Region

End Class
