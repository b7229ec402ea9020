''' <summary>
''' This only deals with a 1 or 2 byte address depending on the switchtype.
''' Could be a half byte type but would have to change this code.
''' </summary>
''' <remarks></remarks>
<System.Drawing.ToolboxBitmapAttribute(GetType(AddressTextbox), "AddressTextbox.bmp")> _
<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.Description("A textbox that only accepts an ASCII hex address input in either a one or two byte format depending on the switch type.")> _
<System.ComponentModel.DisplayName("Address Textbox")> _
Public Class AddressTextbox
    Inherits System.Windows.Forms.TextBox

#Region "Mybase"
    ''<summary>
    ''Number of characters for this switch: HalfByte, OneByte or TwoByte. 
    ''Use enum Enumeration.NumOfCharacters value in code. 
    ''For the text property returned ONLY!
    ''</summary>
    <System.ComponentModel.Category("Address Settings")> _
    <System.ComponentModel.Description("Number of characters allowed by switch type. One byte or two. ReadOnly")> _
    Public ReadOnly Property NumberOfCharacters() As Integer
        Get
            ' Hex digits in the address: 2 for LCD types, 4 for OLED types, and 1 for any other
            ' value including 0.
            Return _numChar
        End Get
    End Property

    ''<summary>
    ''Maximum address available for this switch: OneByteMaxAddress or TwoByteMaxAddress. 
    ''Use enum Enumeration.MaximumAllowableAddresses value in code.
    ''For the text property returned ONLY! Hex not decimal
    ''</summary>
    <System.ComponentModel.Category("Address Settings")> _
    <System.ComponentModel.Description("Maximum number of addresses allowed by switch type. One byte or two. ReadOnly")> _
    Public ReadOnly Property MaxAllowableAddress() As String
        Get
            ' Hex gives uppercase digits without padding, e.g. 15 gives "F" and 255 gives "FF".
            Return Hex(_maxAllowableAddSize)
        End Get
    End Property

    ''<summary>
    ''Maximum address size for this switch set by user: OneByteMaxAddress or TwoByteMaxAddress. 
    ''Use enum Enumeration.MaximumAllowableAddresses value in code.
    ''For the text property returned ONLY! Hex not decimal
    ''</summary>
    <System.ComponentModel.Category("Address Settings")> _
    <System.ComponentModel.Description("Maximum number of addresses allowed by switch type. One byte or two.")> _
    Public Property MaxAddress() As String
        Get
            Return Hex(_maxAddSize)
        End Get
        Set(ByVal Value As String)
            ' Value is read as hex and is not checked against MaxAllowableAddress. A later
            ' SwitchType assignment overwrites it.
            _maxAddSize = System.Convert.ToInt32(Value, 16)
        End Set
    End Property

    ''<summary>
    ''Current switch type. Use enum Enumerations.switches value in code
    ''</summary>
    <System.ComponentModel.Category("Address Settings")> _
    <System.ComponentModel.Description("The current switch type. AddressTextbox needs this value to work.")> _
    Public Property SwitchType() As Integer
        Get
            Return _switchType
        End Get
        Set(ByVal Value As Integer)
            _switchType = Value
            ' This resets MaxAddress and MinAddress, so assign SwitchType before either of them.
            ' MaxLength catches up on the next enter or click.
            AddressTextSize(_switchType)
        End Set
    End Property

    ''<summary>
    ''Minimum address available for this switch: 0 or 1.
    ''Use enum Enumerations.MinimumAllowableAddresses value in code.
    ''</summary>
    <System.ComponentModel.Category("Address Settings")> _
    <System.ComponentModel.Description("Sets the minimum address to 0 or 1.")> _
    Public Property MinimumAllowableAddress() As Enumerations.MinimumAllowableAddresses
        Get
            Return _MinimumAllowableAddresses
        End Get
        Set(ByVal Value As Enumerations.MinimumAllowableAddresses)
            ' Only stored here; MinAddress takes it at the next SwitchType assignment.
            _MinimumAllowableAddresses = Value
        End Set
    End Property

    ''<summary>
    ''Minimum address size for this switch set by user: 0 or 1.
    ''Use enum Enumeration.MinimumAllowableAddresses value in code.
    ''For the text property returned ONLY! Hex not decimal
    ''</summary>
    <System.ComponentModel.Category("Address Settings")> _
    <System.ComponentModel.Description("Minimum number of addresses set by user. One byte or two.")> _
    Public Property MinAddress() As String
        Get
            Return Hex(_minAddSize)
        End Get
        Set(ByVal Value As String)
            ' Read as hex, and overwritten by a later SwitchType assignment.
            _minAddSize = System.Convert.ToInt32(Value, 16)
        End Set
    End Property

    ''<summary>
    ''Can always get/set the Address to the address to set in the textbox.
    ''</summary>
    <System.ComponentModel.Category("Address Settings")> _
    <System.ComponentModel.Description("Gets or sets my Address.")> _
    Public Property Address() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            ' Nothing is treated as empty and pads to all zeros.
            If (IsNothing(Value)) Then
                Value = String.Empty
            End If
            ' e.g. "b" gives "0B" on an LCD switch. Longer text is not cut.
            Me.Text = Value.PadLeft(_numChar, "0"c).ToUpper
        End Set
    End Property

    ''' <summary>
    ''' All three widths occur in this control; 1 is used for switch values outside the list.
    ''' </summary>
    Private _numChar As Integer                         '1, 2 or 4
    Private _maxAddSize As Integer                      'given max size
    Private _maxAllowableAddSize As Integer             'Maxiumum allowed address size for this switch
    Private _switchType As Integer
    Private _myAddress As Boolean
    Private _minAddSize As Integer                      'given min size
    Private _MinimumAllowableAddresses As Enumerations.MinimumAllowableAddresses
