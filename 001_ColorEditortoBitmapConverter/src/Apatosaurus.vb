''' <summary>
''' Imports Color Editor image files through a loader component, converts the selected one to a
''' bitmap for preview and saves it as a .bmp file. The loader's ImageSelected event drives
''' conversion through the manipulator, and the result goes to both the preview box and the
''' big-picture component. The save manager pulls converted images and file names on demand by
''' raising its GetImages and GetImageFullNames events. My.Settings keeps the last import folder for
''' each switch type, the last switch type, and a list of save folders with an index into it. Load
''' must run before the import, selection and save handlers, because those handlers use the fields
''' that Load assigns.
''' </summary>
<System.ComponentModel.ToolboxItem(True), _
System.ComponentModel.Description("A form that converts IS Color Editor files into bitmap files."), _
System.ComponentModel.DisplayName("Apatosaurus")> _
Public Class Apatosaurus

#Region "Properties"

    ''' <summary>
    ''' Loader, big-picture and save-manager fields are assigned in Load; WithEvents lets the
    ''' Handles clauses below receive their events.
    ''' </summary>
    Private WithEvents myCEIL As ColorEditorImageLoader
    Private WithEvents myCEIM As New ColorEditorImageManipulator
    Private WithEvents myBP As BigPicture
    Private WithEvents mySIM As SaveImageManager
    Private myImage As Image
    ''' <summary>
    ''' Index into the SavedFileDirectoryPath setting, which picks the folder the save dialog opens
    ''' in and the slot the next save writes.
    ''' </summary>
    Private SavedFileDirectoryPathIndex As Integer

#End Region

#Region "Events"

    Private Sub Apatosaurus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        UpgradeSettings()

        Me.lblVersion.Text = Me.lblVersion.Tag.ToString & Application.ProductVersion
        myCEIL = CEImageLoader
        myBP = TheBigPicture
        mySIM = SIManager

        Me.btnImport.BackColor = SystemColors.Highlight
        Me.btnImport.ForeColor = SystemColors.HighlightText
        SavedFileDirectoryPathIndex = My.Settings.SavedFileDirectoryPathIndex

        Me.ttMain.SetToolTip(Me.btnImport, "Import IS Color Editor images")
        Me.ttMain.SetToolTip(Me.btnSaveBitmap, "Save single file to bitmap using original name")

        Me.btnImport.Select()

    End Sub

#End Region

