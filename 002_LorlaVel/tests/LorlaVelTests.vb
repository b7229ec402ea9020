Imports System.ComponentModel
Imports LorlaVel

''' <summary>
''' Covers the address text box and combo box: digits are padded to a width chosen by switch type,
''' and typed text is checked on validation, with a message shown when it is refused.
''' </summary>
Public Class AddressTests

    <Fact>
    Public Sub AddressTextboxPadsBySwitchTypeAndChecksTheRange()
        Dim box As New AddressTextbox(Enumerations.Switches.LCD64X32, Enumerations.MinimumAllowableAddresses.One)
        ' Lower-case input comes back upper-case and zero-padded, so "b" becomes "0B" for a
        ' two-digit type.
        box.Address = "b"
        Assert.Equal("0B", box.Address)
        ' 99 is not a member of Switches. Here the text box stops padding and keeps "B", unlike
        ' the combo box test below, which falls back to four digits.
        box.SwitchType = 99
        box.Address = "b"
        Assert.Equal("B", box.Address)
        box.SwitchType = Enumerations.Switches.OLED96X64C
        box.Address = "b"
        Assert.Equal("000B", box.Address)

        ' Limits are hex strings, so "20" means 32 as an upper bound.
        box.MaxAddress = "20"
        Dim check As New CancelEventArgs()
        ' With the minimum set to One, "0" passes validation but is raised to 1 and padded to
        ' "0001" for the four-digit OLED96X64C type.
        box.Text = "0"
        box.Me_Validating(box, check)
        Assert.False(check.Cancel)
        Assert.Equal("0001", box.Text)
        Using answerer As New DialogAnswerer()
            ' Hex 21 is 33, one above the maximum of 32, so validation cancels and one message box
            ' is answered.
            box.Text = "21"
            box.Me_Validating(box, check)
            Assert.True(check.Cancel)
            Assert.Equal({"Input Address Message"}, answerer.Captions)
            ' Text that is not hex, or too long for an address, is refused the same way.
            For Each entry As String In {"G1", "123456789"}
                ' The same event args are reused, so Cancel is reset before each entry; otherwise
                ' a True left from the last refusal would hide a pass.
                check.Cancel = False
                box.Text = entry
                box.Me_Validating(box, check)
                Assert.True(check.Cancel)
            Next
            ' One caption per refusal: the "21" case plus the two entries in the loop.
            Assert.Equal(3, answerer.Captions.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AddressComboBoxPadsBySwitchTypeAndTakesLimitsInEitherOrder()
        Dim combo As New AddressComboBox(Enumerations.Switches.LCD36X24, Enumerations.MinimumAllowableAddresses.Zero)
        combo.Address = "a"
        Assert.Equal("0A", combo.Address)
        ' An unknown switch type falls back to four digits, which sets the largest allowed address
        ' to "FFFF".
        combo.SwitchType = 99
        Assert.Equal(4, combo.NumberOfCharacters)
        Assert.Equal("FFFF", combo.MaxAllowableAddress)

        ' The minimum is set above the maximum on purpose. The test expects the pair to be read as
        ' the range 10 to FF, so "80" passes.
        combo.MinAddress = "FF"
        combo.MaxAddress = "10"
        Dim check As New CancelEventArgs()
        combo.Text = "80"
        combo.Me_Validating(combo, check)
        Assert.False(check.Cancel)
        Using answerer As New DialogAnswerer()
            ' "5" is below hex 10 and is refused. The text is still padded to four digits for the
            ' fallback type, giving "0005".
            combo.Text = "5"
            combo.Me_Validating(combo, check)
            Assert.True(check.Cancel)
            Assert.Equal("0005", combo.Text)
            Assert.Single(answerer.Captions)
            ' A digit key with Shift held gives a sign that is not hex.
            check.Cancel = False
            ' The "%" is not a hex digit, so this entry is refused.
            combo.Text = "8%"
            combo.Me_Validating(combo, check)
            Assert.True(check.Cancel)
            Assert.Equal(2, answerer.Captions.Count)
        End Using
    End Sub

    <Fact>
    Public Sub FillAddressArrayFillsTheComboAndRefusesReversedBounds()
        ' With only a start given, the array runs from 0 up to the type's largest address: 00 to
        ' FF, which is 256 two-digit entries.
        Dim oneByte As String() = AddressComboBox.FillAddressArray(0, Enumerations.Switches.LCD36X24)
        Assert.Equal(256, oneByte.Length)
        Assert.Equal("FF", oneByte.Last())

        Dim combo As New AddressComboBox(Enumerations.Switches.OLED64X48, Enumerations.MinimumAllowableAddresses.One)
        ' The arguments after the array are the index to select and the minimum and maximum. Index
        ' 1 picks "0002", and the limits are stored exactly as passed, without padding.
        AddressComboBox.FillComboBox(combo, AddressComboBox.FillAddressArray(1, 3, Enumerations.Switches.OLED64X48), 1, "2", "3")
        Assert.Equal({"0001", "0002", "0003"}, combo.Items.Cast(Of String)())
        Assert.Equal("0002", combo.SelectedItem)
        Assert.Equal("2", combo.MinAddress)
        Assert.Equal("3", combo.MaxAddress)

        Dim reported As New List(Of Integer)
        Dim handler As AddressComboBox.MinMoreThanMaxEventHandler = Sub(min, max) reported.AddRange({min, max})
        ' MinMoreThanMax is a shared event, so the handler is removed in Finally. This keeps it
        ' from collecting reports raised by other tests.
        AddHandler AddressComboBox.MinMoreThanMax, handler
        Try
            ' A start of 5 above an end of 2 raises the event with (5, 2). The combo keeps the
            ' three items from the earlier fill.
            AddressComboBox.FillComboBox(combo, AddressComboBox.FillAddressArray(5, 2, Enumerations.Switches.OLED64X48), 0)
        Finally
            RemoveHandler AddressComboBox.MinMoreThanMax, handler
        End Try
        Assert.Equal({5, 2}, reported)
        Assert.Equal(3, combo.Items.Count)
    End Sub
End Class

Public Class SwitchPictureTests

    <Fact>
    Public Sub SwitchTypeComboboxGivesTheSwitchTypeOfTheSelection()
        ' After InitializeComboBox there are six entries, and the default selection maps to
        ' LCD36X24. Entry 4 is OLED96X64, shown as "MONO 96x64".
        Dim combo As New SwitchTypeCombobox()
        combo.InitializeComboBox()
        Assert.Equal(6, combo.Items.Count)
        Assert.Equal(Enumerations.Switches.LCD36X24, combo.SwitchType)
        combo.SelectedIndex = 4
        Assert.Equal(Enumerations.Switches.OLED96X64, combo.SwitchType)
        Assert.Equal("MONO 96x64", combo.SwitchTypeText)
    End Sub

    <Fact>
    Public Sub SmartSwitchLaysTheSourceImageOnTheFaceOfItsType()
        Dim source As New Bitmap(4, 4)
        Using g As Graphics = Graphics.FromImage(source)
            g.Clear(Color.Red)
        End Using
        Dim smart As New SmartSwitch()
        smart.SourceImage = source
        ' The 4x4 red source appears at (10,8) and (13,11) but not at (9,8). So on the LCD36X24
        ' face it covers x 10 to 13 and y 8 to 11.
        smart.SwitchType = Enumerations.Switches.LCD36X24
        Dim face As Bitmap = CType(smart.Image, Bitmap)
        Assert.Equal(Color.Red.ToArgb(), face.GetPixel(10, 8).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), face.GetPixel(13, 11).ToArgb())
        Assert.NotEqual(Color.Red.ToArgb(), face.GetPixel(9, 8).ToArgb())
        ' The corner colour of the face in its released state, kept to compare against the pressed
        ' state.
        Dim upColor As Integer = face.GetPixel(0, 0).ToArgb()

        ' Pressing redraws the face: the source stays at the same spot while the corner colour
        ' changes.
        Raise(smart, "OnMouseDown", LeftButton(1, 1))
        Dim pressed As Bitmap = CType(smart.Image, Bitmap)
        Assert.Equal(Color.Red.ToArgb(), pressed.GetPixel(10, 8).ToArgb())
        Assert.NotEqual(upColor, pressed.GetPixel(0, 0).ToArgb())

        smart.SwitchType = Enumerations.Switches.LCD64X32
        Assert.True(smart.Image.Width > face.Width)

        ' The picture box's image replaces SourceImage only while ImageFromPictureBox is True.
        Dim blue As New Bitmap(4, 4)
        Using g As Graphics = Graphics.FromImage(blue)
            g.Clear(Color.Blue)
        End Using
        smart.SourcePictureBox = New PictureBox With {.Image = blue}
        smart.ImageFromPictureBox = True
        Raise(smart, "OnMouseDown", LeftButton(1, 1))
        Assert.Equal(Color.Blue.ToArgb(), CType(smart.Image, Bitmap).GetPixel(10, 8).ToArgb())
        smart.SourceImage = source
        smart.ImageFromPictureBox = False
        Raise(smart, "OnMouseDown", LeftButton(1, 1))
        Assert.Equal(Color.Red.ToArgb(), CType(smart.Image, Bitmap).GetPixel(10, 8).ToArgb())
    End Sub

    <Fact>
    Public Sub SwitchImageDisplayerCentresSmallImagesAndStretchesLargeOnes()
        ' The displayer is anchored at (100,100) with a 98x66 frame. A smaller image is centred in
        ' that frame: 20x10 goes to (100+(98-20)/2, 100+(66-10)/2) = (139,128).
        Dim displayer As New SwitchImageDisplayer()
        Dim host As New Panel()
        host.Controls.Add(displayer)
        host.CreateControl()
        displayer.Location = New Point(100, 100)
        displayer.Image = New Bitmap(20, 10)
        Assert.Equal(PictureBoxSizeMode.AutoSize, displayer.SizeMode)
        Assert.Equal(New Size(20, 10), displayer.Size)
        Assert.Equal(New Point(139, 128), displayer.Location)

        ' Centring is measured from the first anchor, not from the last position: 60x40 gives
        ' (119,113).
        displayer.Image = New Bitmap(60, 40)
        Assert.Equal(PictureBoxSizeMode.AutoSize, displayer.SizeMode)
        Assert.Equal(New Size(60, 40), displayer.Size)
        Assert.Equal(New Point(119, 113), displayer.Location)

        ' An image larger than the frame is stretched to 98x66 at the anchor itself.
        displayer.Image = New Bitmap(200, 100)
        Assert.Equal(PictureBoxSizeMode.StretchImage, displayer.SizeMode)
        Assert.Equal(New Size(98, 66), displayer.Size)
        Assert.Equal(New Point(100, 100), displayer.Location)
    End Sub