#End Region

    <System.ComponentModel.Description("Make a new AddressTextbox with input for switchtype and minimum address could be 0 or 1.")> _
    Public Sub New(ByVal SwitchType As Integer, ByVal minAdrs As Enumerations.MinimumAllowableAddresses)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        _switchType = SwitchType
        _MinimumAllowableAddresses = minAdrs
        AddressTextSize(_switchType)
        'Initial Values
        Me.Width = 40
        Me.Height = 20
        Me.TextAlign = HorizontalAlignment.Center
    End Sub


    ''' <summary>
    ''' Switch type stays 0, so validation empties and accepts the text until SwitchType is set.
    ''' MaxLength 4 holds until the control is entered.
    ''' </summary>
    <System.ComponentModel.Description("Make a new AddressTextbox where the switchtype is already known and min address is set to 1.")> _
    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.MaxLength = Enumerations.NumOfCharacters.TwoByte
        _MinimumAllowableAddresses = Enumerations.MinimumAllowableAddresses.One
        'Initial Values
        Me.Width = 40
        Me.Height = 20
        Me.TextAlign = HorizontalAlignment.Center
    End Sub

    ''' <summary>
    ''' If this address not good change focus back to this control.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub Me_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        ' Cancel keeps focus here until the address passes.
        If Not (ValidateAddress()) Then
            e.Cancel = True
        End If
    End Sub

    ''See if this address is in range for current switch type
    Private Function ValidateAddress() As Boolean

        ' Switch type 0 means no address, so the text is emptied and accepted.
        If _switchType = 0 Then
            'Address cleared
            Me.Text = ""
            Return True
        End If

        ' Padding makes an empty box read as zero, e.g. "" becomes "00".
        Me.Text = Text.PadLeft(_numChar, "0"c).ToUpper
        ' Text that is not hex or too long for an Integer reads as -1, which fails the range
        ' test below.
        Dim EnteredAddress As Integer
        If Not Integer.TryParse(Me.Text, Globalization.NumberStyles.HexNumber, Nothing, EnteredAddress) Then EnteredAddress = -1
        ' With a minimum of One, zero is shown to the user as 1 before the range test.
        If (_MinimumAllowableAddresses = Enumerations.MinimumAllowableAddresses.One And _
                                        EnteredAddress = 0) Then
            'Check for later, so if 0 then change to 1 for check and for user.
            Me.Text = "1".PadLeft(_numChar, "0"c).ToUpper
            EnteredAddress = 1
        End If

        'See if given max or min is less than address.
        Dim Max As Integer = _maxAddSize
        Dim Min As Integer = _minAddSize
        ' Limits set in either order still form an inclusive range.
        If _maxAddSize < _minAddSize Then
            'Swap the max and min for the test
            Max = _minAddSize
            Min = _maxAddSize
        End If

        If (EnteredAddress > Max Or _
            EnteredAddress < Min) Then
            Dim minAdd As String
            ' The message shows the limits in the order they were set, padded to the address
            ' width.
            minAdd = Hex(_minAddSize).PadLeft(_numChar, "0"c).ToUpper
            Dim maxAdd As String
            maxAdd = Hex(_maxAddSize).PadLeft(_numChar, "0"c).ToUpper
            MessageBox.Show("Address must be between " + minAdd + " and " + maxAdd + ".", "Input Address Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Make the key value uppercase.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        MyBase.OnKeyPress(e)

        ' Handlers raised by MyBase see the key as typed; only the inserted character is
        ' uppercased.
        e.KeyChar = Char.ToUpper(e.KeyChar)

    End Sub

    ''' <summary>
    ''' Verify the max size for this AddressTextbox.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        ' Reaching the control by keyboard applies the width set by SwitchType, which does not
        ' touch MaxLength.
        Me.MaxLength = _numChar
    End Sub

    ''' <summary>
    ''' Let the key value be only 0..9, a..f
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        Dim ret As Boolean

        ' True suppresses the key, so only Back, Delete, D0 to D9 and A to F pass. Back and Delete
        ' stay above the range below D0 because Select Case takes the first match.
        Select Case e.KeyValue
            'Deal with these first
            Case System.Windows.Forms.Keys.Back     'Backspace
                ret = False
            Case System.Windows.Forms.Keys.Delete   'Delete
                ret = False
            Case Is <= System.Windows.Forms.Keys.D0 - 1    '0..9
                ret = True
            Case System.Windows.Forms.Keys.D9 + 1 To _
                System.Windows.Forms.Keys.A - 1            ':;<=>?@
                ret = True
            Case Is >= System.Windows.Forms.Keys.G         'a..z
                ret = True
            Case Else
                ret = False
        End Select

        e.SuppressKeyPress = ret

    End Sub

    ''' <summary>
    ''' Verify the max size for this AddressTextbox when user has clicked somewhere on this textbox.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Clicking into the box applies the width too.
        Me.MaxLength = _numChar
    End Sub

    ''' <summary>
    ''' Get the number of characters and the MaxAddressSize for the switchtype.
    ''' Also set the Min size.
    ''' </summary>
    ''' <param name="switchtype"></param>
    ''' <remarks>numChar and maxaddressSize are private class variables.
    ''' minAddressSize is public class property. For the ValidateAddress method.</remarks>
    <System.ComponentModel.Description("Get the number of characters and max address size based on the current switch type.")> _
    Private Sub AddressTextSize(ByVal switchtype As Integer)

        ' Unlike AddressComboBox, unlisted values here give one digit up to F.
        Select Case switchtype
            Case Enumerations.Switches.LCD36X24
                _numChar = Enumerations.NumOfCharacters.OneByte
                _maxAllowableAddSize = Enumerations.MaximumAllowableAddresses.OneByte
            Case Enumerations.Switches.LCD64X32
                _numChar = Enumerations.NumOfCharacters.OneByte
                _maxAllowableAddSize = Enumerations.MaximumAllowableAddresses.OneByte
            Case Enumerations.Switches.OLED52X36
                _numChar = Enumerations.NumOfCharacters.TwoByte
                _maxAllowableAddSize = Enumerations.MaximumAllowableAddresses.TwoByte
            Case Enumerations.Switches.OLED64X48
                _numChar = Enumerations.NumOfCharacters.TwoByte
                _maxAllowableAddSize = Enumerations.MaximumAllowableAddresses.TwoByte
            Case Enumerations.Switches.OLED96X64
                _numChar = Enumerations.NumOfCharacters.TwoByte
                _maxAllowableAddSize = Enumerations.MaximumAllowableAddresses.TwoByte
            Case Enumerations.Switches.OLED96X64C
                _numChar = Enumerations.NumOfCharacters.TwoByte
                _maxAllowableAddSize = Enumerations.MaximumAllowableAddresses.TwoByte
            Case Else
                _numChar = Enumerations.NumOfCharacters.HalfByte
                _maxAllowableAddSize = Enumerations.MaximumAllowableAddresses.HalfByte
        End Select

        ' Any MaxAddress or MinAddress set earlier is discarded here.
        _maxAddSize = _maxAllowableAddSize
        _minAddSize = _MinimumAllowableAddresses

    End Sub

    ''' <summary>
    ''' Fills textbox with all zeros.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Fills textbox with all zeros.")> _
        Public Sub FillWithZeros()

        ' e.g. "0", "00" or "0000", depending on the width.
        Me.Text = "0".PadLeft(_numChar, "0"c).ToUpper

    End Sub

    ''' <summary>
    ''' Fills textbox with only a one.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Fills textbox with zeros and a one.")> _
        Public Sub AddressOne()
            ' e.g. "1", "01" or "0001", depending on the width.
            Me.Text = "1".PadLeft(_numChar, "0"c).ToUpper
        End Sub

End Class
