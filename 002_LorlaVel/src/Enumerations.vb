Public Class Enumerations
    ''' <summary>
    ''' This is an enumeration of all the available switchtypes for LED shades and
    ''' pendants for the convenience of the VB programmer. 
    ''' </summary>
    ''' <remarks>Should keep these enumerations in sync with same
    ''' enumeration in C and VB. Number of unique addresses possible per priority group 
    ''' on an LED using the switch. OneByte or TwoByte addressing.</remarks>
    Public Enum Switches As Integer
        ''' <summary>
        ''' SwitchType holds these as Integer. SwitchTypeText and ColorEditorHeader are indexed by
        ''' the same values, so a new type needs an entry at the same position in both.
        ''' </summary>
        UNKNOWN = 0
        LCD36X24 = 1
        LCD64X32 = 2
        OLED64X48 = 3
        OLED52X36 = 4
        OLED96X64 = 5
        OLED96X64C = 6
    End Enum

    Private _switchTypeText() As String = New String() {"UNKNOWN", "LCD 36x24", _
        "LCD 64x32", "OLED 64x48", "OLED 52x36", "MONO 96x64", "COLOR 96x64"}

    Public ReadOnly Property SwitchTypeText() As String()
        Get
            ' The array itself is returned, so changes made by a caller are seen by every later
            ' reader of this instance.
            Return _switchTypeText
        End Get
    End Property

    Private _ColorEditorHeader() As String = New String() {"0", "4953433101002418", _
            "4953433101004020", "4953433110004030", "4953433110003424", _
            "4953433101006040", "4953433110006040"}
    Public ReadOnly Property ColorEditorHeader() As String()
        Get
            Return _ColorEditorHeader
        End Get
    End Property

    ''' <summary>
    ''' Number of Bytes for the different switchtypes.
    ''' </summary>
    ''' <remarks>Should keep these enumerations in sync with same
    ''' enumeration in C and VB program.</remarks>
    Public Enum ImageByteSizes As Integer
        UNKNOWN = 0
        LCD36X24 = 254
        LCD64X32 = 318
        OLED64X48 = 9272
        OLED52X36 = 5672
        OLED96X64 = 832
        OLED96X64C = 18486
    End Enum

    ''' <summary>
    ''' Number of Bytes for the different switchtypes as used by the Color Editor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ImageByteSizesColorEditor As Integer
        UNKNOWN = 0
        LCD36X24 = 184
        LCD64X32 = 264
        OLED64X48 = 6152
        OLED52X36 = 3752
        OLED96X64 = 776
        OLED96X64C = 12296
    End Enum

    ''' <summary>
    ''' Number of Bytes for the different switchtypes UNCOMMON METHOD
    ''' Shading Software uses these numbers, but expected numbers end up 
    ''' being some number + 2 because of the first pixel format long info.
    ''' </summary>
    ''' <remarks>Should keep these enumerations in sync with same
    ''' enumeration in C and VB program. Sizes used by BRANEDORCreateImage when creating image.
    ''' Don't think needed anymore, cause have better way.</remarks>
    ''' 
    Public Enum ImageUncommonByteSizes As Integer
        UNKNOWN = 0
        LCD36X24 = 254
        LCD64X32 = 318
        ''' <summary>
        ''' Equal to ImageByteSizes for the LCD types and 2 away for the OLED types.
        ''' </summary>
        OLED64X48 = 9270
        OLED52X36 = 5670
        OLED96X64 = 830
        OLED96X64C = 18488
    End Enum

    ''' <summary>
    ''' This is an enumeration of the number of characters needed
    ''' for the address of the pendant. 
    ''' </summary>
    ''' <remarks>Should keep these sizes in sync with C and VB.</remarks>
    Public Enum NumOfCharacters As Integer
        ''' <summary>
        ''' Hex digits per address: two per byte, one for half a byte.
        ''' </summary>
        HalfByte = 1
        OneByte = 2
        TwoByte = 4
    End Enum

    ''' <summary>
    ''' This is an enumeration of the maximum number of addresses
    ''' reasonable for an BRANEDOR switch.
    ''' </summary>
    ''' <remarks>
    '''  Use Convert.ToString(HalfByteMaxAddress, 16) for hex numbers as strings.
    ''' </remarks>
    Public Enum MaximumAllowableAddresses As Integer
        ''' <summary>
        ''' Each is the largest value in that many hex digits, 16^n - 1: F, FF and FFFF.
        ''' </summary>
        HalfByte = 15
        OneByte = 255
        TwoByte = 65535
    End Enum

    ''' <summary>
    ''' This is an enumeration of the minimum number of addresses
    ''' reasonable for an BRANEDOR switch.
    ''' </summary>
    ''' <remarks>
    '''  Use Convert.ToString(MinimumAllowableAddress, 16) for hex numbers as strings.
    ''' </remarks>
    Public Enum MinimumAllowableAddresses As Integer
        ''' <summary>
        ''' Used directly as the lowest address, so Zero allows 0, while One makes validation turn 0
        ''' into 1.
        ''' </summary>
        Zero = 0
        One = 1
    End Enum


End Class
