''' <summary>
''' The LorlaVel example: one form that places each control of the library and sets it going.
''' </summary>
Public Class ExampleForm
    Inherits Form

    Private painter As New FreeHandPainter(200, 120)
    Private resizer As New ResizeForm()
    Private picture As New Bitmap(36, 24)
    Private displayer As New SwitchImageDisplayer()

    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New ExampleForm())
    End Sub

    Public Sub New()
        Text = "LorlaVel example"
        ClientSize = New Size(560, 400)

        Dim address As New AddressTextbox(Enumerations.Switches.LCD64X32, Enumerations.MinimumAllowableAddresses.One)
        address.Location = New Point(10, 10)
        address.Address = "1"

        Dim addressCombo As New AddressComboBox(Enumerations.Switches.OLED96X64C, Enumerations.MinimumAllowableAddresses.One)
        addressCombo.Location = New Point(60, 10)
        AddressComboBox.FillComboBox(addressCombo, AddressComboBox.FillAddressArray(1, 32, Enumerations.Switches.OLED96X64C), 0)

        Dim switchTypes As New SwitchTypeCombobox()
        switchTypes.Location = New Point(130, 10)
        switchTypes.InitializeComboBox()

        ' A small picture for the switch face and the displayer: a black frame with a cross.
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(Color.White)
            g.DrawRectangle(Pens.Black, 0, 0, 35, 23)
            g.DrawLine(Pens.Black, 0, 0, 35, 23)
            g.DrawLine(Pens.Black, 0, 23, 35, 0)
        End Using

        Dim smartSwitch As New SmartSwitch()
        smartSwitch.Location = New Point(300, 10)
        smartSwitch.SourceImage = picture
        smartSwitch.SwitchType = Enumerations.Switches.LCD36X24

        displayer.Location = New Point(380, 10)

        painter.Location = New Point(10, 80)
        painter.PenSize = 4
        Dim clearButton As New Button()
        clearButton.Text = "Clear"
        clearButton.Location = New Point(10, 205)
        AddHandler clearButton.Click, Sub(sender, e) painter.Clear()

        resizer.Location = New Point(240, 80)
        resizer.Size = New Size(200, 120)
        Dim hosted As New ListBox()
        hosted.Items.AddRange(New Object() {"Hosted in the ResizeForm", "Drag the grip to resize"})
        hosted.Size = New Size(300, 200)
        resizer.Controls.Add(hosted)

        Dim logo As New BRANEDORLogoButton()
        logo.Location = New Point(10, 250)

        Controls.AddRange(New Control() {address, addressCombo, switchTypes, smartSwitch, displayer, painter, clearButton, resizer, logo})
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' The pop-up is placed in screen coordinates, so it is loaded once the form is on screen.
        ' Under Mono, the displayer's AutoSize takes the image's size only on a shown form.
        displayer.Image = picture
        resizer.CloseButtonVisible = True
        resizer.LoadMe(Me, 100, 80)
        resizer.Show()
    End Sub

End Class
