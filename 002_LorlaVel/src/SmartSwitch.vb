Option Explicit On
Option Strict On

Imports LorlaVel.Enumerations
Imports System.Drawing
Imports System.ComponentModel

''' <summary>
''' Shows the switch face for the current SwitchType in hover, up or down state, with SourceImage
''' drawn over it at 10,8.
''' </summary>
<ToolboxBitmap(GetType(SmartSwitch), "LCD36x24.bmp"), ToolboxItem(True), DisplayName("LCD 36x24 SmartSwitch"), Description("A picturebox that looks like a SmartSwitch and acts like a button.")> _
Public Class SmartSwitch : Inherits PictureBox

#Region "Fields"
    ''' <summary>
    ''' Row is SwitchType - 1, where row 0 is LCD 36x24 and row 1 is LCD 64x32. Column 0 is hover, 1
    ''' is up and 2 is down.
    ''' </summary>
    Private ButtonImageList(1, 2) As Image
    Private MouseIsDown As Boolean = False
    Private _SwitchType As Integer = Switches.LCD36X24
    Private _SourceImage As Image
    Private _SourcePictureBox As PictureBox
    Private _ImageFromPictureBox As Boolean = False
    Private _myAddress As New AddressTextbox
    Private _myAttributes As String
    Public temp As String = String.Empty