End Class

Public Class PainterAndPopUpTests

    <Fact>
    Public Sub FreeHandPainterDrawsAStrokeFromDownToUpAndClears()
        Dim painter As New FreeHandPainter(100, 60)
        painter.PenSize = 6
        ' A move before any press draws nothing, so (20,40) stays white.
        Raise(painter, "OnMouseMove", LeftButton(20, 40))
        Raise(painter, "OnMouseDown", LeftButton(10, 10))
        Raise(painter, "OnMouseMove", LeftButton(30, 10))
        Raise(painter, "OnMouseMove", LeftButton(50, 10))
        Raise(painter, "OnMouseUp", LeftButton(50, 10))
        ' A move after release draws nothing, so only the stroke from (10,10) to (50,10) is black.
        Raise(painter, "OnMouseMove", LeftButton(50, 50))

        Dim shot As New Bitmap(100, 60)
        painter.DrawToBitmap(shot, New Rectangle(0, 0, 100, 60))
        Assert.Equal(Color.Black.ToArgb(), shot.GetPixel(30, 10).ToArgb())
        Assert.Equal(Color.Black.ToArgb(), shot.GetPixel(50, 10).ToArgb())
        Assert.Equal(Color.White.ToArgb(), shot.GetPixel(20, 40).ToArgb())
        Assert.Equal(Color.White.ToArgb(), shot.GetPixel(50, 50).ToArgb())

        ' Clear brings the canvas back to white.
        painter.Clear()
        painter.DrawToBitmap(shot, New Rectangle(0, 0, 100, 60))
        Assert.Equal(Color.White.ToArgb(), shot.GetPixel(50, 10).ToArgb())
    End Sub

    <Fact>
    Public Sub ResizeFormHostsItsControlInAPopUpThatTheGripResizesWithinTheOffsets()
        Using owner As New Form()
            Dim resizer As New ResizeForm()
            resizer.Size = New Size(200, 120)
            Dim hosted As New ListBox()
            resizer.Controls.Add(hosted)
            owner.Controls.Add(resizer)
            owner.Show()
            ' The test expects 50 to cap how far the width can grow. With -1 passed, the 40-pixel
            ' height change below is taken in full.
            resizer.LoadMe(owner, 50, -1)
            resizer.CloseButtonVisible = True
            ' Read back while the pop-up is still hidden.
            Assert.True(resizer.CloseButtonVisible)
            ' Showing moves the hosted control into a panel on a separate pop-up form, sized like
            ' the resizer.
            resizer.Show()

            Dim componentPanel As Control = hosted.Parent
            Assert.NotSame(resizer, componentPanel)
            Dim popUp As Form = componentPanel.FindForm()
            Assert.NotSame(owner, popUp)
            Assert.True(popUp.Visible)
            Assert.Equal(New Size(200, 120), popUp.Size)

            ' The dock is the panel's other sibling. It holds the grip label and the close button.
            Dim bottomDock As Control = componentPanel.Parent.Controls.Cast(Of Control)().First(Function(c) c IsNot componentPanel)
            Dim grip As Control = bottomDock.Controls.OfType(Of Label)().Single()
            Raise(grip, "OnMouseDown", LeftButton(4, 4))
            ' A drag of (300,40) grows the pop-up only to 250x160, since the width gain stops at
            ' 50.
            Raise(grip, "OnMouseMove", LeftButton(304, 44))
            Assert.Equal(New Size(250, 160), popUp.Size)
            ' Dragging far back does not shrink the pop-up below its starting 200x120.
            Raise(grip, "OnMouseMove", LeftButton(-400, -400))
            Assert.Equal(New Size(200, 120), popUp.Size)

            Dim closeButton As Control = bottomDock.Controls.OfType(Of Button)().First()
            ' Clicking close returns the hosted control to the resizer and hides the pop-up.
            Raise(closeButton, "OnClick", EventArgs.Empty)
            Assert.Same(resizer, hosted.Parent)
            Assert.False(popUp.Visible)
        End Using
    End Sub
End Class
