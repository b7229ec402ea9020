' Hosts a control's child controls in a separate borderless pop-up Form so they can be resized
' beyond the bounds of the form that holds the control. SetLocation, run by Show and by each
' LoadMe overload, moves the children into ComponentPanel, lays the pop-up over the control's
' screen rectangle and records that size as the default. Dragging the sizing grip grows the pop-up
' between that default and the optional max offsets. SelectButton toggles between the default and
' the last dragged size, and CloseButton moves the children back and hides the pop-up. Parent
' moves, resizes and repaints re-pin the pop-up to the control, and RelocateSizingGrip re-lays out
' the bottom dock after size changes.
#Region "Imports"

Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

#End Region

#Region "Namespace Code"

<Description("A Form that can be used for resizing components outsize of the main form's bounderies."), Designer("System.Windows.Forms.Design.ParentControlDesigner,System.Design", GetType(System.ComponentModel.Design.IDesigner)), DisplayName("ResizeForm"), ToolboxItem(True), ToolboxBitmap(GetType(ResizeForm), "ResizeForm.bmp")> Partial Public Class ResizeForm
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Owner of the pop-up and source of the Resize, LocationChanged and VisibleChanged events;
    ''' being WithEvents, reassigning it in LoadMe moves those handlers to the new form.
    ''' </summary>
    Dim WithEvents myParentForm As System.Windows.Forms.Form
    ''' <summary>
    ''' The borderless pop-up that actually shows the hosted controls; it is created in the
    ''' constructor and disposed with this control.
    ''' </summary>
    Dim WithEvents myDropDownForm As System.Windows.Forms.Form
    Dim DropDownFormPanel, BottomDock As Panel
    Dim WithEvents mySizingGrip As SizingGripControl
    Dim WithEvents SelectButton As BottomDockButton
    Dim WithEvents CloseButton As BottomDockButton
    ''' <summary>
    ''' Pointer position inside the grip at mouse-down, in grip coordinates.
    ''' </summary>
    Dim ResizeOffset As Point
    ''' <summary>
    ''' True while the pop-up is at DefaultDropDownSize; SelectButton uses it to choose which size
    ''' to switch to.
    ''' </summary>
    Dim SizeIsDefault As Boolean = True
    ''' <summary>
    ''' DefaultDropDownSize is the control's own size at the last SetLocation and the lower bound
    ''' for dragging; OffsetSize is the last size set by dragging, which SelectButton restores.
    ''' </summary>
    Dim DefaultDropDownSize, OffsetSize As Size
    Dim InfoDisplayer As TextBox
    Dim ComponentPanel As Panel
    ''' <summary>
    ''' -1 means no limit; other values are added to the default width or height to cap dragging.
    ''' </summary>
    Private _MaxWidthOffset As Integer = -1
    Private _MaxHeightOffset As Integer = -1
    Private _CloseButtonVisible As Boolean = False
    Dim BasePanel As Panel

    <Description("The maximum offset for the width. Set to -1 for unlimited width."), Category("Custom")> _
        Property MaxWidthOffset() As Integer
        Get
            Return _MaxWidthOffset
        End Get
        Set(ByVal Value As Integer)
            _MaxWidthOffset = Value
        End Set
    End Property

    <Description("The maximum offset for the height. Set to -1 for unlimited height."), Category("Custom")> _
        Property MaxHeightOffset() As Integer
        Get
            Return _MaxHeightOffset
        End Get
        Set(ByVal Value As Integer)
            _MaxHeightOffset = Value
        End Set
    End Property

    <Description("The height of the BottomDock."), Category("Custom")> _
        ReadOnly Property BottomDockHeight() As Integer
        Get
            ' BottomDock.Height is set in the constructor to the grip height plus 3, so this reads
            ' 17.
            Return BottomDock.Height
        End Get
    End Property

    <Description("For displaying information on the InfoDisplayer."), Category("Custom")> _
        Property InfoDisplayed() As String
        Get
            Return InfoDisplayer.Text
        End Get
        Set(ByVal Value As String)
            InfoDisplayer.Text = Value
        End Set
    End Property

    <Description("Sets the Close Button visible or not."), Category("Custom")> _
        Property CloseButtonVisible() As Boolean
        Get
            ' The field is returned, since CloseButton.Visible reads False while the pop-up is
            ' hidden.
            Return _CloseButtonVisible
        End Get
        Set(ByVal Value As Boolean)
            _CloseButtonVisible = Value
            ' Applied at once, and reapplied by SetLocation each time the pop-up is prepared.
            CloseButton.Visible = _CloseButtonVisible
        End Set
    End Property

    ' /// <summary>
    ' /// A class for controlling the size of the form in a ComboBox TreeView.
    ' /// </summary>
    <Description("A class for controlling the size of the form in a ComboBox TreeView.")> _
    Private Class SizingGripControl
        Inherits Label
        <Description("Makes a new SizingGrip Control.")> _
        Public Sub New()
            ' User painting lets OnPaint draw the grip instead of label text.
            MyBase.SetStyle(ControlStyles.UserPaint, True)
            MyBase.SetStyle(ControlStyles.DoubleBuffer, True)
            MyBase.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        End Sub 'New

        Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(pevent)

            ' Draws the grip over the whole label area, so the 14 by 14 size set in the
            ' constructor is the grip size.
            ControlPaint.DrawSizeGrip(pevent.Graphics, Color.Black, 1, 0, Me.Size.Width, Me.Size.Height)
        End Sub
    End Class


    ' /// <summary>
    ' /// A button that on the BottomDock.
    ' /// </summary>
    <Description("A button that on the BottomDock.")> _
    Private Class BottomDockButton
        Inherits Button
        ''' <summary>
        ''' Pressed state fed to DrawScrollButton; only the mouse-down and mouse-up overrides change
        ''' it.
        ''' </summary>
        Dim myState As ButtonState
        <Description("Makes a new BottomDock Button.")> _
        Public Sub New()
            MyBase.SetStyle(ControlStyles.UserPaint, True)
            MyBase.SetStyle(ControlStyles.DoubleBuffer, True)
            MyBase.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        End Sub 'New

        Protected Overrides Sub OnMouseDown(ByVal mevent As MouseEventArgs)
            myState = ButtonState.Pushed
            MyBase.OnMouseDown(mevent)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal mevent As System.Windows.Forms.MouseEventArgs)
            myState = ButtonState.Normal
            MyBase.OnMouseUp(mevent)
        End Sub

        Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(pevent)
            ' Draws a down-arrow scroll button over the base painting, sunken while myState is
            ' Pushed.
            ControlPaint.DrawScrollButton(pevent.Graphics, 0, 0, Me.Width, Me.Height, ScrollButton.Down, myState)
        End Sub
    End Class

    <Description("Makes a new ResizeForm.")> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        MyBase.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        MyBase.SetStyle(ControlStyles.ResizeRedraw, True)
        AutoScaleMode = AutoScaleMode.Inherit
        MyBase.SetStyle(ControlStyles.ContainerControl, True)
        Me.BackColor = Color.Cornsilk
        Me.BorderStyle = Windows.Forms.BorderStyle.None

        DropDownFormPanel = New Panel
        DropDownFormPanel.BorderStyle = Windows.Forms.BorderStyle.FixedSingle

        'Construct SizingGrip
        mySizingGrip = New SizingGripControl
        ' 14 by 14 is the unit for the dock: both buttons copy this size and the dock height adds
        ' 3 to it.
        mySizingGrip.Size = New Size(14, 14)
        mySizingGrip.Cursor = Cursors.SizeNWSE
        mySizingGrip.BackColor = Color.Transparent

        InfoDisplayer = New TextBox
        InfoDisplayer.BorderStyle = Windows.Forms.BorderStyle.None
        InfoDisplayer.ReadOnly = True
        InfoDisplayer.Height = mySizingGrip.Height

        'Construct Buttons
        SelectButton = New BottomDockButton
        SelectButton.Size = mySizingGrip.Size

        CloseButton = New BottomDockButton
        CloseButton.Size = mySizingGrip.Size

        'Construct BottomDock
        BottomDock = New Panel
        BottomDock.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        BottomDock.Left = DropDownFormPanel.Left
        BottomDock.Height = mySizingGrip.Height + 3

        BottomDock.Controls.Add(InfoDisplayer)
        BottomDock.Controls.Add(CloseButton)
        BottomDock.Controls.Add(SelectButton)
        BottomDock.Controls.Add(mySizingGrip)

        ComponentPanel = New Panel
        ComponentPanel.BorderStyle = Windows.Forms.BorderStyle.None
        ComponentPanel.BackColor = SystemColors.Control

        ' DropDownFormPanel holds the dock and ComponentPanel, whose sizes RelocateSizingGrip sets
        ' from the pop-up size.
        DropDownFormPanel.Controls.Add(BottomDock)
        DropDownFormPanel.Controls.Add(ComponentPanel)

        'Instantiate Form and Register event.  (Nead to dispose)
        If IsNothing(myParentForm) Then
            ' Until LoadMe runs, the pop-up's owner and event source is this new Form, which is
            ' never shown.
            myParentForm = New Form
        End If

        If IsNothing(myDropDownForm) Then
            myDropDownForm = New Form
        End If

        ' Manual start position lets the code place the pop-up at screen coordinates, and no
        ' border or taskbar entry keeps it looking like part of the control.
        myDropDownForm.StartPosition = FormStartPosition.Manual
        myDropDownForm.ShowInTaskbar = False
        myDropDownForm.BackColor = SystemColors.Control
        myDropDownForm.FormBorderStyle = FormBorderStyle.None
        myDropDownForm.TopMost = False
        myDropDownForm.Width = Me.Width
        myDropDownForm.Height = Me.Height

        myDropDownForm.Controls.Add(DropDownFormPanel)

        ' The grip handlers are attached here because neither grip mouse handler has a Handles
        ' clause.
        AddHandler mySizingGrip.MouseMove, AddressOf mySizingGrip_MouseMove
        AddHandler mySizingGrip.MouseDown, AddressOf mySizingGrip_MouseDown
    End Sub