#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets or sets the type of SmartSwitch.
    ''' </summary>
    ''' <value>
    ''' The new button type.
    ''' </value>
    ''' <returns>
    ''' A Integer corresponding to the current button type.
    ''' </returns>
    ''' <seealso cref="SmartSwitch"></seealso>
    ''' <remarks>Switches start at 1.</remarks>    
    <Browsable(True), Description("Gets or sets the type of SmartSwitch."), Category("Switch Properties")> _
    Public Property SwitchType() As Integer
        Get
            Return _SwitchType
        End Get
        Set(ByVal value As Integer)
            ' Stored before the lookup. A value that is not a Switches member is kept, but the
            ' image is left unchanged.
            _SwitchType = value
            _myAddress.SwitchType = value
            'Lets find out which switchType we are using
            For Each myValue As Integer In [Enum].GetValues(GetType(Switches))
                If myValue = _SwitchType Then
                    ' Reread on every redraw so the switch shows whatever the source PictureBox
                    ' holds now.
                    If _ImageFromPictureBox = True Then
                        _SourceImage = _SourcePictureBox.Image
                    End If
                    Me.Image = Me.OverlayImages(ButtonImageList(myValue - 1, 1), _SourceImage)
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' The source Image for the switch display.
    ''' </summary>
    ''' <value>
    ''' An Image which may or may not be the one from the source Picturebox.
    ''' </value>
    ''' <returns>
    ''' An Image Object.
    ''' </returns>
    ''' <seealso cref="SmartSwitch"></seealso>
    <Browsable(True), Category("Switch Properties"), Description("The source Image for the switch display.")> _
    Public Property SourceImage() As Image

        Get
            Return _SourceImage
        End Get
        Set(ByVal value As Image)
            _SourceImage = value
        End Set
    End Property

    ''' <summary>
    ''' WriteOnly. The source PictureBox for the switch display.
    ''' </summary>
    ''' <value>
    ''' An PictureBox.
    ''' </value>
    ''' <seealso cref="SmartSwitch"></seealso>
    <Browsable(True), Category("Switch Properties"), Description("WriteOnly. The source PictureBox for the switch display.")> _
    WriteOnly Property SourcePictureBox() As PictureBox


        Set(ByVal value As PictureBox)
            _SourcePictureBox = value
        End Set
    End Property

    ''' <summary>
    ''' WriteOnly. True if the source image comes from the source PictureBox for the switch display.
    ''' </summary>
    <Browsable(True), Category("Switch Properties"), Description("WriteOnly. True if the source image comes from the source PictureBox for the switch display.")> _
    WriteOnly Property ImageFromPictureBox() As Boolean

        Set(ByVal value As Boolean)
            ' The flag takes the assigned value only if SourcePictureBox was already set when
            ' this runs, so set SourcePictureBox first.
            If IsNothing(_SourcePictureBox) Then
                _ImageFromPictureBox = False
            Else
                _ImageFromPictureBox = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Address of current SmartSwitch.
    ''' </summary>
    ''' <value>
    ''' A string which looks like SSxSWy where x is the Smartswitch number and y is the switch position.
    ''' </value>
    ''' <returns>
    ''' A string.
    ''' </returns>
    ''' <seealso cref="SmartSwitch"></seealso>
    <Browsable(True), Category("Switch Properties"), Description("Address of current SmartSwitch.")> _
    Public Property Address() As String


        Get
            ' The address is held by the AddressTextbox, which also receives every SwitchType
            ' change.
            Return _myAddress.Address
        End Get
        Set(ByVal value As String)
            _myAddress.Address = value
        End Set
    End Property

    ''' <summary>
    ''' Attributes of current SmartSwitch.
    ''' </summary>
    ''' <value>
    ''' A string.
    ''' </value>
    ''' <returns>
    ''' A string.
    ''' </returns>
    ''' <seealso cref="SmartSwitch"></seealso>
    <Browsable(True), Category("Switch Properties"), Description("Address of current SmartSwitch.")> _
    Public Property Attributes() As String


        Get
            Return _myAttributes
        End Get
        Set(ByVal value As String)
            _myAttributes = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Make a new LCD36x24 SmartSwitch Button.
    ''' </summary>
    <Description("Make a new LCD36x24 SmartSwitch Button.")> _
    Public Sub New()
        ' No source PictureBox, so ImageFromPictureBox stays False until one is set.
        Me.New(Nothing)
    End Sub

    ''' <summary>
    ''' Make a new LCD36x24 SmartSwitch Button.
    ''' </summary>
    <Description("Make a new LCD36x24 SmartSwitch Button.")> _
    Public Sub New(ByVal myPictureBox As PictureBox)

        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        _SourcePictureBox = myPictureBox

        'Store the images in an image array of 2x3 where row =0 for the Smaller, cheaper LCD 36x24 SmartSwitch and 1 is the LCD 64x32 SmartSwitch.
        'column = 0 => mouse hovering, column = 1 => Up, column = 2 => Down
        ButtonImageList(0, 0) = My.Resources.blank_button_small_hover
        ButtonImageList(0, 1) = My.Resources.blank_button_small_up
        ButtonImageList(0, 2) = My.Resources.blank_button_small_down
        ButtonImageList(1, 0) = My.Resources.blank_button_small_hover_64X32
        ButtonImageList(1, 1) = My.Resources.blank_button_small_up_64X32
        ButtonImageList(1, 2) = My.Resources.blank_button_small_down_64X32

        'Set the initial state to up
        Me.Image = ButtonImageList(0, 1)
        ' The control takes the size of the button image.
        Me.SizeMode = PictureBoxSizeMode.AutoSize
        ' Needed for DragEnter and DragDrop to fire.
        Me.AllowDrop = True

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Updates SourceImage from SourcePictureBox
    ''' </summary>
    <Description("Updates SourceImage from SourcePictureBox")> _
    Public Sub UpdateImageFromSourcePictureBox()
        ' Needs SourcePictureBox to be set, since its Image is read without a check.
        _SourceImage = _SourcePictureBox.Image
        'Find out which switchType we are using and then use that for the UP image
        For Each myValue As Integer In [Enum].GetValues(GetType(Switches))
            If myValue = _SwitchType Then
                Me.Image = Me.OverlayImages(ButtonImageList(myValue - 1, 1), _SourceImage)
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "Control Event Handlers"

    ''' <summary>
    ''' Click only copies the source image. The face is redrawn on the next mouse or type change.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        If Not IsNothing(_SourcePictureBox) Then
            _SourceImage = _SourcePictureBox.Image
        End If

        'This event could echo the click, instead, lets let the user handle click events for the SmartSwitches.


    End Sub

    Private Sub Button_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        'Find out which switchType we are using and then use that for the hover image
        For Each myValue As Integer In [Enum].GetValues(GetType(Switches))
            If myValue = _SwitchType Then
                If _ImageFromPictureBox = True Then
                    _SourceImage = _SourcePictureBox.Image
                End If
                Me.Image = Me.OverlayImages(ButtonImageList(myValue - 1, 0), _SourceImage)
                Exit For
            End If
        Next

    End Sub

    Private Sub Button_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        'Find out which switchType we are using and then use that for the UP image
        For Each myValue As Integer In [Enum].GetValues(GetType(Switches))
            If myValue = _SwitchType Then
                If _ImageFromPictureBox = True Then
                    _SourceImage = _SourcePictureBox.Image
                End If
                Me.Image = Me.OverlayImages(ButtonImageList(myValue - 1, 1), _SourceImage)
                Exit For
            End If
        Next
    End Sub

    Private Sub Button_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        'Find out which switchType we are using and then use that for the DOWN image
        For Each myValue As Integer In [Enum].GetValues(GetType(Switches))
            If myValue = _SwitchType Then
                If _ImageFromPictureBox = True Then
                    _SourceImage = _SourcePictureBox.Image
                End If
                Me.Image = Me.OverlayImages(ButtonImageList(myValue - 1, 2), _SourceImage)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Back to hover rather than up, because the pointer is still over the control. MouseLeave
    ''' restores the up image.
    ''' </summary>
    Private Sub Button_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        'Find out which switchType we are using and then use that for the hover image
        For Each myValue As Integer In [Enum].GetValues(GetType(Switches))
            If myValue = _SwitchType Then
                If _ImageFromPictureBox = True Then
                    _SourceImage = _SourcePictureBox.Image
                End If
                Me.Image = Me.OverlayImages(ButtonImageList(myValue - 1, 0), _SourceImage)
                Exit For
            End If
        Next
    End Sub

    Private Sub Button_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        ' The dropped bitmap replaces SourceImage. When ImageFromPictureBox is True, the next
        ' mouse event replaces it again with the PictureBox image.
        _SourceImage = DirectCast(e.Data.GetData(DataFormats.Bitmap), Bitmap)
        'Lets find out which switchType we are using and then use that for the UP image
        For Each myValue As Integer In [Enum].GetValues(GetType(Switches))
            If myValue = _SwitchType Then
                Me.Image = Me.OverlayImages(ButtonImageList(myValue - 1, 1), _SourceImage)
                Exit For
            End If
        Next
    End Sub

    Private Sub Button_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Only bitmap data is accepted. For anything else the effect stays None and no drop
        ' happens.
        If e.Data.GetDataPresent(DataFormats.Bitmap) Then e.Effect = DragDropEffects.All
    End Sub