#Region "Methods"

    Private Sub UpgradeSettings()

        If My.Settings.UpgradeRequired Then
            My.Settings.Upgrade()
            My.Settings.UpgradeRequired = False
        End If

    End Sub

    Private Sub ImportFiles()

        If IsNothing(My.Settings.LastDirectoryPathSingle) Then
            myCEIL.DirectoryPath = My.Application.Info.DirectoryPath
        Else
            myCEIL.SwitchType = My.Settings.LastSwitchType
            ' The stored list is indexed by switch type, so each type reopens its own last folder.
            myCEIL.DirectoryPath = My.Settings.LastDirectoryPathSingle(myCEIL.SwitchType)
        End If

        If myCEIL.Import Then
            ' Folder and switch type are stored only after a successful import, so a cancelled
            ' import keeps the previous values. An unset list first gets one empty entry for every
            ' switch type, as in the setting's default.
            If IsNothing(My.Settings.LastDirectoryPathSingle) Then
                My.Settings.LastDirectoryPathSingle = New Specialized.StringCollection
                My.Settings.LastDirectoryPathSingle.AddRange(Enumerable.Repeat(String.Empty, [Enum].GetValues(GetType(LorlaVel.Enumerations.Switches)).Length).ToArray)
            End If
            My.Settings.LastDirectoryPathSingle(myCEIL.SwitchType) = myCEIL.DirectoryPath
            My.Settings.LastSwitchType = myCEIL.SwitchType
            My.Settings.Save()
            myCEIL.SelectImage(myCEIL.SelectedImageIndex)
        End If

    End Sub

    Private Sub Handle_myCEIL_ImageSelected(ByVal SelectedImageFullName As String) Handles myCEIL.ImageSelected

        Me.Cursor = Cursors.WaitCursor
        Dim OldLocation As Point = pbxSingle.Location
        Dim OldSize As Size = pbxSingle.Size

        ' Without a file name, the box is set to a 96 by 64 placeholder size before recentring.
        If IsNothing(SelectedImageFullName) Or SelectedImageFullName = String.Empty Then
            pbxSingle.Width = 96
            pbxSingle.Height = 64
        End If

        If System.IO.File.Exists(SelectedImageFullName) Then
            myImage = myCEIM.ConvertColorEditor2Bitmap(myCEIL.SelectedImageFullName, myCEIL.SwitchType)
            mySIM.SwitchType = myCEIL.SwitchType
            ' The safe name carried in Tag becomes the default file name in the save dialog.
            myImage.Tag = myCEIL.SelectedImageSafeName
            myBP.Image = myImage
            pbxSingle.Image = myImage
        Else
            myImage = Nothing
            myBP.Image = myImage
            pbxSingle.Image = myImage
        End If

        ' Integer halves of the size change keep the box's centre in place; for example, 200x100
        ' shrinking to 96x64 gives offsets of 52 and 18.
        Dim HorizontalOffset As Integer = (OldSize.Width - pbxSingle.Width) \ 2
        Dim VerticalOffset As Integer = (OldSize.Height - pbxSingle.Height) \ 2

        pbxSingle.Location = New Point(OldLocation.X + HorizontalOffset, OldLocation.Y + VerticalOffset)

        pbxSingle.Refresh()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Handle_mySIM_GetImages() Handles mySIM.GetImages

        Dim myImageList As New List(Of Image)
        Dim myCounter As Integer = 0

        For Each ImageFullName As String In myCEIL.ImageFullNames
            ' ImageFullNames and SwitchTypes are read as parallel lists, so each file is converted
            ' with the switch type at its own position.
            myImageList.Add(myCEIM.ConvertColorEditor2Bitmap(ImageFullName, myCEIL.SwitchTypes(myCounter)))
            myCounter += 1
        Next

        ' Images keep the order of ImageFullNames, matching the names handed over in GetCEFiles.
        mySIM.Images = myImageList.ToArray

    End Sub

    Private Sub Handle_mySIM_GetCEFiles() Handles mySIM.GetImageFullNames

        mySIM.ImageFullNames = myCEIL.ImageFullNames
        mySIM.ImageSafeNames = myCEIL.ImageSafeNames

    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        ImportFiles()
        ' Drops the highlight given in Load, since the import step has now been done.
        btnImport.BackColor = Color.Transparent
        btnImport.ForeColor = SystemColors.ControlText
        btnImport.Font = New Font(btnImport.Font, FontStyle.Regular)

        btnSaveBitmap.Select()

    End Sub

    Private Sub btnSaveBitmap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveBitmap.Click

        ' Nothing can be saved until a selected file has been converted.
        If IsNothing(myImage) Then Exit Sub

        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.Title = "Save As"
        saveFileDialog1.Filter = "Bitmap (*.bmp)|*.bmp"

        ' Falls back to the application folder when the list is unset or the index is past its
        ' end.
        If IsNothing(My.Settings.SavedFileDirectoryPath) Then
            saveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        ElseIf SavedFileDirectoryPathIndex >= My.Settings.SavedFileDirectoryPath.Count Then
            saveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        Else
            saveFileDialog1.InitialDirectory = My.Settings.SavedFileDirectoryPath(SavedFileDirectoryPathIndex)
        End If

        saveFileDialog1.OverwritePrompt = True
        saveFileDialog1.FileName = myImage.Tag.ToString

        If saveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The image is written before any setting changes, so a failing save never records its
            ' folder.
            myImage.Save(saveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Bmp)

            ' The dialog returns a full path, which is split at its last directory separator into
            ' folder and file name.
            Dim SaveDirectoryPath As String = saveFileDialog1.FileName.Substring(0, saveFileDialog1.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            ' For example, C:\out\a.bmp gives C:\out and a.bmp.
            Dim SaveFileName As String = saveFileDialog1.FileName.Substring(saveFileDialog1.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

            ' An unset list starts as in the setting's default, with slot 0 empty.
            If IsNothing(My.Settings.SavedFileDirectoryPath) Then My.Settings.SavedFileDirectoryPath = New Specialized.StringCollection From {String.Empty}
            ' Worked trace from list {""} with index 0: saving to folder A sets slot 0, and the
            ' index wraps to 1; saving to B finds 1 past the end, appends B, and leaves the index
            ' at 1. Every later save overwrites slot 1, so index 1 always holds the latest folder.
            If SavedFileDirectoryPathIndex >= My.Settings.SavedFileDirectoryPath.Count Then
                SavedFileDirectoryPathIndex = 0
                My.Settings.SavedFileDirectoryPath.Add(SaveDirectoryPath)
            Else
                My.Settings.SavedFileDirectoryPath(SavedFileDirectoryPathIndex) = SaveDirectoryPath
            End If

            SavedFileDirectoryPathIndex += 1
            If SavedFileDirectoryPathIndex >= My.Settings.SavedFileDirectoryPath.Count Then SavedFileDirectoryPathIndex = 1
            ' Persisting the index lets the next session open the dialog in the same slot.
            My.Settings.SavedFileDirectoryPathIndex = SavedFileDirectoryPathIndex
            My.Settings.Save()

            MessageBox.Show(SaveFileName & " file has been saved to folder:" & Environment.NewLine & SaveDirectoryPath, "File Saved", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)

        End If

    End Sub

#End Region

End Class