#Region "Public procedures"

    <Description("Sets the parent form and the location of ResizeForm.")> _
    Public Sub LoadMe(ByVal ParentForm As Form)
        ' Assigning the WithEvents field hooks the new form's move, resize and visibility events
        ' before the pop-up is placed.
        myParentForm = ParentForm
        SetLocation()
    End Sub

    <Description("Sets the parent form and the location of ResizeForm.")> _
    Public Sub LoadMe(ByVal ParentForm As Form, ByVal MaxWidthOffset As Integer, ByVal MaxHeightOffset As Integer)
        myParentForm = ParentForm
        ' Both offsets are taken as given; -1 leaves that side unlimited.
        _MaxWidthOffset = MaxWidthOffset
        _MaxHeightOffset = MaxHeightOffset
        SetLocation()
    End Sub

    <Description("Sets the parent form and the location of ResizeForm.")> _
    Public Sub LoadMe(ByVal ParentUserControl As UserControl)
        ' The owner is the form hosting the given UserControl; if it is not on a form yet,
        ' myParentForm becomes Nothing and no parent events are received.
        myParentForm = ParentUserControl.ParentForm
        SetLocation()
    End Sub

    <Description("Sets the parent form and the location of ResizeForm.")> _
    Public Sub LoadMe(ByVal ParentUserControl As UserControl, ByVal MaxWidthOffset As Integer, ByVal MaxHeightOffset As Integer)
        myParentForm = ParentUserControl.ParentForm
        _MaxWidthOffset = MaxWidthOffset
        _MaxHeightOffset = MaxHeightOffset
        SetLocation()
    End Sub