#End Region

#Region "Events"
    ''' <summary>
    ''' If an error is generated then send a message.
    ''' </summary>
    <Browsable(True), Category("Unique Events"), Description("If an error is generated then send a message.")> _
    Public Event ErrorGenerated(ByVal MessageColor As System.Drawing.Color, ByVal Message As String)

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Overlay TopImage onto BottomImage.
    ''' </summary>
    ''' <param name="BottomImage">
    ''' The lower of the images.
    ''' </param>
    ''' <param name="TopImage">
    ''' The higher of the images.
    ''' </param>
    ''' <returns>
    ''' An image of TopImage on BottomImage.
    ''' </returns>
    <Description("Overlay TopImage onto BottomImage.")> _
    Private Function OverlayImages(ByVal BottomImage As Image, ByVal TopImage As Image) As Image

        ' Draws on a new copy of BottomImage, so the stored button resources are never changed.
        Dim myGraphics As Graphics
        Dim myBottomBitMap As Bitmap
        Dim myTopBitMap As Bitmap


        ' With no base image this returns Nothing, and the caller sets Me.Image to Nothing.
        ' ErrorGenerated reports why.
        If IsNothing(BottomImage) Then
            RaiseEvent ErrorGenerated(Color.DarkRed, "No image on bottom.")
            Return Nothing
        End If
        ' With no overlay the button image itself is returned, not a copy.
        If IsNothing(TopImage) Then
            RaiseEvent ErrorGenerated(Color.DarkRed, "No image on top.")
            Return BottomImage
        End If

        myBottomBitMap = New Bitmap(BottomImage)
        myTopBitMap = New Bitmap(TopImage)
        myGraphics = Graphics.FromImage(myBottomBitMap)

        ' The top image is drawn at its own size, 10 and 8 pixels in from the top-left, and
        ' anything past the bottom image's edge is cut off. A 20x10 picture covers x 10 to 29 and
        ' y 8 to 17.
        myGraphics.DrawImage(myTopBitMap, 10, 8, myTopBitMap.Width, myTopBitMap.Height)

        ' Released before returning so the bitmap can be shown.
        myGraphics.Dispose()
        myTopBitMap.Dispose()
        Return myBottomBitMap
    End Function


    ''' <summary>
    ''' Clears the SourceImage, Address, and Attributes.
    ''' </summary>
    <Description("Clears the SourceImage, Address, and Attributes.")> _
    Public Sub ClearImage()
        ' Needs a SourceImage, since its width and height are read without a check.
        Dim myGraphics As Graphics
        Dim myBitMap As Bitmap
        Dim myRect As Rectangle

        'Do not clear this button, else everything is undone.
        myBitMap = New Bitmap(_SourceImage.Width, _SourceImage.Height)
        myRect = New Rectangle(0, 0, _SourceImage.Width, _SourceImage.Height)

        myGraphics = Graphics.FromImage(myBitMap)

        myGraphics.DrawImage(myBitMap, myRect)

        myGraphics.Dispose() 'Clean up
        ' The blank bitmap keeps the old size, so the overlay leaves the plain up face. When
        ' ImageFromPictureBox is True, the next mouse event loads the PictureBox image again.
        _SourceImage = myBitMap

        _myAddress.Address = String.Empty
        _myAttributes = String.Empty
        For Each myValue As Integer In [Enum].GetValues(GetType(Switches))
            If myValue = _SwitchType Then
                Me.Image = Me.OverlayImages(ButtonImageList(myValue - 1, 1), _SourceImage)
                Exit For
            End If
        Next
    End Sub

#End Region

End Class
