' Lets the user pick a target folder and save every imported image under a numbered name, either
' re-encoded as a bitmap or copied unchanged to a .branedor name. Both save buttons call
' SaveImages. It raises GetImages or GetImageFullNames so the host can fill the Images or
' ImageFullNames property, then builds each name from the zero-padded counter, the identifier text
' and the extension. Names that already exist go through getOverwriteAnswer, and nothing is
' written until every name has been checked. Folder choice runs through the combo box handlers and
' getFolder, which keep a rotating list of folders and a next-slot index in My.Settings; the start
' number and identifier are stored there too.
Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' Saves imported images into one folder under numbered names, either as bitmaps or as copies with
''' a .branedor extension, and remembers the folders used in My.Settings.
''' </summary>
<System.ComponentModel.Description("A component that displays information about saved images."), _
 System.ComponentModel.DisplayName("SaveImageImformation"), _
 System.ComponentModel.ToolboxItem(True)> _
Public Class SaveImageManager

#Region " Declaration "
    ''' <summary>
    ''' Set only by a user-committed selection, so SelectedIndexChanged ignores index changes the
    ''' code makes itself, such as resetting to -1 or selecting a newly added folder.
    ''' </summary>
    Private cbxDirectoryChanged As Boolean = False
    Private _switchtype As Integer
    Private _DirectoryPath As String
    Private _Images() As Image
    Private _ImageFullNames As New List(Of String)
    Private _ImageSafeNames As New List(Of String)
    ''' <summary>
    ''' Next My.Settings.SavedFileDirectoryPath slot that getFolder writes; it is loaded from
    ''' settings in New and written back after each pick.
    ''' </summary>
    Private SavedFileDirectoryPathIndex As Integer
    ''' <summary>
    ''' Holds the most recent overwrite prompt; getOverwriteAnswer replaces it on each name that
    ''' already exists.
    ''' </summary>
    Private myOverwriteForm As OverwriteForm
    ''' <summary>
    ''' FileType values passed to SaveImages; only BITMAP_FILE_TYPE is tested, so any other value
    ''' takes the .branedor branch.
    ''' </summary>
    Private Const BITMAP_FILE_TYPE As String = "Bitmap"
    Private Const BRANEDOR_FILE_TYPE As String = "BRANEDOR"
    ''' <summary>
    ''' Fixed text of combo slot 0; picking it opens the folder dialog instead of selecting a path.
    ''' </summary>
    Private Const NEWDIRECTORY As String = "New Directory"
#End Region

#Region " Properties "
    <System.ComponentModel.Description("Switch type."), _
    System.ComponentModel.Category("Properties"), _
    System.ComponentModel.Browsable(True)> _
    Public Property SwitchType() As Integer
        Get
            Return _switchtype
        End Get
        Set(ByVal value As Integer)
            ' Accepts only a value defined in LorlaVel.Enumerations.Switches; an unknown value
            ' raises UnknownSwitchType and leaves the previous value in place.
            Dim found As Boolean = False
            For Each t As Integer In [Enum].GetValues(GetType(LorlaVel.Enumerations.Switches))
                If value = t Then found = True
            Next
            If found Then
                _switchtype = value
            Else
                RaiseEvent UnknownSwitchType(value)
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Selected Directory Path."), _
    System.ComponentModel.Category("Properties")> _
    Public Property DirectoryPath() As String
        Get
            Return _DirectoryPath
        End Get
        Set(ByVal value As String)
            _DirectoryPath = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by a GetImages handler during SaveImages; the save loop iterates the elements as
    ''' Bitmap, so an element of another Image type fails that cast and ends in the error message.
    ''' </summary>
    Public WriteOnly Property Images() As Image()
        Set(ByVal value As Image())
            _Images = value
        End Set
    End Property

    ''' <summary>
    ''' Set the same way by a GetImageFullNames handler. Each entry is a source path that is copied
    ''' to a new .branedor name.
    ''' </summary>
    Public WriteOnly Property ImageFullNames() As List(Of String)
        Set(ByVal value As List(Of String))
            _ImageFullNames = value
        End Set
    End Property

    Public WriteOnly Property ImageSafeNames() As List(Of String)
        Set(ByVal value As List(Of String))
            _ImageSafeNames = value
        End Set
    End Property
#End Region

#Region " Initialization "
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        'Add a New Directory to cbxDirectory
        If 0 >= cbxDirectory.Items.Count Then
            cbxDirectory.Items.Add(NEWDIRECTORY)
        Else
            cbxDirectory.Items(0) = NEWDIRECTORY
        End If

        'Add all the saved files' directories into cbxDirectory
        If (Not IsNothing(My.Settings.SavedFileDirectoryPath)) Then
            For PathIndex As Integer = 1 To My.Settings.SavedFileDirectoryPath.Count - 1
                Dim SavedDirectory As String = My.Settings.SavedFileDirectoryPath(PathIndex)
                ' Paths that no longer exist, are empty or are purely numeric are skipped and get
                ' no combo entry; Or evaluates every test rather than stopping at the first True.
                If Not Directory.Exists(SavedDirectory) Or _
                   IsNothing(SavedDirectory) Or _
                   SavedDirectory = String.Empty Or _
                   IsNumeric(SavedDirectory) Then
                    Continue For
                End If

                ' Replaces an item already at this index, otherwise appends, so items the combo
                ' already holds are not duplicated.
                If PathIndex >= cbxDirectory.Items.Count Then
                    cbxDirectory.Items.Add(SavedDirectory)
                Else
                    cbxDirectory.Items(PathIndex) = SavedDirectory
                End If
            Next
        End If

        txtStartNumber.Text = My.Settings.StartNumber
        ' Places default to the stored start number's length, e.g. a saved "007" gives 3; when the
        ' value changes this also runs nudPlaces_ValueChanged, which repads the text to that
        ' width.
        nudPlaces.Value = txtStartNumber.TextLength
        ' Shows 0 until a save finishes and writes the last number used.
        txtEndNumber.Text = "0"
        txtFileNameIdentifier.Text = My.Settings.FileNameIdentifier
        SavedFileDirectoryPathIndex = My.Settings.SavedFileDirectoryPathIndex

        'Tooltips
        Me.ttSaveAs.SetToolTip(Me.cbxDirectory, "Select director for saving files")
        Me.ttSaveAs.SetToolTip(Me.txtFileNameIdentifier, "How the file names will be differentiated from other files")
        Me.ttSaveAs.SetToolTip(Me.txtStartNumber, "Start number for file name prefix")
        Me.ttSaveAs.SetToolTip(Me.txtEndNumber, "End number for file name prefix")
        Me.ttSaveAs.SetToolTip(Me.btnSaveBitmaps, "Save all the files as bitmaps")
        Me.ttSaveAs.SetToolTip(Me.btnSaveFilesBRANEDOR, "Save all the files with the .branedor extension")
        Me.ttSaveAs.SetToolTip(Me.nudPlaces, "Number of decimal places for prefix")
        Me.ttSaveAs.Active = True
    End Sub
#End Region

#Region " Events "
    Public Event UnknownSwitchType(ByVal value As Integer)
    Public Event GetImages()
    Public Event GetImageFullNames()
#End Region

#Region " Overriden Methods "
    ''' <summary>
    ''' Stores the start number when the control's handle is destroyed, keeping any text typed since
    ''' the last Validated save.
    ''' </summary>
    Private Sub me_HandleDestroyed() Handles Me.HandleDestroyed
        My.Settings.StartNumber = txtStartNumber.Text
        My.Settings.Save()
    End Sub

    Private Sub txtStartNumber_KeyDown(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStartNumber.KeyDown
        ' Only Backspace, Delete and the top-row digit keys get through; numeric keypad digits,
        ' arrows and letters are suppressed. Pasted text is not filtered here, so SaveImages still
        ' parses the value with Integer.TryParse.
        Select Case e.KeyValue
            Case Keys.Back
                e.SuppressKeyPress = False
            Case Keys.Delete
                e.SuppressKeyPress = False
            Case Keys.D0 To Keys.D9
                e.SuppressKeyPress = False
            Case Else
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub btnSaveBitmaps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveBitmaps.Click
        SaveImages(BITMAP_FILE_TYPE)
    End Sub

    Private Sub txtStartNumber_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartNumber.Validated
        ' Pads to the chosen width without truncating, e.g. "7" with 3 places becomes "007", while
        ' "12345" stays as it is.
        txtStartNumber.Text = txtStartNumber.Text.PadLeft(Convert.ToInt32(nudPlaces.Value), "0"c)
        My.Settings.StartNumber = txtStartNumber.Text
        My.Settings.Save()
    End Sub

    Private Sub txtFileNameIdentifier_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFileNameIdentifier.Validated
        My.Settings.FileNameIdentifier = txtFileNameIdentifier.Text
        My.Settings.Save()
    End Sub

    Private Sub cbxDirectory_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDirectory.SelectionChangeCommitted
        ' Marks the next SelectedIndexChanged as user-driven.
        cbxDirectoryChanged = True
        ' Mono raises SelectedIndexChanged before this event, so there the choice is handled here.
        If Not IsNothing(Type.GetType("Mono.Runtime")) Then cbxDirectory_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub cbxDirectory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDirectory.SelectedIndexChanged
        ' Clears the flag before acting, so the SelectedIndex assignments below re-enter this
        ' handler and return at once.
        If Not cbxDirectoryChanged Then Return Else cbxDirectoryChanged = False

        If cbxDirectory.Text = NEWDIRECTORY Then
            Dim PathIndex As Integer = SavedFileDirectoryPathIndex
            Dim DialogDirectory As String = getFolder()
            ' A cancelled dialog clears the selection and leaves _DirectoryPath as it was.
            If IsNothing(DialogDirectory) Then cbxDirectory.SelectedIndex = -1 : Return

            ' getFolder advances SavedFileDirectoryPathIndex, so the value from before the call
            ' picks the combo slot here, the one whose settings slot getFolder wrote.
            ' _DirectoryPath is set inside getFolder, because the SelectedIndex change below
            ' returns early.
            If PathIndex >= cbxDirectory.Items.Count Then
                cbxDirectory.Items.Add(DialogDirectory)
                cbxDirectory.SelectedIndex = cbxDirectory.Items.Count - 1
            Else
                cbxDirectory.Items(PathIndex) = DialogDirectory
                cbxDirectory.SelectedIndex = PathIndex
            End If
        Else
            ' An existing folder entry becomes the target at once without checking that it still
            ' exists; SaveImages does that check.
            _DirectoryPath = cbxDirectory.SelectedItem.ToString()
        End If
    End Sub
#End Region

#Region " Methods "
    Private Function SaveImages(ByVal FileType As String) As Boolean
        ' Used as the caption of every message box, e.g. "Save Images to Bitmap Message".
        Dim sMessage As String = "Save Images to " + FileType + " Message"

        ' Checks run in this order and stop at the first failure, each showing an error and
        ' returning False before any image is requested from the host.
        If IsNothing(_DirectoryPath) Or _DirectoryPath = String.Empty Then
            MessageBox.Show("No directory has been selected.", sMessage, _
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        ElseIf Not Directory.Exists(_DirectoryPath) Then
            MessageBox.Show(_DirectoryPath + " is not a valid directory.", sMessage, _
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        ElseIf txtFileNameIdentifier.Text = String.Empty Then
            MessageBox.Show("No file name has been selected.", sMessage, _
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' An empty start box numbers from 1; FileName keeps the last padded number produced and
        ' ends up in txtEndNumber.
        Dim file_num As Integer = 1
        Dim FileName As String = "1"
        If txtStartNumber.Text <> String.Empty Then
            If Not Integer.TryParse(txtStartNumber.Text, file_num) Then
                MessageBox.Show(txtStartNumber.Text + " is not a valid start number.", sMessage, _
                                 MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If
        Dim ImagesSaved As Integer = 0
        If FileType = BITMAP_FILE_TYPE Then
            ' Raised on every save so a handler can push the current image list into Images just
            ' before it is read.
            RaiseEvent GetImages()
            If IsNothing(_Images) Then
                MessageBox.Show("No files have been imported.", sMessage, _
                                 MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            ElseIf _Images.Count = 0 Then
                MessageBox.Show("No files have been imported.", sMessage, _
                                 MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                Try
                    Dim AlternatePaths As New List(Of String)
                    Dim AlternateImages As New List(Of Bitmap)
                    Dim MissingFilePath As New List(Of String)
                    Dim ImagesToSave As New List(Of Bitmap)
                    Dim KeepChecking As Boolean = True
                    Dim Overwrite As Integer = 0
                    ' Example: start 5, 3 places, identifier "img" and three images give
                    ' 005img.bmp, 006img.bmp and 007img.bmp. The counter advances even for a file
                    ' that is skipped, so each number stays tied to its image's position.
                    For Each item As Bitmap In _Images
                        Dim sb As New Text.StringBuilder()
                        Dim path As New Text.StringBuilder()
                        FileName = file_num.ToString().PadLeft(Convert.ToInt32(nudPlaces.Value), "0"c)
                        file_num += 1
                        sb.Append(FileName).Append(txtFileNameIdentifier.Text).Append(".bmp")
                        path.Append(_DirectoryPath).Append(IO.Path.DirectorySeparatorChar).Append(sb)

                        ' Free names are queued at once, and names that exist are queued
                        ' separately and appended later, so every free name is written before any
                        ' existing file is overwritten.
                        If File.Exists(path.ToString()) Then
                            ' While KeepChecking is False the previous answer is reused without a
                            ' prompt.
                            If KeepChecking Then Overwrite = getOverwriteAnswer(sb.ToString(), sMessage)
                            Select Case Overwrite
                                ' Nothing has been written yet at this point, so the cancel
                                ' message always reports 0 files saved.
                                Case 0 'Cancel
                                    Dim sb_cancel As New Text.StringBuilder()
                                    sb_cancel.AppendLine("Save canceled.") _
                                             .Append(ImagesSaved.ToString()).AppendLine(" files have been saved to folder:") _
                                             .Append(_DirectoryPath)
                                    MessageBox.Show(sb_cancel.ToString(), sMessage, _
                                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                ' Queues this file, and with KeepChecking False every later existing
                                ' file is overwritten the same way without asking.
                                Case 1 'Overwrite All
                                    AlternateImages.Add(item)
                                    AlternatePaths.Add(path.ToString())
                                    KeepChecking = False
                                ' The existing file is left alone and this image is not saved; the
                                ' next name that exists prompts again.
                                Case 2 'Save To Missing Only
                                    KeepChecking = True
                                ' Queued for overwriting like Overwrite All, but the next name
                                ' that exists prompts again.
                                Case 3 'Save Alternate
                                    AlternateImages.Add(item)
                                    AlternatePaths.Add(path.ToString())
                                    KeepChecking = True
                                ' Same effect as Overwrite All: this file is queued, and later
                                ' names that exist are accepted without a prompt.
                                Case 4 'Continue
                                    AlternateImages.Add(item)
                                    AlternatePaths.Add(path.ToString())
                                    KeepChecking = False
                            End Select
                            ' Lets the form repaint after the modal prompt closes, before the loop
                            ' continues.
                            Application.DoEvents()
                        Else
                            ImagesToSave.Add(item)
                            MissingFilePath.Add(path.ToString())
                        End If
                    Next
                    ' Appending the queued conflicts after the free names keeps images and paths
                    ' parallel, so index ImagesSaved pairs each bitmap with its path.
                    ImagesToSave.AddRange(AlternateImages)
                    MissingFilePath.AddRange(AlternatePaths)
                    For Each item As Bitmap In ImagesToSave
                        ' Writes Bmp format whatever the source format was; a failure here stops
                        ' the loop, and files already written stay in place.
                        item.Save(MissingFilePath(ImagesSaved), System.Drawing.Imaging.ImageFormat.Bmp)
                        ImagesSaved += 1
                    Next
                Catch ex As Exception
                    Dim sb As New Text.StringBuilder()
                    sb.AppendLine(ex.Message) _
                      .AppendLine().Append(ex.StackTrace.ToString())
                    MessageBox.Show(sb.ToString(), sMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
        Else
            ' This branch copies the source files by path instead of re-encoding images.
            RaiseEvent GetImageFullNames()
            If IsNothing(_ImageFullNames) Then
                MessageBox.Show("No files have been imported.", sMessage, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            ElseIf _ImageFullNames.Count = 0 Then
                MessageBox.Show("No files have been imported.", sMessage, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                Try
                    Dim AlternateImages As New List(Of String)
                    Dim AlternatePaths As New List(Of String)
                    Dim SaveImagePaths As New List(Of String)
                    Dim SaveImageFileNames As New List(Of String)
                    Dim KeepChecking As Boolean = True
                    Dim Overwrite As Integer = 0
                    For Each item As String In _ImageFullNames
                        Dim sb As New Text.StringBuilder()
                        FileName = file_num.ToString().PadLeft(Convert.ToInt32(nudPlaces.Value), "0"c)
                        file_num += 1
                        ' Builds the full target path, e.g. start 5, 3 places and identifier "img"
                        ' give the folder plus 005img.branedor.
                        sb.Append(_DirectoryPath).Append(IO.Path.DirectorySeparatorChar).Append(FileName).Append(txtFileNameIdentifier.Text).Append(".branedor")

                        If File.Exists(sb.ToString()) Then
                            If KeepChecking Then Overwrite = getOverwriteAnswer(sb.ToString(), sMessage)
                            Select Case Overwrite
                                Case 0 'Cancel
                                    Dim sb_cancel As New Text.StringBuilder()
                                    sb_cancel.AppendLine("Save canceled.") _
                                             .Append(ImagesSaved.ToString()).AppendLine(" files have been saved to folder:") _
                                             .Append(_DirectoryPath)
                                    MessageBox.Show(sb_cancel.ToString(), sMessage, _
                                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                Case 1 'Overwrite All
                                    AlternateImages.Add(item)
                                    AlternatePaths.Add(sb.ToString())
                                    KeepChecking = False
                                Case 2 'Save To Missing Only
                                    KeepChecking = True
                                Case 3 'Save Alternate
                                    AlternateImages.Add(item)
                                    AlternatePaths.Add(sb.ToString())
                                    KeepChecking = True
                                Case 4 'Continue
                                    AlternateImages.Add(item)
                                    AlternatePaths.Add(sb.ToString())
                                    KeepChecking = False
                            End Select
                            Application.DoEvents()
                        Else
                            ' SaveImagePaths holds source paths and SaveImageFileNames the
                            ' matching targets, kept in step by index.
                            SaveImagePaths.Add(item)
                            SaveImageFileNames.Add(sb.ToString())
                        End If
                    Next
                    SaveImagePaths.AddRange(AlternateImages)
                    SaveImageFileNames.AddRange(AlternatePaths)

                    For Each item As String In SaveImagePaths
                        Try
                            ' An existing target is deleted first because File.Copy is called with
                            ' overwrite False and would otherwise throw.
                            If File.Exists(SaveImageFileNames(ImagesSaved)) Then File.Delete(SaveImageFileNames(ImagesSaved))
                            File.Copy(item, SaveImageFileNames(ImagesSaved), False)
                        Catch ex As Exception
                            Dim sb As New Text.StringBuilder()
                            sb.AppendLine(ex.Message) _
                              .AppendLine().Append(ex.StackTrace.ToString())
                            MessageBox.Show(sb.ToString(), sMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End Try
                        ImagesSaved += 1
                    Next
                Catch ex As Exception
                    Dim sb As New Text.StringBuilder()
                    sb.AppendLine(ex.Message) _
                      .AppendLine().Append(ex.StackTrace.ToString())
                    MessageBox.Show(sb.ToString(), sMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
        End If

        Dim sbNumberOfFiles As New Text.StringBuilder()
        ' Shows the last number generated, counting skipped names, e.g. 007 after numbering 005 to
        ' 007; the start number itself is not advanced.
        txtEndNumber.Text = FileName
        sbNumberOfFiles.Append(ImagesSaved.ToString()).AppendLine(" files have been saved to folder:") _
                       .Append(_DirectoryPath)
        MessageBox.Show(sbNumberOfFiles.ToString(), sMessage, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return True
    End Function

    ''' <summary>
    ''' Returns OverwriteForm.Overwrite, which SaveImages reads as 0 cancel, 1 overwrite all, 2
    ''' missing only, 3 alternate and 4 continue. The bitmap branch passes only the file name, the
    ''' .branedor branch the full path.
    ''' </summary>
    Private Function getOverwriteAnswer(ByVal Filename As String, ByVal Caption As String) As Integer
        Dim sb As New Text.StringBuilder()
        sb.Append(Filename).AppendLine(" already exists.").AppendLine() _
                           .Append("Overwrite file?")
        ' The dialog is modal and owned by this control, so the save loop waits for the answer.
        myOverwriteForm = New OverwriteForm(sb.ToString(), Caption)
        myOverwriteForm.ShowDialog(Me)
        myOverwriteForm.Dispose()
        Return myOverwriteForm.Overwrite
    End Function

    Private Function getFolder() As String
        Dim folderDialog As New FolderBrowserDialog()
        folderDialog.ShowNewFolderButton = True
        folderDialog.Description = "Please select a folder to save image files to."
        ' Opens at the folder in the slot about to be replaced, or at the application folder when
        ' the list is unset or the index is past its end.
        If IsNothing(My.Settings.SavedFileDirectoryPath) Then
            folderDialog.SelectedPath = My.Application.Info.DirectoryPath
        ElseIf SavedFileDirectoryPathIndex >= My.Settings.SavedFileDirectoryPath.Count Then
            folderDialog.SelectedPath = My.Application.Info.DirectoryPath
        Else
            folderDialog.SelectedPath = My.Settings.SavedFileDirectoryPath(SavedFileDirectoryPathIndex)
        End If
        If (folderDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            _DirectoryPath = folderDialog.SelectedPath
            ' An unset list starts as in the setting's default, with slot 0 empty.
            If IsNothing(My.Settings.SavedFileDirectoryPath) Then My.Settings.SavedFileDirectoryPath = New Specialized.StringCollection From {String.Empty}
            ' Example: list {"", A, B} with index 2 puts the new path in slot 2, and the index
            ' then wraps to 1, so the next pick replaces A. With the index past the end the path
            ' is appended instead, and the index restarts from 0, becoming 1.
            If SavedFileDirectoryPathIndex >= My.Settings.SavedFileDirectoryPath.Count Then
                SavedFileDirectoryPathIndex = 0
                My.Settings.SavedFileDirectoryPath.Add(_DirectoryPath)
            Else
                My.Settings.SavedFileDirectoryPath(SavedFileDirectoryPathIndex) = _DirectoryPath
            End If
            ' Wraps to 1, not 0.
            SavedFileDirectoryPathIndex += 1
            If SavedFileDirectoryPathIndex >= My.Settings.SavedFileDirectoryPath.Count Then
                SavedFileDirectoryPathIndex = 1
            End If
            ' The index is saved with the list so the rotation resumes in the next session.
            My.Settings.SavedFileDirectoryPathIndex = SavedFileDirectoryPathIndex
            My.Settings.Save()
            Return _DirectoryPath
        Else
            ' Nothing signals a cancelled dialog, and the caller then resets the combo selection.
            Return Nothing
        End If
    End Function

    Private Sub btnSaveFilesBRANEDOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveFilesBRANEDOR.Click
        SaveImages(BRANEDOR_FILE_TYPE)
    End Sub

    Private Sub nudPlaces_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudPlaces.ValueChanged
        ' Strips leading zeros and repads to the new width, e.g. "007" becomes "00007" at 5 places
        ' or "07" at 2; an all-zero entry such as "000" becomes zeros of the new width.
        txtStartNumber.Text = txtStartNumber.Text.TrimStart("0"c).PadLeft(Convert.ToInt32(nudPlaces.Value), "0"c)
    End Sub
#End Region
End Class