#End Region

#Region "Overloaded Procedures"

    Private Sub MyBase_Disposed() Handles MyBase.Disposed
        ' Any exception while disposing the pop-up is swallowed so disposal of this control
        ' continues.
        Try
            myDropDownForm.Dispose()
        Catch ex As Exception
            'Do Nothing
        End Try
        ' Detaches the parent form's handlers, which would otherwise reach this disposed control.
        myParentForm = Nothing
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Me.SuspendLayout()
        ' Every repaint re-pins the pop-up to the top-left of this control's display rectangle in
        ' screen coordinates and re-lays out the dock.
        Dim tempRect As Rectangle = Me.RectangleToScreen(Me.DisplayRectangle)
        myDropDownForm.Location = New Point(tempRect.X, tempRect.Y)
        RelocateSizingGrip()
        Me.ResumeLayout(True)
        MyBase.OnPaint(e)
    End Sub

#End Region

#Region "Events"

    Private Sub SetLocation()
        ' While the pop-up is showing, nothing is moved or resized, so Show on a visible pop-up
        ' changes nothing.
        If myDropDownForm.Visible Then Exit Sub
        Me.SuspendLayout()
        Dim componentCtl As Control
        ' Iterates over a copy because each child is removed from Me.Controls inside the loop;
        ' each one moves into the pop-up's ComponentPanel.
        For Each componentCtl In New ArrayList(Me.Controls)
            Me.Controls.Remove(componentCtl)
            ComponentPanel.Controls.Add(componentCtl)
        Next
        Dim tempRect As Rectangle = Me.RectangleToScreen(Me.DisplayRectangle)
        myDropDownForm.Location = New Point(tempRect.X, tempRect.Y)
        ' The default size is the control's size now and any earlier dragged size is dropped, so
        ' the pop-up opens at exactly the control's footprint.
        DefaultDropDownSize = Me.Size
        OffsetSize = DefaultDropDownSize
        myDropDownForm.Size = OffsetSize
        CloseButton.Visible = _CloseButtonVisible
        RelocateSizingGrip()
        Me.ResumeLayout(True)
    End Sub

    Public Sub SetMaxOffsetSize(ByVal ComponentWidth As Integer, ByVal ComponentHeight As Integer, Optional ByVal ScrollbarWidth As Integer = 0)
        ' Example: ComponentWidth 300, ScrollbarWidth 17 and a 200 wide control give 117, so
        ' dragging stops at 317; a component narrower than the control gives 0, not a negative
        ' offset.
        If ComponentWidth + ScrollbarWidth - Me.Width < 0 Then
            MaxWidthOffset = 0
        Else
            MaxWidthOffset = ComponentWidth + ScrollbarWidth - Me.Width
        End If


        ' The dock height is added because the dock takes room from ComponentPanel;
        ' ComponentHeight 250, dock 17 and control height 150 give 117.
        If ComponentHeight + BottomDockHeight - Me.Height < 0 Then
            MaxHeightOffset = 0
        Else
            MaxHeightOffset = ComponentHeight - Me.Height + BottomDockHeight
        End If
    End Sub

    Private Sub RelocateSizingGrip()
        DropDownFormPanel.Size = myDropDownForm.Size
        ' Example for a 200 by 150 pop-up: the dock top is 150 - 14 - 5 = 131 and its width 198,
        ' the grip sits at 184, SelectButton at 168, CloseButton at 154, the text box is 152 wide
        ' and ComponentPanel is 200 by 131.
        BottomDock.Top = DropDownFormPanel.Height - mySizingGrip.Height - 5
        BottomDock.Width = DropDownFormPanel.Width - 2
        mySizingGrip.Top = 0
        mySizingGrip.Left = BottomDock.Width - mySizingGrip.Width
        SelectButton.Top = 0
        SelectButton.Left = BottomDock.Width - mySizingGrip.Width - SelectButton.Width - 2
        CloseButton.Top = 0
        CloseButton.Left = BottomDock.Width - mySizingGrip.Width - SelectButton.Width - CloseButton.Width - 2
        InfoDisplayer.Top = 0
        InfoDisplayer.Left = BottomDock.Left
        InfoDisplayer.Width = CloseButton.Left - 2
        ComponentPanel.Width = DropDownFormPanel.Width
        ComponentPanel.Height = BottomDock.Top
    End Sub

    Public Overloads Sub Hide()
        ' Only the pop-up is hidden; unlike CloseButton, the hosted controls stay in
        ' ComponentPanel.
        If myDropDownForm.Visible = True Then
            myDropDownForm.Hide()
        End If
    End Sub
    Public Overloads Sub Show()
        SetLocation()
        If myDropDownForm.Visible = False Then
            ' Showing with the parent as owner keeps the pop-up in front of that form and
            ' minimizes it with the owner.
            myDropDownForm.Show(myParentForm)
        End If
    End Sub

    Private Sub myParentForm_LocationChanged() Handles myParentForm.Resize, myParentForm.LocationChanged
        ' Keeps the pop-up pinned over the control whenever the parent form moves or resizes,
        ' whether the pop-up is shown or hidden.
        If IsNothing(myDropDownForm) = False Then
            Me.SuspendLayout()
            Dim tempRect As Rectangle = Me.RectangleToScreen(Me.DisplayRectangle)
            myDropDownForm.Location = New Point(tempRect.X, tempRect.Y)
            Me.ResumeLayout(True)
        End If
    End Sub

    Private Sub myParentForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myParentForm.VisibleChanged
        ' Mirrors the parent's visibility onto this control, not onto the pop-up.
        Me.Visible = myParentForm.Visible
    End Sub

    Private Sub mySizingGrip_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' The grab point within the grip, so the corner follows the pointer from where it was
        ' pressed.
        ResizeOffset = New Point(e.X, e.Y)
    End Sub

    Private Sub mySizingGrip_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Exit Sub
        ' The pop-up grows from its default size by at most the offsets; -1 leaves a side
        ' unlimited.
        Dim newWidth As Integer = Math.Max(DefaultDropDownSize.Width, myDropDownForm.Width + e.X - ResizeOffset.X)
        Dim newHeight As Integer = Math.Max(DefaultDropDownSize.Height, myDropDownForm.Height + e.Y - ResizeOffset.Y)
        If _MaxWidthOffset <> -1 Then newWidth = Math.Min(newWidth, DefaultDropDownSize.Width + _MaxWidthOffset)
        If _MaxHeightOffset <> -1 Then newHeight = Math.Min(newHeight, DefaultDropDownSize.Height + _MaxHeightOffset)
        OffsetSize = New Size(newWidth, newHeight)
        myDropDownForm.Size = OffsetSize
        ' Marks the size as dragged so the next SelectButton click returns to the default.
        SizeIsDefault = False
        RelocateSizingGrip()
    End Sub

    Private Sub SelectButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectButton.Click
        ' Right after SetLocation both sizes are equal, so a click changes nothing visible until
        ' the grip has been dragged.
        If SizeIsDefault Then
            myDropDownForm.Size = OffsetSize
            SizeIsDefault = False
        Else
            myDropDownForm.Size = DefaultDropDownSize
            SizeIsDefault = True
        End If
        RelocateSizingGrip()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Dim componentCtl As Control
        ' Returns every hosted child from ComponentPanel to this control, iterating a copy as
        ' SetLocation does, before hiding the pop-up.
        For Each componentCtl In New ArrayList(ComponentPanel.Controls)
            ComponentPanel.Controls.Remove(componentCtl)
            Me.Controls.Add(componentCtl)
        Next
        myDropDownForm.Hide()
    End Sub


#End Region

#Region "Public ReSize methods"

    Public Sub ResizeToDefault()
        ' OffsetSize is left alone, so SelectButton can still bring back the dragged size.
        myDropDownForm.Size = DefaultDropDownSize
        SizeIsDefault = True
        RelocateSizingGrip()
    End Sub

    Public Sub ResizeDefaultWidth(ByVal Width As Integer)
        ' The pop-up takes the given width, while the stored default and offset sizes are reset to
        ' this control's own size.
        myDropDownForm.Width = Width
        SizeIsDefault = True
        DefaultDropDownSize = Me.Size
        OffsetSize = DefaultDropDownSize
        RelocateSizingGrip()
    End Sub

    Public Sub ResizeDefaultHeight(ByVal Height As Integer)
        ' As with ResizeDefaultWidth, only the pop-up's height takes the value; later drags and
        ' SelectButton work from the control's current size.
        myDropDownForm.Height = Height
        SizeIsDefault = True
        DefaultDropDownSize = Me.Size
        OffsetSize = DefaultDropDownSize
        RelocateSizingGrip()
    End Sub

#End Region

End Class
#End Region
