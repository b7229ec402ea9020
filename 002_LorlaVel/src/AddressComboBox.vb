''' <summary>
''' Drop-down for a hex switch address. Its width in hex digits and its upper limit follow
''' SwitchType, and its lower limit follows MinimumAllowableAddress. Entries are checked when the
''' control validates.
''' </summary>
<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.Description("A ComboBox that only accepts an ASCII hex address input in either a one or two byte format depending on the switch type.")> _
<System.ComponentModel.DisplayName("Address ComboBox")> _
<System.Drawing.ToolboxBitmap(GetType(AddressComboBox), "AddressComboBox.bmp")> _
Public Class AddressComboBox
    Inherits System.Windows.Forms.ComboBox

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
            ' Hex digits in the address: 2 for LCD types and 4 for all others. It stays 0 until
            ' SwitchType is assigned when the parameterless constructor was used.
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
            ' Hex gives uppercase digits without padding, e.g. 255 gives "FF" and 65535 gives
            ' "FFFF".
            Return Hex(_maxAllowableAddSize)
        End Get
    End Property

    ''<summary>
    ''Maximum address size for this switch set by user: OneByteMaxAddress or TwoByteMaxAddress. 
    ''Use enum Enumeration.MaximumAllowableAddresses value in code.
    ''For the text property returned ONLY! Hex not decimal
    ''</summary>
    <System.ComponentModel.Category("Address Settings")> _
    <System.ComponentModel.Description("Maximum number of addresses set by user. One byte or two.")> _
    Public Property MaxAddress() As String
        Get
            Return Hex(_maxAddSize)
        End Get
        Set(ByVal Value As String)
            ' Value is read as hex, e.g. "1F" gives 31. It is not checked against
            ' MaxAllowableAddress, and a later SwitchType assignment overwrites it.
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
            ' Applying the switch type resets MaxAddress to the switch maximum and MinAddress to
            ' MinimumAllowableAddress, so assign SwitchType before either of them. MaxLength is
            ' not changed here; it catches up on the next click.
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
            ' Only stored here; MinAddress picks it up at the next SwitchType assignment.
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
            ' Read as hex like MaxAddress, and also overwritten by a later SwitchType assignment.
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
            ' Nothing is treated as empty, which pads to all zeros, e.g. "0000".
            If (IsNothing(Value)) Then
                Value = String.Empty
            End If
            ' Padded to the switch width and uppercased, e.g. "a" gives "000A" on a two-byte
            ' switch. Longer text is not cut.
            Me.Text = Value.PadLeft(_numChar, "0"c).ToUpper
        End Set
    End Property


    ''' <summary>
    ''' In this control AddressTextSize sets only 2 or 4.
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
    Public Sub New(ByVal SwitchType As Integer, ByVal minAddress As Enumerations.MinimumAllowableAddresses)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        _switchType = SwitchType
        _MinimumAllowableAddresses = minAddress
        AddressTextSize(_switchType)

        Me.DrawMode = DrawMode.Normal
        Me.AutoCompleteMode = AutoCompleteMode.None
        ' Unsorted keeps the ascending order built by FillAddressArray, so item i holds address
        ' min + i.
        Me.Sorted = False

        Me.Width = 56
        Me.Height = 20

    End Sub

    ''' <summary>
    ''' Stores OLED64X48 without applying it, so the width and limits stay 0 until SwitchType is
    ''' assigned. MaxLength starts at 4 until the first click.
    ''' </summary>
    <System.ComponentModel.Description("Make a new AddressTextbox where the switchtype is already known and min address is set to 1.")> _
    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        _switchType = Enumerations.Switches.OLED64X48
        Me.MaxLength = Enumerations.NumOfCharacters.TwoByte
        _MinimumAllowableAddresses = Enumerations.MinimumAllowableAddresses.One

        Me.DrawMode = DrawMode.Normal
        Me.AutoCompleteMode = AutoCompleteMode.None
        Me.Sorted = False

        Me.Width = 56
        Me.Height = 20

    End Sub

    ''' <summary>
    ''' If this address not good change focus back to this control.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub Me_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        ' Cancel keeps focus here until the address passes, and the caret goes back to the start
        ' of the text.
        If Not (ValidateAddress()) Then
            e.Cancel = True
            Me.Select(0, 0)
        End If
    End Sub


    ''See if this address is in range for current switch type
    Private Function ValidateAddress() As Boolean

        ' Switch type 0 (UNKNOWN) means no address, so the text is emptied and accepted.
        If _switchType = 0 Then
            'Address cleared
            Me.Text = String.Empty
            Return True
        End If

        ' Short entries are padded first so an empty box reads as zero, e.g. "" becomes "0000" and
        ' parses to 0.
        Me.Text = Me.Text.PadLeft(_numChar, "0"c).ToUpper
        ' Text that is not hex or too long for an Integer, e.g. "8%" from a digit key with Shift
        ' held, reads as -1, which fails the range test below.
        Dim EnteredAddress As Integer
        If Not Integer.TryParse(Me.Text, Globalization.NumberStyles.HexNumber, Nothing, EnteredAddress) Then EnteredAddress = -1
        ' With a minimum of One, zero is replaced by 1 in the text the user sees, e.g. "00"
        ' becomes "01", before the range test.
        If (_MinimumAllowableAddresses = Enumerations.MinimumAllowableAddresses.One And _
                                        EnteredAddress = 0) Then
            'Check for later, so if 0 then change to 1 for check and for user.
            Me.Text = "1".PadLeft(_numChar, "0"c).ToUpper
            EnteredAddress = 1
        End If

        'See if given max or min is less than address.
        Dim Max As Integer = _maxAddSize
        Dim Min As Integer = _minAddSize
        ' Limits set in either order still give a range, e.g. MinAddress "FF" with MaxAddress "10"
        ' accepts 10 to FF.
        If _maxAddSize < _minAddSize Then
            'Swap the max and min for the test
            Max = _minAddSize
            Min = _maxAddSize
        End If

        ' Both bounds are inclusive.
        If (EnteredAddress > Max Or _
            EnteredAddress < Min) Then
            Dim minAdd As String
            ' The message shows the limits as set, padded to the address width, e.g. "0001" and
            ' "FFFF".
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

        ' MyBase runs first, so KeyPress handlers see the key as typed; only the character put
        ' into the text is uppercased.
        e.KeyChar = Char.ToUpper(e.KeyChar)

    End Sub


    ''' <summary>
    ''' Let the key value be only 0..9, a..f
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        Dim ret As Boolean

        ' True suppresses the key. Only Back, Delete, D0 to D9 and A to F pass; every other code
        ' below D0, between D9 and A, or from G up is suppressed. Select Case takes the first
        ' match, so Back and Delete must stay above the range below D0.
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
    ''' Verify the max size for this AddressTextbox.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' SwitchType does not set MaxLength, so it is brought in line here. MaxLength limits
        ' typing only, not Text set in code.
        Me.MaxLength = _numChar
        ' Selecting all lets a new address overwrite the old one.
        Me.SelectAll()
    End Sub


    ''' <summary>
    ''' Get the number of characters and the MaxAddressSize for the switchtype.
    ''' Also set the Min size.
    ''' </summary>
    ''' <param name="SwitchType"></param>
    ''' <remarks>numChar and maxaddressSize are private class variables.
    ''' minAddressSize is public class property. For the ValidateAddress method.</remarks>
    <System.ComponentModel.Description("Get the number of characters and max address size based on the current switch type.")> _
    Private Sub AddressTextSize(ByVal SwitchType As Integer)
        ' LCD switches take two hex digits up to FF. All others, including unlisted values, take
        ' four up to FFFF.
        Select Case SwitchType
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
                _numChar = Enumerations.NumOfCharacters.TwoByte
                _maxAllowableAddSize = Enumerations.MaximumAllowableAddresses.TwoByte
        End Select

        ' Any MaxAddress or MinAddress set earlier is discarded here.
        _maxAddSize = _maxAllowableAddSize
        ' MinimumAllowableAddresses values are the addresses themselves, 0 or 1.
        _minAddSize = _MinimumAllowableAddresses

    End Sub

    ''' <summary>
    ''' Fills textbox with all zeros.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Fills textbox with all zeros.")> _
    Public Sub FillWithZeros()

        ' e.g. "00" or "0000", depending on the switch width.
        Me.Text = "0".PadLeft(_numChar, "0"c).ToUpper

    End Sub


    ''' <summary>
    ''' Fills textbox with only one.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Fills textbox with zeros and a one.")> _
        Public Sub AddressOne()
            ' e.g. "01" or "0001", depending on the switch width.
            Me.Text = "1".PadLeft(_numChar, "0"c).ToUpper
        End Sub

    ''' <summary>
    ''' Fills a combobox with an array of addresses
    ''' </summary>
    ''' <param name="anAddressComboBox">Combobox to fill</param>
    ''' <param name="anAddressArray">Array to fill combobox with. Ie AddressComboBox.FillAddressArray()</param>
    ''' <param name="SelectedIndex">Update the selected item index in combobox.</param>
    ''' <param name="MinAddress">Minimum address in arry if array full of addresses</param>
    ''' <param name="MaxAddress">Maximum address in array if array full of addresses</param>
    ''' <remarks>Can call like this: AddressCombobox.FillComboBox(AddressCombobox1, AddressCombobox.FillAddressArray(0, 15, OLED96X64C), 0, "0", "f")
    ''' or AddressCombobox.FillComboBox(AddressCombobox1, AddressCombobox.FillAddressArray(0, OLED96X64C), 0)
    '''
    ''' This should only get called once a the beginning, so that user cannot add
    ''' or remove addressess without go through an application.</remarks>
    Public Shared Sub FillComboBox(ByVal anAddressComboBox As AddressComboBox, ByVal anAddressArray() As String, _
                                   ByVal SelectedIndex As Integer, _
                                   Optional ByVal MinAddress As String = "", Optional ByVal MaxAddress As String = "")
        ' A Nothing array, as FillAddressArray returns on bad input, leaves the items and limits
        ' unchanged.
        If IsNothing(anAddressArray) Then
            Exit Sub
        End If

        Application.DoEvents()

        ' Clearing drops the selection, so an out-of-range SelectedIndex leaves nothing selected.
        anAddressComboBox.Items.Clear()
        anAddressComboBox.Items.AddRange(anAddressArray)

        'Select the given item if it is in the list
        If ((SelectedIndex >= 0) And (SelectedIndex < anAddressComboBox.Items.Count)) Then
            anAddressComboBox.SelectedIndex = SelectedIndex
        End If

        ' Empty strings keep the current limits; any other value must be hex.
        If (MinAddress <> "") Then
            anAddressComboBox.MinAddress = MinAddress
        End If
        If (MaxAddress <> "") Then
            anAddressComboBox.MaxAddress = MaxAddress
        End If

    End Sub

    Public Delegate Sub MinMoreThanMaxEventHandler(ByVal min As Integer, ByVal max As Integer)
    ''' <summary>
    ''' This is a shared event: it is raised for every FillAddressArray call, not per control, and
    ''' handlers stay attached until removed.
    ''' </summary>
    Public Shared Event MinMoreThanMax As MinMoreThanMaxEventHandler

    ''' <summary>
    ''' Fills an array with addresses if given a minimum. Max will be assumed from switchtype. 
    ''' </summary>
    ''' <param name="min">Minimum address to start filling array with.</param>
    ''' <param name="switchtype">Image switchtype.</param>
    ''' <returns>Array filled with addresses starting with min and ending with max available
    ''' for this switchtype.</returns>
    ''' <remarks>Max address assume to be 2 Bytes unless an LCD switch.</remarks>
    Public Shared Function FillAddressArray(ByVal min As Integer, _
                                            ByVal switchtype As Integer) _
                                            As String()
        ' Every switch type that is not LCD gets FFFF here; the overload then rejects UNKNOWN.
        Dim Max As Integer = Enumerations.MaximumAllowableAddresses.TwoByte
        If (switchtype = Enumerations.Switches.LCD36X24 Or _
                            switchtype = Enumerations.Switches.LCD64X32) Then
            Max = Enumerations.MaximumAllowableAddresses.OneByte
        End If

        Return FillAddressArray(min, Max, switchtype)

    End Function

    ''' <summary>
    ''' Fills an array with addresses if given a minimum and Max. 
    ''' </summary>
    ''' <param name="min">Minimum address to start filling array with.</param>
    ''' <param name="max">Max to end filling array with.</param>
    ''' <param name="switchtype">Image switchtype.</param>
    ''' <returns>Array filled with addresses starting with min and ending with max available
    ''' for this switchtype.</returns>
    ''' <remarks></remarks>
    Public Shared Function FillAddressArray(ByVal min As Integer, ByVal max As Integer, _
                                            ByVal switchtype As Integer) _
                                            As String()

        ' Reversed bounds raise MinMoreThanMax and return Nothing, which FillComboBox ignores.
        If min > max Then
            RaiseEvent MinMoreThanMax(min, max)
            Return Nothing
        End If

        '2, 4, 6 or 8 Bytes but only one or two, so either 2 or 4
        Dim numChars As Integer = 0
        ' Unlisted switch values other than UNKNOWN leave numChars at 0 and return Nothing without
        ' a message.
        Select Case switchtype
            Case Enumerations.Switches.UNKNOWN
                ' UNKNOWN shows an error and then also returns Nothing.
                MessageBox.Show("Unknown switch type in FillAddressArray.", _
                                "Unknown Switch Type", MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            Case Enumerations.Switches.LCD36X24, Enumerations.Switches.LCD64X32
                numChars = Enumerations.NumOfCharacters.OneByte
            Case Enumerations.Switches.OLED52X36
                numChars = Enumerations.NumOfCharacters.TwoByte
            Case Enumerations.Switches.OLED64X48
                numChars = Enumerations.NumOfCharacters.TwoByte
            Case Enumerations.Switches.OLED96X64
                numChars = Enumerations.NumOfCharacters.TwoByte
            Case Enumerations.Switches.OLED96X64C
                numChars = Enumerations.NumOfCharacters.TwoByte
        End Select

        If (numChars = Enumerations.NumOfCharacters.OneByte) Or _
            numChars = Enumerations.NumOfCharacters.TwoByte Then
            'Build the array
            Dim anAddressArray() As String = New String(max - min) {}
            Dim j As Integer = min
            For i As Integer = 0 To max - min
                ' Padded to the switch width, e.g. 10 gives "0A" or "000A".
                anAddressArray(i) = Hex(j).PadLeft(numChars, "0"c).ToUpper
                j = j + 1
            Next i

            Return anAddressArray
        Else
            Return Nothing
        End If

    End Function

End Class
