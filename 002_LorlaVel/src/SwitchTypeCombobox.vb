Option Explicit On
Option Strict On

Imports System.ComponentModel

''' <summary>
''' Owner-drawn, non-editable list showing the picture and name of each switch type. SwitchType
''' gives the Switches value of the selection.
''' </summary>
<Description("A Combobox that shows images of the Switch Type."), ToolboxBitmap(GetType(SwitchTypeCombobox), "SwitchTypeCombobox.bmp"), ToolboxItem(True), DisplayName("Switch Type Combobox")> _
Public Class SwitchTypeCombobox : Inherits ComboBox
#Region "Fields"

    Private myImageList As New ImageList
    ''' <summary>
    ''' Parallel to the images added in InitializeComboBox, so entry i labels image i.
    ''' </summary>
    Private mySwitchTypeText() As String = {"LCD 36x24", "LCD 64x32", "OLED 64x48", "OLED 52x36", "MONO 96x64", "COLOR 96x64"}
    ''' <summary>
    ''' Switches names except UNKNOWN, in value order. List index i maps to entry i, so this order
    ''' must match the text and image order.
    ''' </summary>
    Private mySwitchType As New List(Of String)
    Private MyImageSize As Integer = 48
    Private _switchtype As Integer
#End Region

#Region "Properties"
    ''' <summary>
    ''' Switch type.
    ''' </summary>
    <Browsable(True), Category("Properties"), Description("Switch type.")> _
    Public ReadOnly Property SwitchType() As Integer
        Get
            ' Stays 0 until InitializeComboBox runs.
            Return _switchtype

        End Get
    End Property

    ''' <summary>
    ''' Switch type text.
    ''' </summary>
    <Browsable(True), Category("Properties"), Description("Switch type text.")> _
    Public ReadOnly Property SwitchTypeText() As String
        Get
            ' Needs a selection, because SelectedIndex -1 lies outside the array.
            Return mySwitchTypeText(SelectedIndex)
        End Get
    End Property


#End Region

#Region "Constructors"

    ''' <summary>
    ''' Make a new SwitchTypeCombobox.
    ''' </summary>
    <Description("Make a new SwitchTypeCombobox.")> _
    Public Sub New()


        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

        'Internel Parameters
        Me.DrawMode = DrawMode.OwnerDrawFixed
        'use the owner's draw feature.  Here we'll draw an image of the SwitchType and text.
        Me.DropDownStyle = ComboBoxStyle.DropDownList
        'no editing the combobox, so we dont handle y2 with autocomplete
        Me.ItemHeight = MyImageSize
        'This needs better control.
        Me.Width = MyImageSize + 100

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Initializes the ComboBox with the images.
    ''' </summary>
    <Description("Initializes the ComboBox with the images.")> _
    Public Sub InitializeComboBox()

        'Cant add them in designer, so we'll add them here.
        Dim myString As String
        ' Cleared so that calling this again does not add the images twice.
        myImageList.Images.Clear()

        myImageList.Images.Add(My.Resources.LCD_36X24_copy)
        myImageList.Images.Add(My.Resources.LCD_64x32_copy)
        myImageList.Images.Add(My.Resources.OLED_64X48_copy)
        myImageList.Images.Add(My.Resources.OLED_52X36_copy)
        myImageList.Images.Add(My.Resources.OLED_Rocker_copy)
        myImageList.Images.Add(My.Resources.OLED_96X64_Color_copy)
        ' Every image is drawn at 48x48, matching ItemHeight.
        myImageList.ImageSize = New Size(Me.MyImageSize, Me.MyImageSize)
        ' All six items show without a scroll bar.
        Me.MaxDropDownItems = myImageList.Images.Count

        For Each myString In [Enum].GetNames(GetType(Enumerations.Switches))
            ' UNKNOWN is left out so list positions line up with the selectable types.
            If myString <> [Enum].GetName(GetType(Enumerations.Switches), Enumerations.Switches.UNKNOWN) Then
                mySwitchType.Add(myString)
            End If
        Next

        Items.Clear()
        For i As Integer = 0 To myImageList.Images.Count - 1
            ' Item i takes its text from mySwitchTypeText(i) and image i, so the text array needs
            ' at least as many entries as there are images.
            Items.Add(New ComboBoxIconItem(Me.mySwitchTypeText(i), i))
        Next i
        'Default to LCD36x24
        _switchtype = Enumerations.Switches.LCD36X24
        ' After Items.Clear the index is -1, so moving it to 0 raises SelectedIndexChanged, which
        ' sets _switchtype from the first name.
        Me.SelectedIndex = 0
    End Sub


#End Region

#Region "Control Event Handlers"

    Private Sub Handles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectedIndexChanged
        Dim myString As String
        ' A cleared selection (-1) has no switch type, so the last one is kept.
        If Me.SelectedIndex = -1 Then Exit Sub

        'Combobox index changed so find out what the new switch type is
        For Each myString In [Enum].GetNames(GetType(Enumerations.Switches))
            If mySwitchType(Me.SelectedIndex) = myString Then
                ' Stores the numeric enum value, not the list position.
                _switchtype = CInt([Enum].Parse(GetType(Enumerations.Switches), myString))
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Text is drawn a third of the way down the row. With a 48 pixel row that is 16 pixels below
    ''' the top.
    ''' </summary>
    Private Sub Handles_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles MyBase.DrawItem

        'Draw an image of the switch to the combobox.
        e.DrawBackground()

        Dim myIcon As ComboBoxIconItem
        Dim myIconSize As Size = myImageList.ImageSize
        Dim myBounds As Rectangle = e.Bounds
        Dim myBrush As New SolidBrush(e.ForeColor)

        Try
            ' e.Index is -1 for the closed box with nothing selected, and a non-ComboBoxIconItem
            ' fails the cast. Both exceptions fall through to the plain text drawing in Catch.
            myIcon = CType(Items(e.Index), ComboBoxIconItem)
            ' -1 means no image, so the text starts at the left edge instead of after the 48 pixel
            ' image.
            If (myIcon.ImageIndex <> -1) Then
                'draw the image first!
                myImageList.Draw(e.Graphics, myBounds.Left, myBounds.Top, myIcon.ImageIndex)

                'draw the text
                e.Graphics.DrawString(myIcon.Text, e.Font, myBrush, myBounds.Left + myIconSize.Width, myBounds.Top + myBounds.Height \ 3)
            Else
                'very simply humor the ImageIndex = -1 condition.  
                e.Graphics.DrawString(myIcon.Text, e.Font, myBrush, myBounds.Left, myBounds.Top + myBounds.Height \ 3)
            End If
        Catch ex As Exception
            If e.Index <> -1 Then
                e.Graphics.DrawString(Me.Items(e.Index).ToString(), e.Font, myBrush, myBounds.Left, myBounds.Top + myBounds.Height \ 3)
            Else
                e.Graphics.DrawString(Me.Text, e.Font, myBrush, myBounds.Left, myBounds.Top + myBounds.Height \ 3)
            End If
        End Try
        e.DrawFocusRectangle()
        myBrush.Dispose()
    End Sub

#End Region

#Region "ComboBoxIconItem"
    ''' <summary>
    ''' Pairs the shown text with an index into myImageList.
    ''' </summary>
    Private Class ComboBoxIconItem
#Region "Fields"
        Private _text As String
        Private _imageIndex As Integer
#End Region

#Region "Properties"
        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal Value As String)
                _text = Value
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the index of the icon image
        ''' </summary>
        ''' <value>Must be a valid index of the ImageList assigned to the ComboBoxIconList or -1.  -1 indicates no image will be shown.</value>
        ''' <remarks>If this class were an abstract representation of the object above watch out for invalid indices!</remarks>
        Public Property ImageIndex() As Integer
            Get
                Return _imageIndex
            End Get
            Set(ByVal Value As Integer)
                _imageIndex = Value
            End Set
        End Property

#End Region
#Region "Constructors"
        Public Sub New()
            Me.New(String.Empty)
        End Sub
        Public Sub New(ByVal itemText As String)
            ' Defaults to image 0, not -1.
            Me.New(itemText, 0)
        End Sub
        Public Sub New(ByVal itemText As String, ByVal itemImageIndex As Integer)
            _text = itemText
            _imageIndex = itemImageIndex
        End Sub
#End Region

        ''' <summary>
        ''' Used by the combobox and by the Catch path in DrawItem as the item text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _text
        End Function
    End Class

#End Region

End Class
