Imports System.Windows.Forms
Imports System.IO
Imports LorlaVel

''' <summary>
''' A user control that displays information about file images in one listview and has controls to edit the information.
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.ToolboxItem(True), System.ComponentModel.DisplayName("FileInformationDisplayer"), System.ComponentModel.Description("A component that displays information about file images.")> _
Public Class ColorEditorImageLoader

    ''' <summary>
    ''' A collection of files for single file download.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("FileCollection"), System.ComponentModel.Description("A collection of files for single file download.")> _
    Protected Friend Class FileCollection
        Inherits CollectionBase
        Private ReadOnly myListView As ListView
        Private mySwitchTypeText() As String
        Private myColorEditorHeader() As String

        ''' <summary>
        ''' Returns the FileInfo at index.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As FileInfo
            Get
                Return CType(List.Item(Index), FileInfo)
            End Get
        End Property

        Private _SwitchTypes As New List(Of Integer)
        Public ReadOnly Property SwitchTypes() As List(Of Integer)
            Get
                Return _SwitchTypes
            End Get
        End Property

        Public Sub New(ByVal aListView As ListView, ByVal SwitchTypeText() As String, ByVal ColorEditorHeader() As String)
            myListView = aListView
            ' The collection keeps the caller's arrays themselves and sees later changes made to
            ' them.
            mySwitchTypeText = SwitchTypeText
            myColorEditorHeader = ColorEditorHeader
        End Sub

        Public Overloads Function IndexOf(ByVal FullFileName As String) As Integer
            Dim aFile As New FileInfo(FullFileName)
            Return IndexOf(aFile)
        End Function

        ''' <summary>
        ''' Matches by the FileInfo object held in the list, so pass the same instance that was
        ''' added.
        ''' </summary>
        Public Overloads Function IndexOf(ByVal aFile As FileInfo) As Integer
            Return List.IndexOf(aFile)
        End Function

        Public Function AddFiles(ByVal aFileInfoList As List(Of FileInfo), ByVal SwitchType As Integer, ByVal Address As String) As FileInfo
            Dim AddedFile As FileInfo = Nothing
            For Each AddedFile In aFileInfoList
                AddFile(AddedFile, SwitchType, Address)
            Next
            ' Returns the last file added, or Nothing when the list is empty.
            Return AddedFile
        End Function

        Public Function AddFiles(ByVal aFileInfoList As List(Of FileInfo), ByVal SwitchType As List(Of Integer), ByVal Address As List(Of String)) As FileInfo
            For I = 0 To aFileInfoList.Count - 1
                AddFile(aFileInfoList(I), SwitchType(I), Address(I))
            Next
            ' Returns the last file; an empty list throws ArgumentOutOfRangeException here.
            ' SwitchType and Address need at least as many entries as the file list.
            Return aFileInfoList(aFileInfoList.Count - 1)
        End Function

        Public Function AddFile(ByVal FullFileName As String, ByVal SwitchType As Integer, ByVal Address As String) As FileInfo
            Dim aFile As New FileInfo(FullFileName)
            Return AddFile(aFile, SwitchType, Address)
        End Function

        Public Function AddFile(ByVal aFile As FileInfo, ByVal SwitchType As Integer, ByVal Address As String) As FileInfo
            Dim lvi As New ListViewItem
            If aFile.Name.IndexOf("._") >= 0 Then
                Dim Num As String = aFile.Name.Substring(0, aFile.Name.IndexOf("._"))
                Dim FileType As String = aFile.Name.Substring(aFile.Name.IndexOf("._") + 2)
                ' Drops the "._" marker from the shown name, e.g. "12._abc" shows as "12abc". Only
                ' the first marker is removed.
                lvi.Text = Num + FileType
            Else
                lvi.Text = aFile.Name
            End If
            ' Sub-item order must match the columns built in the constructor: 1 address, 2 switch
            ' type text, 3 switch type number. UpDateMyProperties reads them back by these
            ' indexes.
            lvi.SubItems.Add(Address)
            ' SwitchType is used as an index into the text array and must lie within it, else
            ' IndexOutOfRangeException is thrown before anything is added.
            lvi.SubItems.Add(mySwitchTypeText(SwitchType))
            lvi.SubItems.Add(SwitchType.ToString)
            ' Files and list view rows share one index. SwitchTypes is not touched here, so every
            ' caller must add the matching switch type itself to keep the three lists aligned.
            List.Add(aFile)
            myListView.Items.Add(lvi)
            Return aFile
        End Function

        Public Function getNewImageFile(ByVal InitialDirectory As String) As List(Of FileInfo)
            Dim openFileImages As OpenFileDialog = New OpenFileDialog()

            openFileImages.Title = "Please select an image file"
            openFileImages.Filter = "All files (*.*)|*.*|branedor file (*.branedor)|*.branedor"
            openFileImages.Multiselect = True
            If InitialDirectory = String.Empty Then
                openFileImages.InitialDirectory = My.Application.Info.DirectoryPath
            Else
                Try
                    ' If the folder cannot be set, the application folder is used instead.
                    openFileImages.InitialDirectory = InitialDirectory
                Catch ex As Exception
                    openFileImages.InitialDirectory = My.Application.Info.DirectoryPath
                End Try
            End If

            ' Any result other than OK returns Nothing.
            If openFileImages.ShowDialog() = DialogResult.OK Then

                Dim aFile As FileInfo
                Dim afileinfolist As New List(Of FileInfo)
                For Each afilename As String In openFileImages.FileNames
                    aFile = New FileInfo(afilename)
                    afileinfolist.Add(aFile)
                Next
                Dim NewImageFiles As New List(Of FileInfo)
                For Each aFile In afileinfolist
                    For Each byteSize As LorlaVel.Enumerations.ImageByteSizesColorEditor In [Enum].GetValues(GetType(LorlaVel.Enumerations.ImageByteSizesColorEditor))
                        ' Each file is tested against every size in the enum; only an exact length
                        ' match opens the file and reads its header.
                        If aFile.Length = byteSize Then
                            Dim BRANEDORFile As New FileStream(aFile.FullName, FileMode.Open, FileAccess.Read)
                            ' Eight bytes, indexes 0 to 7.
                            Dim HeaderbyteArray(7) As Byte
                            BRANEDORFile.Position = 0
                            BRANEDORFile.Read(HeaderbyteArray, 0, HeaderbyteArray.Count)
                            BRANEDORFile.Close()
                            BRANEDORFile.Dispose()
                            ' Byte2Hex gives hex pairs separated by spaces; removing them leaves
                            ' 16 upper-case hex digits for the 8 bytes, the form the stored
                            ' headers are compared in.
                            Dim HeaderHex As String = Byte2Hex(HeaderbyteArray).Replace(" ", "")
                            For Each Header As String In myColorEditorHeader
                                ' A header equal to the LCD 36x24 entry of the header list is
                                ' rejected on the first pass, before any entry is compared, so that
                                ' entry can never give a match. Exit For leaves only this header
                                ' loop; the byte-size loop goes on.
                                If HeaderHex = myColorEditorHeader(LorlaVel.Enumerations.Switches.LCD36X24) Then
                                    Exit For
                                ElseIf Header = HeaderHex Then
                                    ' The ImageByteSizesColorEditor member name is parsed as a
                                    ' Switches member, so both enums must share a name for each
                                    ' size; a name missing from Switches throws ArgumentException
                                    ' here. The switch type is stored before the file joins the
                                    ' collection, and Import depends on that order.
                                    Dim SwitchType As Integer = [Enum].Parse(GetType(LorlaVel.Enumerations.Switches), byteSize.ToString)
                                    _SwitchTypes.Add(SwitchType)
                                    NewImageFiles.Add(aFile)
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                Next
                If NewImageFiles.Count > 0 Then
                    Return NewImageFiles
                Else
                    Dim fileWord, verbWord As String
                    Dim articleWord As String
                    Dim message As New System.Text.StringBuilder
                    ' The wording follows how many files were selected.
                    If openFileImages.FileNames.Count = 1 Then
                        fileWord = "file"
                        verbWord = "is"
                        articleWord = "a "
                    Else
                        fileWord = "files"
                        verbWord = "are"
                        articleWord = ""
                    End If
                    With message
                        .Append("The ").Append(fileWord).Append(" selected ").Append(verbWord).Append(" not the right image format for IS Color Editor.")
                        .AppendLine()
                        .Append("Please choose ").Append(articleWord).Append("different ").Append(fileWord).Append(" that ").Append(verbWord).Append(" compatible with IS Color Editor.")
                    End With
                    If MessageBox.Show(message.ToString, "Incompatible file(s) selected.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                        ' Retry reopens the dialog in the same folder; each retry is a nested
                        ' call.
                        Return getNewImageFile(InitialDirectory)
                    Else
                        Return Nothing
                    End If
                End If

            End If

            Return Nothing

        End Function

        Protected Friend Function Byte2Hex(ByVal byteNums() As Byte) As String
            ' Three characters per byte, so the builder never grows.
            Dim sb As New System.Text.StringBuilder(byteNums.Length * 3)
            For Each bNum As Byte In byteNums
                ' Each byte becomes two upper-case hex digits and a space, e.g. {10, 255} gives
                ' "0A FF "; the result keeps a trailing space.
                sb.Append(Convert.ToString(bNum, 16).ToUpper().PadLeft(2, "0"c).PadRight(3, " "c))
            Next bNum
            Return sb.ToString()
        End Function

        Public Sub RemoveFirst()
            If Count <= 0 Then Exit Sub
            List.RemoveAt(0)
            ' The three lists are removed at the same index; SwitchTypes needs an entry for every
            ' file or RemoveAt throws.
            _SwitchTypes.RemoveAt(0)
            myListView.Items.RemoveAt(0)
        End Sub

        Public Sub RemoveLast()
            If Count <= 0 Then Exit Sub
            ' Count here is the number of files in this collection.
            Dim LastIndex As Integer = Count - 1
            List.RemoveAt(LastIndex)
            _SwitchTypes.RemoveAt(LastIndex)
            myListView.Items.RemoveAt(LastIndex)
        End Sub

        Public Sub RemoveAll()
            If Count <= 0 Then Exit Sub
            List.Clear()
            _SwitchTypes.Clear()
            myListView.Items.Clear()
        End Sub

    End Class

    ''' <summary>
    ''' Event to raise when an invalid switch type is assigned.
    ''' </summary>
    ''' <param name="value">The invalid value</param>
    ''' <remarks></remarks>
    Public Event UnknownSwitchType(ByVal value As Integer)

#Region "Properties"

    ''' <summary>
    ''' Textboxes for the Image type database information.
    ''' </summary>
    ''' <remarks></remarks>
    Private mySwitchTypeText() As String
    Private myColorEditorHeader() As String

    'List views ImageType number
    Private _switchtype As Integer
    ''' <summary>
    ''' The Image type for LorlaVel. This property can be used by any component for validation.
    ''' </summary>
    ''' <value>An integer value of LorlaVel.Enumerations.Switches.</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Selected Image Switch type."), System.ComponentModel.Category("Properties")> _
    Public Property SwitchType() As Integer
        Get
            Return _switchtype
        End Get
        Set(ByVal value As Integer)

            Dim ItsAValue As Boolean = False
            ' Only values defined in Switches are accepted; any other value leaves the current one
            ' in place and raises UnknownSwitchType.
            For Each Enuval As Integer In [Enum].GetValues(GetType(LorlaVel.Enumerations.Switches))
                If value = Enuval Then
                    ItsAValue = True
                End If
            Next
            If ItsAValue Then
                _switchtype = value
            Else
                RaiseEvent UnknownSwitchType(value)
            End If
        End Set
    End Property


    Private _switchTypeText As String
    ''' <summary>
    ''' The text for the Image type. Read-only.
    ''' </summary>
    ''' <value>A text value. Can be used by any component, including label and messagebox.</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Selected Image Switch type text."), System.ComponentModel.Category("Properties")> _
    Public ReadOnly Property SwitchTypeText() As String
        Get
            Return _switchTypeText
        End Get
    End Property

    Private _DirectoryPath As String
    ''' <summary>
    ''' The Image Directory Path.
    ''' </summary>
    ''' <value>The value of the directory path of the selected Image in a string.</value>
    ''' <returns>A string value. Used with OpenFileDialog and a textbox for the directory path.</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Selected Directory Path."), System.ComponentModel.Category("Properties")> _
    Public Property DirectoryPath() As String
        Get
            Return _DirectoryPath
        End Get
        Set(ByVal value As String)
            _DirectoryPath = value
        End Set
    End Property

    Private _SelectedImageFullName As String
    ''' <summary>
    ''' The Image Full Name.
    ''' </summary>
    ''' <value>The value of the file full name of the selected Image in a string.</value>
    ''' <returns>A string value. Used for the 'FullName' property for the fileinfo.</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Selected Image Full Name."), System.ComponentModel.Category("Properties")> _
    Public ReadOnly Property SelectedImageFullName() As String
        Get
            Return _SelectedImageFullName
        End Get
    End Property

    Private _SelectedImageSafeName As String
    ''' <summary>
    ''' The Image Safe Name.
    ''' </summary>
    ''' <value>The value of the file safe name of the selected Image in a string.</value>
    ''' <returns>A string value. Used for the 'Name' property for the fileinfo.</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Selected Image Safe Name."), System.ComponentModel.Category("Properties")> _
    Public ReadOnly Property SelectedImageSafeName() As String
        Get
            Return _SelectedImageSafeName
        End Get
    End Property

    Private _SelectedImageAddress As String
    ''' <summary>
    ''' The Image address.
    ''' </summary>
    ''' <value>The value of the address of the selected image in a string.</value>
    ''' <returns>A string value.</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Selected Image Address."), System.ComponentModel.Category("Properties")> _
    Public ReadOnly Property SelectedImageAddress() As String
        Get
            Return _SelectedImageAddress
        End Get
    End Property

    Private _SelectedImageIndex As Integer
    ''' <summary>
    ''' The image index.
    ''' </summary>
    ''' <value>The value of the listview item index of the selected Image.</value>
    ''' <returns>An integer value.</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Selected Image Index."), System.ComponentModel.Category("Properties")> _
    Public ReadOnly Property SelectedImageIndex() As Integer
        Get
            Return _SelectedImageIndex
        End Get
    End Property

    Private _ImageFullNames As New List(Of String)
    ''' <summary>
    ''' List containing list of Image Full Names.
    ''' </summary>
    ''' <value>The value of the listview items full names. Please update manually when needed.</value>
    ''' <returns>A list object containing string values.</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Array of Image Full Names."), System.ComponentModel.Category("Properties")> _
    Public ReadOnly Property ImageFullNames() As List(Of String)
        Get
            Return _ImageFullNames
        End Get
    End Property

    Private _ImageSafeNames As New List(Of String)
    ''' <summary>
    ''' List containing list of Image Safe Names.
    ''' </summary>
    ''' <value>The value of the listview items safe names. Please update manually when needed.</value>
    ''' <returns>A list object containing string values.</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Array of Image Safe Names."), System.ComponentModel.Category("Properties")> _
    Public ReadOnly Property ImageSafeNames() As List(Of String)
        Get
            Return _ImageSafeNames
        End Get
    End Property

    Private _SwitchTypes() As Integer
    ''' <summary>
    ''' List containing list of switch types.
    ''' </summary>
    ''' <value>The value of the listview items switch types. Please update manually when needed.</value>
    ''' <returns>An array containing Integer values.</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Array of Switch Types."), System.ComponentModel.Category("Properties")> _
    Public ReadOnly Property SwitchTypes() As Integer()
        Get
            Return _SwitchTypes
        End Get
    End Property

    'Operation type (importbmp, importjpg). Not implemented yet.
    Private _Importbmp As Boolean = True
    ''' <summary>
    ''' Import bitmap, yes or no.
    ''' </summary>
    ''' <value>The value indicating if files with extensions of .bmp can be imported.</value>
    ''' <remarks>Not implemented yet</remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Import bitmap, yes or no."), System.ComponentModel.Category("Properties")> _
    Public WriteOnly Property Importbmp() As Boolean
        Set(ByVal value As Boolean)
            _Importbmp = value
        End Set
    End Property

    Private _Importjpg As Boolean = True
    ''' <summary>
    ''' Import jpeg, yes or no.
    ''' </summary>
    ''' <value>The value indicating if files with extensions of .jpg or .jpeg can be imported.</value>
    ''' <remarks>Not implemented yet</remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Import jpeg, yes or no."), System.ComponentModel.Category("Properties")> _
    Public WriteOnly Property Importjpg() As Boolean
        Set(ByVal value As Boolean)
            _Importjpg = value
        End Set
    End Property

    'Lock controls
    Private _LockControls As Boolean = True
    ''' <summary>
    ''' Lock Controls
    ''' </summary>
    ''' <value>The value indicating if controls are inactive or not.</value>
    ''' <remarks>When LockControls is true, controls are inactive.</remarks>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Controls are inactive or locked when LockControls is true."), System.ComponentModel.Category("Properties")> _
    Public Property LockControls() As Boolean
        Get
            Return _LockControls
        End Get
        Set(ByVal value As Boolean)
            _LockControls = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("List View Item Count."), System.ComponentModel.Category("Properties")> _
    Public ReadOnly Property Count() As Integer
        Get
            ' Counts list view rows, not files in the collection.
            Return lsvImageFiles.Items.Count
        End Get
    End Property


#End Region

#Region "Other Private Variables"
    Dim myFileCollection As FileCollection
#End Region

#Region "InvokeDelegates"
    Private Delegate Sub InvokeChangeCursor(ByVal CursorType As Cursor)
    Private myInvokeChangeCursor As New InvokeChangeCursor(AddressOf ChangeCursorNow)

    Private Delegate Sub InvokeChangeItemBackColor(ByVal index As Integer, ByVal aColor As Color)
    Private myInvokeChangeItemBackColor As New InvokeChangeItemBackColor(AddressOf ChangeItemBackColorNow)

    Private Delegate Sub InvokeChangeItemForeColor(ByVal index As Integer, ByVal aColor As Color)
    Private myInvokeChangeItemForeColor As New InvokeChangeItemForeColor(AddressOf ChangeItemForeColorNow)

    Private Delegate Sub InvokeSetText(ByVal txtbx As TextBox, ByVal txt As String)
    Private myInvokeSetText As New InvokeSetText(AddressOf SetTextNow)

#End Region

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lsvImageFiles.Columns.Add("Image", (lsvImageFiles.Width - 25) * 68 \ 100)
        ' Address and the last column have zero width: hidden, but still holding the data read
        ' back by sub-item index.
        lsvImageFiles.Columns.Add("Address", 0)
        ' Integer division on the width less 25: at the designer width of 346, (346 - 25) * 33 \
        ' 100 = 105, and the Image column gets 321 * 68 \ 100 = 218.
        lsvImageFiles.Columns.Add("Switch Type", (lsvImageFiles.Width - 25) * 33 \ 100)
        lsvImageFiles.Columns.Add("", 0)
        ' The settings collections are copied into arrays sized to their counts; an empty setting
        ' gives an empty array.
        ReDim mySwitchTypeText(0 To My.Settings.SwitchTypeText.Count - 1)
        My.Settings.SwitchTypeText.CopyTo(mySwitchTypeText, 0)
        ReDim myColorEditorHeader(0 To My.Settings.ColorEditorHeader.Count - 1)
        My.Settings.ColorEditorHeader.CopyTo(myColorEditorHeader, 0)
        ' The collection shares these arrays and writes rows into lsvImageFiles, so it is built
        ' after InitializeComponent.
        myFileCollection = New FileCollection(lsvImageFiles, mySwitchTypeText, myColorEditorHeader)
        ttImageLoader.SetToolTip(lsvImageFiles, "Imported IS Color Editor images")
        ttImageLoader.Active = True
    End Sub

    ''' <summary>
    ''' Occurs when an image is selected. Selected Image.Fullname is passed as a parameter.
    ''' </summary>
    ''' <param name="SelectedImageFullName">The Selected Image.FullName</param>
    ''' <remarks></remarks>
    Public Event ImageSelected(ByVal SelectedImageFullName As String)

    ''' <summary>
    ''' Occurs when adding an image to the listview (manually).
    ''' </summary>
    ''' <remarks></remarks>
    Public Event AddFile()

    ''' <summary>
    ''' Occurs when user clicks the Remove first Image button.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event RemoveFirst()

    ''' <summary>
    ''' Occurs when user clicks the Remove last Image button.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event RemoveLast()

    ''' <summary>
    ''' Occurs when user clicks the Remove all Images button.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event RemoveAll()

    ''' <summary>
    ''' Imports an Image using the file full name, Switch type and address.
    ''' </summary>
    ''' <param name="FileInfoForARow">An array containing the FileInfo.FullName, Address, and Switch type.</param>
    ''' <returns>True for success, False otherwise.</returns>
    ''' <remarks></remarks>
    Public Function Import(ByVal FileInfoForARow() As String) As Boolean

        ' Invoke runs the cursor change on the control's thread and needs the control's handle to
        ' exist.
        Me.Invoke(myInvokeChangeCursor, Cursors.WaitCursor)

        ' The row holds full name at 0, address at 1 and switch type at 2, while AddFile takes
        ' name, type, address; the type text is converted to Integer implicitly.
        Dim aFile As FileInfo = myFileCollection.AddFile(FileInfoForARow(0), FileInfoForARow(2), FileInfoForARow(1))
        If IsNothing(aFile) Then
            Me.Invoke(myInvokeChangeCursor, Cursors.Default)
            Return False
        End If
        ' AddFile does not record switch types, so the entry is added here to keep SwitchTypes
        ' aligned with the files.
        myFileCollection.SwitchTypes.Add(CInt(FileInfoForARow(2)))
        UpdateArrays()
        Me.Invoke(myInvokeChangeCursor, Cursors.Default)

        Return True
    End Function

    ''' <summary>
    ''' Imports the images using an opendialogbox. Also, raises the AddFile event.
    ''' </summary>
    ''' <returns>True for success, False otherwise.</returns>
    ''' <remarks></remarks>
    Public Function Import() As Boolean

        Me.Invoke(myInvokeChangeCursor, Cursors.WaitCursor)

        ' A missing or empty path falls back to the application folder.
        If Not Directory.Exists(_DirectoryPath) Then _DirectoryPath = My.Application.Info.DirectoryPath

        Dim FileInfoList As List(Of FileInfo) = myFileCollection.getNewImageFile(_DirectoryPath)
        ' Nothing means the dialog was cancelled or the user gave up after an incompatible
        ' selection.
        If IsNothing(FileInfoList) Then Me.Invoke(myInvokeChangeCursor, Cursors.Default) : Return False
        Dim FileInfoAddress As String


        ' This refers to the collection's own list, not a copy.
        Dim SwitchTypes As List(Of Integer) = myFileCollection.SwitchTypes
        Dim RowFiles As FileInfo

        If IsNothing(FileInfoList) Then
            Me.Invoke(myInvokeChangeCursor, Cursors.Default)
            Return False
        End If


        Dim aFile As FileInfo
        ' getNewImageFile appended one switch type per accepted file after the entries already
        ' held, so the entry at the current file count belongs to the first new file. This holds
        ' only while SwitchTypes and the collection have the same length before the dialog opens.
        Dim SwitchTypesIndex As Integer = myFileCollection.Count
        For Each RowFiles In FileInfoList
            ' Switch types 3 to 6 get a four-digit default address, all others two digits.
            Select Case SwitchTypes(SwitchTypesIndex)
                Case 3 To 6
                    FileInfoAddress = "0001"
                Case Else
                    FileInfoAddress = "01"
            End Select
            ' myFileCollection.Count equals SwitchTypesIndex here, since each AddFile adds exactly
            ' one file.
            aFile = myFileCollection.AddFile(RowFiles, SwitchTypes(myFileCollection.Count), FileInfoAddress)
            ' The selected-image properties follow each new file in turn, so after the loop they
            ' describe the last file added; the list view selection is unchanged.
            UpDateMyProperties(myFileCollection.IndexOf(aFile))
            SwitchTypesIndex += 1
            RaiseEvent AddFile()
        Next
        UpdateArrays()
        Me.Invoke(myInvokeChangeCursor, Cursors.Default)
        Return True

    End Function

    Private Sub UpdateArrays()
        Dim ReturnFullNames As New List(Of String)
        Dim ReturnSafeNames As New List(Of String)
        Dim ReturnSwitchTypes As New List(Of Integer)
        Dim aFileInfo As FileInfo
        For Each aFileInfo In myFileCollection
            ReturnFullNames.Add(aFileInfo.FullName)
            ReturnSafeNames.Add(aFileInfo.Name)
            ' The switch type is looked up by the file's position, which relies on SwitchTypes
            ' matching the file order.
            ReturnSwitchTypes.Add(myFileCollection.SwitchTypes(myFileCollection.IndexOf(aFileInfo)))
        Next
        ' New lists replace the old ones, so references taken earlier from ImageFullNames or
        ' ImageSafeNames keep their old contents.
        _ImageFullNames = ReturnFullNames
        _ImageSafeNames = ReturnSafeNames
        _SwitchTypes = ReturnSwitchTypes.ToArray
    End Sub

    ''' <summary>
    ''' Changes the address of the selected image in the listview.
    ''' </summary>
    ''' <param name="CurrentAddress">The Address to change</param>
    ''' <remarks></remarks>
    Public Sub EditCurrentAddress(ByVal CurrentAddress As String)
        ' Needs a selected row; with none, SelectedItems(0) throws.
        lsvImageFiles.SelectedItems(0).SubItems(1).Text = CurrentAddress
        _SelectedImageAddress = lsvImageFiles.SelectedItems(0).SubItems(1).Text
    End Sub

    Public Sub lsvImageFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvImageFiles.SelectedIndexChanged

        ' When the selection moves, the list view first reports a change with nothing selected;
        ' that pass is skipped.
        If lsvImageFiles.SelectedItems.Count <= 0 Then
            Exit Sub
        End If
        UpDateMyProperties(lsvImageFiles.SelectedItems.Item(0).Index)
        RaiseEvent ImageSelected(_SelectedImageFullName)

    End Sub

    Private Sub UpDateMyProperties(ByVal Index As Integer)

        _SelectedImageFullName = myFileCollection.Item(Index).FullName
        _SelectedImageSafeName = myFileCollection.Item(Index).Name
        _SelectedImageAddress = lsvImageFiles.Items(Index).SubItems(1).Text
        _SelectedImageIndex = Index
        ' Writes the field directly, so the SwitchType setter's check and UnknownSwitchType are
        ' skipped; the column 3 text is converted to Integer implicitly.
        _switchtype = lsvImageFiles.Items(Index).SubItems(3).Text
        _switchTypeText = lsvImageFiles.Items(Index).SubItems(2).Text
        _DirectoryPath = myFileCollection.Item(Index).DirectoryName
        txtFolder.Text = _DirectoryPath
        lsvImageFiles.Items(Index).EnsureVisible()

    End Sub

    ''' <summary>
    ''' Changes all the foreground colors to color black.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ImagesAllBlack()
        Dim lvi As ListViewItem
        For Each lvi In lsvImageFiles.Items
            lvi.ForeColor = System.Drawing.Color.Black
        Next
    End Sub

    Private previousIndex As Integer
    ''' <summary>
    ''' Selects the image in the listview given the image index. Must be called manually.
    ''' </summary>
    ''' <param name="index">The index of listview item to select</param>
    ''' <returns>A True if an image is selected, False otherwise.</returns>
    ''' <remarks></remarks>
    Public Function SelectImage(ByVal index As Integer) As Boolean
        If lsvImageFiles.Items.Count <= 0 Then Return False
        ' index must be a valid row. With MultiSelect off this replaces the selection and raises
        ' SelectedIndexChanged, which refreshes the properties and raises ImageSelected.
        lsvImageFiles.Items(index).Selected = True
        lsvImageFiles.SelectedItems(0).EnsureVisible()
        Return True
    End Function

    ''' <summary>
    ''' Changes the background color of an image in the listview.
    ''' </summary>
    ''' <param name="index">The index of the listview item to change</param>
    ''' <param name="aColor">The color of the background of the listview item.</param>
    ''' <remarks></remarks>
    Public Sub ChangeItemBackColor(ByVal index As Integer, ByVal aColor As Color)
        If lsvImageFiles.Items.Count <= 0 Then Exit Sub
        ' Invoke runs the change on the UI thread and waits for it, so worker threads can call
        ' this; index must be a valid row.
        Me.Invoke(myInvokeChangeItemBackColor, New Object() {index, aColor})
    End Sub

    Private Sub ChangeItemBackColorNow(ByVal index As Integer, ByVal aColor As Color)
        lsvImageFiles.Items(index).BackColor = aColor
    End Sub

    ''' <summary>
    ''' Changes the foreground color of an image in the listview. Preferred to use this method instead of ImagesAllBlack() method.
    ''' </summary>
    ''' <param name="index">The index of the listview item to change</param>
    ''' <param name="aColor">The color of the foreground of the listview item.</param>
    ''' <remarks></remarks>
    Public Sub ChangeItemForeColor(ByVal index As Integer, ByVal aColor As Color)
        If lsvImageFiles.Items.Count <= 0 Then Exit Sub
        ' Same thread rule and index rule as ChangeItemBackColor.
        Me.Invoke(myInvokeChangeItemForeColor, New Object() {index, aColor})
    End Sub

    Private Sub ChangeItemForeColorNow(ByVal index As Integer, ByVal aColor As Color)
        lsvImageFiles.Items(index).ForeColor = aColor
    End Sub

    Private Sub ChangeCursorNow(ByVal CursorType As Cursor)
        Cursor.Current = CursorType
    End Sub

    Private Sub SetTextNow(ByVal txtbx As TextBox, ByVal txt As String)
        txtbx.Text = txt
    End Sub

#Region "Menu"
    Private Sub tsbtnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnRemoveAll.Click

        If lsvImageFiles.Items.Count <= 0 Then Exit Sub

        Dim result As DialogResult
        ' No is the default button, so pressing Enter keeps the list.
        result = MessageBox.Show("Are you sure you want to remove all images?", "Remove All Images Message", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If result = DialogResult.No Then Exit Sub

        myFileCollection.RemoveAll()
        EmptyAll()

        RaiseEvent RemoveAll()
    End Sub

    Private Sub tsbtnRemoveLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnRemoveLast.Click

        If lsvImageFiles.Items.Count <= 0 Then Exit Sub

        Dim IsSelected As Boolean = False
        ' Selection is read before removal, since the row is gone afterwards.
        If lsvImageFiles.Items(lsvImageFiles.Items.Count - 1).Selected Then IsSelected = True
        myFileCollection.RemoveLast()
        UpdateArrays()

        RaiseEvent RemoveLast()

        ' When the list becomes empty, EmptyAll clears the selection state and raises
        ' ImageSelected with an empty name.
        If lsvImageFiles.Items.Count <= 0 Then
            EmptyAll()
        ElseIf IsSelected Then
            ' Selecting the new last row raises SelectedIndexChanged, which refreshes the
            ' selected-image properties.
            lsvImageFiles.Items(lsvImageFiles.Items.Count - 1).Selected = True
        End If

    End Sub

    Private Sub tsbtnRemoveFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnRemoveFirst.Click

        If lsvImageFiles.Items.Count <= 0 Then Exit Sub

        Dim IsSelected As Boolean = False
        If lsvImageFiles.Items(0).Selected Then IsSelected = True
        myFileCollection.RemoveFirst()
        UpdateArrays()

        RaiseEvent RemoveFirst()

        If lsvImageFiles.Items.Count <= 0 Then
            EmptyAll()
        ElseIf IsSelected Then
            ' Selecting the new first row refreshes the selected-image properties through
            ' SelectedIndexChanged.
            lsvImageFiles.Items(0).Selected = True
        End If
    End Sub
#End Region

    Private Sub EmptyAll()
        _SelectedImageFullName = String.Empty
        _SelectedImageSafeName = String.Empty
        _SelectedImageAddress = String.Empty
        ' -1 marks that no image is selected.
        _SelectedImageIndex = -1
        _switchtype = 0
        _switchTypeText = String.Empty
        txtFolder.Text = String.Empty
        _ImageFullNames.Clear()
        _ImageSafeNames.Clear()
        _SwitchTypes = New Integer() {}
        ' An empty name tells handlers that nothing is selected.
        RaiseEvent ImageSelected(_SelectedImageFullName)
    End Sub

End Class
