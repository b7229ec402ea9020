Imports System.Configuration
Imports System.Drawing.Imaging
Imports System.IO
Imports LorlaVel

''' <summary>
''' Starts each test from the program's default settings, with a folder of its own for the files
''' it makes.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    ''' <summary>
    ''' Pixels are compared as ARGB integers because Color equality also compares names, so
    ''' Color.White would not equal the same white read back by GetPixel.
    ''' </summary>
    Protected Shared ReadOnly White As Integer = Color.White.ToArgb()
    Protected Shared ReadOnly Black As Integer = Color.Black.ToArgb()
    ''' <summary>
    ''' An instance field, and xUnit builds a new instance for each test, so every test gets its own
    ''' 32-hex-digit folder that Dispose later deletes.
    ''' </summary>
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        ' Reset returns every setting to its default before the program starts, so no test sees
        ' folders or values left by another.
        Settings.Reset()
        ' The folder joins the saved-folder list so that the program's directory combo lists it;
        ' SetSaveNames then picks it by IndexOf.
        CType(Settings("SavedFileDirectoryPath"), Specialized.StringCollection).Add(Folder)
    End Sub

    Protected Shared ReadOnly Property Settings() As ApplicationSettingsBase
        Get
            ' MySettings is Friend in the program assembly, so it is reached by reflection, with
            ' the Apatosaurus type used only to find that assembly.
            Dim settingsType As Type = GetType(Apatosaurus).Assembly.GetType("ColorEditortoBitmapConverter.My.MySettings")
            ' Default is a shared property, hence the Nothing target; the instance returned is the
            ' one the running program reads, so changes made here reach it.
            Return CType(settingsType.GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)
        End Get
    End Property

    ''' <summary>
    ''' Writes a Color Editor file: the header of its switch type, then the pixel bytes, padded with
    ''' zeros to the size that the loader takes.
    ''' </summary>
    Protected Function MakeFile(ByVal name As String, ByVal switchType As Enumerations.Switches, ByVal ParamArray pixels() As Byte) As String
        ' The header is a string of sixteen hex digits, turned two digits at a time into the eight
        ' header bytes below.
        Dim header As String = New Enumerations().ColorEditorHeader(switchType)
        ' The size enum is looked up by the switch type's name, since the two enums share member
        ' names; a VB array is declared by its upper bound, hence the -1, and unwritten bytes stay
        ' zero.
        Dim bytes(CInt([Enum].Parse(GetType(Enumerations.ImageByteSizesColorEditor), switchType.ToString())) - 1) As Byte
        For i As Integer = 0 To 7
            bytes(i) = Convert.ToByte(header.Substring(i * 2, 2), 16)
        Next
        ' Pixels start right after the eight header bytes; passing none leaves an all-zero,
        ' all-black image, and passing more than the file holds makes CopyTo throw.
        pixels.CopyTo(bytes, 8)
        Dim fullName As String = Path.Combine(Folder, name)
        File.WriteAllBytes(fullName, bytes)
        Return fullName
    End Function

    Protected Shared Function StartProgram() As Apatosaurus
        Dim program As New Apatosaurus()
        ' The form is shown rather than run with Application.Run; the message loops the test
        ' thread needs come from the modal dialogs the program opens.
        program.Show()
        Return program
    End Function

    Protected Shared Function ImageLoader(ByVal program As Apatosaurus) As ColorEditorImageLoader
        Return Find(Of ColorEditorImageLoader)(program, "CEImageLoader")
    End Function

    Protected Shared Function Find(Of T As Control)(ByVal owner As Control, ByVal name As String) As T
        ' Searching all children with Single makes a missing or duplicated control name fail the
        ' test at once instead of acting on the wrong control.
        Return CType(owner.Controls.Find(name, True).Single(), T)
    End Function

    Protected Shared Function Argb(ByVal picture As Image, ByVal x As Integer, ByVal y As Integer) As Integer
        Return CType(picture, Bitmap).GetPixel(x, y).ToArgb()
    End Function

    ''' <summary>
    ''' Types a file name into the file dialog that Mono shows and presses its Open or Save button.
    ''' </summary>
    Protected Shared Sub ChooseFile(ByVal dialog As Form, ByVal fileName As String)
        ' The exact-type check skips ComboBox subclasses, and the editable DropDown style marks
        ' the file-name box; several quoted names in one string select several files.
        dialog.Controls.OfType(Of ComboBox)().First(Function(box) box.GetType() Is GetType(ComboBox) AndAlso box.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
        dialog.Controls.OfType(Of Button)().First(Function(button) button.Text = "Open" OrElse button.Text = "Save").PerformClick()
    End Sub

    Protected Shared Sub Click(ByVal owner As Control, ByVal name As String)
        Find(Of Button)(owner, name).PerformClick()
    End Sub

    Protected Sub SetSaveNames(ByVal program As Apatosaurus, ByVal startNumber As String, ByVal places As Integer, ByVal identifier As String)
        ' The folder is chosen in the combo as a user does: the index changes, then the choice is committed.
        Dim folders As ComboBox = Find(Of ComboBox)(program, "cbxDirectory")
        folders.SelectedIndex = folders.Items.IndexOf(Folder)
        ' Setting SelectedIndex in code raises SelectedIndexChanged but not
        ' SelectionChangeCommitted, so the protected handler is invoked directly.
        Raise(folders, "OnSelectionChangeCommitted", EventArgs.Empty)
        Find(Of TextBox)(program, "txtStartNumber").Text = startNumber
        ' NumericUpDown.Value throws if places falls outside the control's Minimum and Maximum.
        Find(Of NumericUpDown)(program, "nudPlaces").Value = places
        Find(Of TextBox)(program, "txtFileNameIdentifier").Text = identifier
    End Sub

    Protected Function SavedSizes(ByVal pattern As String) As String()
        ' GetFiles returns files in no fixed order, so names are sorted; joining name and length
        ' lets one assertion check both. For example, start 7, places 3 and "_img" yield
        ' "007_img.bmp:" followed by its size.
        Return Directory.GetFiles(Folder, pattern).OrderBy(Function(name) name).Select(Function(name) Path.GetFileName(name) & ":" & New FileInfo(name).Length).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Recursive delete removes every file the test wrote along with the folder.
        Directory.Delete(Folder, True)
    End Sub
End Class

Public Class ConversionTests
    Inherits ProgramTest

    <Fact>
    Public Sub OneBitRowsReadLeftmostPixelFromTheHighBitAndTopRowFirst()
        ' 96 pixels at eight per byte make 12 bytes per row, and 64 rows fill the whole 768-byte
        ' pixel area.
        Dim pixels(12 * 64 - 1) As Byte
        ' 0x80 sets only the high bit of row 0's first byte, so pixel (0,0) is lit and (1,0) is
        ' not.
        pixels(0) = &H80
        ' Byte 11 is the last of row 0, and its low bit is pixel 95.
        pixels(11) = &H1
        ' Byte 12 begins row 1, and 0x40 is its second bit, so (1,1) is lit while (0,1) stays
        ' black.
        pixels(12) = &H40
        Dim picture As Image = New ColorEditorImageManipulator().ConvertColorEditor2Bitmap(MakeFile("mono.bin", Enumerations.Switches.OLED96X64, pixels), Enumerations.Switches.OLED96X64)
        Assert.Equal(PixelFormat.Format1bppIndexed, picture.PixelFormat)
        Assert.Equal(New Size(96, 64), picture.Size)
        Assert.Equal({White, Black, White, Black, White}, {Argb(picture, 0, 0), Argb(picture, 1, 0), Argb(picture, 95, 0), Argb(picture, 0, 1), Argb(picture, 1, 1)})
    End Sub

    <Fact>
    Public Sub SixteenBitPixelsAreRgb565HighByteFirstScaledToEightBits()
        ' Traced through the 565 split: 0xF800 gives red 31, scaled to 255; 0x07E0 gives green 63,
        ' scaled to 255; 0x001F gives blue 255; 0x8410 gives red 16, green 32 and blue 16, which
        ' become 132, 130 and 132; 0xFFFF is white. Pixel (0,1) falls in the zero padding and
        ' reads black.
        Dim picture As Image = New ColorEditorImageManipulator().ConvertColorEditor2Bitmap(MakeFile("color.bin", Enumerations.Switches.OLED52X36, _
            &HF8, &H0, &H7, &HE0, &H0, &H1F, &H84, &H10, &HFF, &HFF), Enumerations.Switches.OLED52X36)
        Assert.Equal(PixelFormat.Format24bppRgb, picture.PixelFormat)
        Assert.Equal(New Size(52, 36), picture.Size)
        Dim expected() As Color = {Color.FromArgb(255, 0, 0), Color.FromArgb(0, 255, 0), Color.FromArgb(0, 0, 255), Color.FromArgb(132, 130, 132), Color.White, Color.Black}
        Assert.Equal(expected.Select(Function(c) c.ToArgb()), {Argb(picture, 0, 0), Argb(picture, 1, 0), Argb(picture, 2, 0), Argb(picture, 3, 0), Argb(picture, 4, 0), Argb(picture, 0, 1)})
    End Sub
End Class

Public Class ImportTests
    Inherits ProgramTest

    <Fact>
    Public Sub ImportedFilesShowOneToOneAndSixTimesLargerWithAndWithoutTheGrid()
        ' Rows of this 64-wide type are 8 bytes: 0xA0 lights pixels 0 and 2 of row 0, and the 0x01
        ' in byte 8 lights pixel 7 of row 1.
        Dim oneBit As String = MakeFile("lcd.bin", Enumerations.Switches.LCD64X32, &HA0, 0, 0, 0, 0, 0, 0, 0, &H1)
        ' A 96-wide row of RGB565 takes 192 bytes, so bytes 192 and 193 hold pixel (0,1), set to
        ' white; bytes 0 to 3 make pixels 0 and 1 red and green.
        Dim colorPixels(193) As Byte
        colorPixels(0) = &HF8
        colorPixels(2) = &H7
        colorPixels(3) = &HE0
        colorPixels(192) = &HFF
        colorPixels(193) = &HFF
        Dim sixteenBit As String = MakeFile("color.bin", Enumerations.Switches.OLED96X64C, colorPixels)
        Using program As Apatosaurus = StartProgram()
            Dim loader As ColorEditorImageLoader = ImageLoader(program)
            Assert.True(loader.Import({oneBit, "01", "2"}))
            Assert.True(loader.Import({sixteenBit, "0001", "6"}))
            Dim preview As PictureBox = Find(Of PictureBox)(program, "pbxSingle")
            Dim big As PictureBox = Find(Of PictureBox)(program, "pbxBig")
            Dim grid As CheckBox = Find(Of CheckBox)(program, "cbxGrid")

            loader.SelectImage(0)
            Assert.Equal(New Size(64, 32), preview.Image.Size)
            Assert.Equal({White, Black, White, White}, {Argb(preview.Image, 0, 0), Argb(preview.Image, 1, 0), Argb(preview.Image, 2, 0), Argb(preview.Image, 7, 1)})
            ' Each source pixel becomes a 6 by 6 block: 64 by 32 grows to 384 by 192.
            Assert.Equal(New Size(384, 192), big.Image.Size)
            ' Big-image coordinates divided by 6 give the source pixel, so (47,11) is source
            ' (7,1), which is lit.
            Assert.Equal({White, White, Black, White, White}, {Argb(big.Image, 0, 0), Argb(big.Image, 5, 5), Argb(big.Image, 6, 0), Argb(big.Image, 12, 0), Argb(big.Image, 47, 11)})

            grid.Checked = True
            Dim gray As Integer = Color.Gray.ToArgb()
            ' With the grid on, the block edges at multiples of 6 turn gray, such as (0,0) and
            ' (6,3), while block centres like (3,3) and (9,3) keep their pixel colour.
            Assert.Equal({gray, gray, White, Black}, {Argb(big.Image, 0, 0), Argb(big.Image, 6, 3), Argb(big.Image, 3, 3), Argb(big.Image, 9, 3)})

            loader.SelectImage(1)
            ' The scaled full-green pixel is (0,255,0), which is Color.Lime; Color.Green is a
            ' darker value.
            Assert.Equal({Color.Red.ToArgb(), Color.Lime.ToArgb(), Black, White}, {Argb(preview.Image, 0, 0), Argb(preview.Image, 1, 0), Argb(preview.Image, 2, 0), Argb(preview.Image, 0, 1)})
            Assert.Equal(New Size(576, 384), big.Image.Size)
            ' The grid stays checked across the change of image, so the 16-bit picture is drawn
            ' with gray block edges too.
            Assert.Equal({gray, Color.Red.ToArgb(), Color.Lime.ToArgb(), White}, {Argb(big.Image, 0, 0), Argb(big.Image, 3, 3), Argb(big.Image, 9, 3), Argb(big.Image, 3, 9)})
            grid.Checked = False
            ' Unchecking redraws the same image, and the corner shows the red pixel again.
            Assert.Equal(Color.Red.ToArgb(), Argb(big.Image, 0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub OnlyFilesOfAColorEditorSizeAndHeaderAreImported()
        MakeFile("good.bin", Enumerations.Switches.OLED96X64)
        ' This switch type has a Color Editor header and size, yet the assertions below show the
        ' file is still left out.
        MakeFile("lcd36.bin", Enumerations.Switches.LCD36X24)
        ' Only the first 100 bytes are kept, so the size no longer matches any type.
        File.WriteAllBytes(Path.Combine(Folder, "short.bin"), File.ReadAllBytes(Path.Combine(Folder, "good.bin")).Take(100).ToArray())
        Dim wrongHeader() As Byte = File.ReadAllBytes(Path.Combine(Folder, "good.bin"))
        ' The size is right but the first header byte no longer matches.
        wrongHeader(0) = &H0
        File.WriteAllBytes(Path.Combine(Folder, "header.bin"), wrongHeader)

        Using program As Apatosaurus = StartProgram()
            ' After the start, which upgrades the settings: the dialog opens in the last folder.
            Dim lastFolders As New Specialized.StringCollection()
            ' The list is indexed by switch type, so seven copies let any index up to 6 find the
            ' folder.
            lastFolders.AddRange(Enumerable.Repeat(Folder, 7).ToArray())
            Settings("LastDirectoryPathSingle") = lastFolders
            Dim loader As ColorEditorImageLoader = ImageLoader(program)
            Using answerer As New DialogAnswerer(Sub(dialog) If dialog.Text = "Please select an image file" Then ChooseFile(dialog, """good.bin"" ""lcd36.bin"" ""short.bin"" ""header.bin""") Else dialog.Close())
                Click(program, "btnImport")
                ' One good file in a mixed selection is enough that no error message follows the
                ' file dialog.
                Assert.Equal({"Please select an image file"}, answerer.Captions)
            End Using
            Assert.Equal(1, loader.Count)
            Assert.Equal({Path.Combine(Folder, "good.bin")}, loader.ImageFullNames)
            Assert.Equal({CInt(Enumerations.Switches.OLED96X64)}, loader.SwitchTypes)

            Using answerer As New DialogAnswerer(Sub(dialog) If dialog.Text = "Please select an image file" Then ChooseFile(dialog, """short.bin"" ""header.bin""") Else dialog.Close())
                Click(program, "btnImport")
                ' A selection with no acceptable file adds the incompatibility message and imports
                ' nothing.
                Assert.Equal({"Please select an image file", "Incompatible file(s) selected."}, answerer.Captions)
            End Using
            Assert.Equal(1, loader.Count)

            ' With the folder list still unset, a successful import starts the list.
            Settings("LastDirectoryPathSingle") = Nothing
            ' A full path is typed because, with the list unset, the dialog's starting folder is
            ' not known.
            Using answerer As New DialogAnswerer(Sub(dialog) If dialog.Text = "Please select an image file" Then ChooseFile(dialog, Path.Combine(Folder, "good.bin")) Else dialog.Close())
                Click(program, "btnImport")
            End Using
            Assert.Equal(2, loader.Count)
            ' The new list holds the folder at the index of the imported file's switch type.
            Assert.Equal(Folder, CType(Settings("LastDirectoryPathSingle"), Specialized.StringCollection)(Enumerations.Switches.OLED96X64))
        End Using
    End Sub

    <Fact>
    Public Sub BigPictureEnlargesBitmapsOfEveryFormatAndWidthSixTimes()
        Dim colors() As Color = {Color.Red, Color.White, Color.Blue, Color.Black, Color.Lime, Color.White}
        Using big As New BigPicture()
            ' Odd widths leave padding at the end of each row of a 24-bit bitmap; a 32-bit one
            ' is enlarged the same way.
            For Each format As PixelFormat In {PixelFormat.Format24bppRgb, PixelFormat.Format32bppArgb}
                Dim small As New Bitmap(3, 2, format)
                For i As Integer = 0 To 5
                    ' Colours go in row by row: i Mod 3 is the column and i \ 3 the row.
                    small.SetPixel(i Mod 3, i \ 3, colors(i))
                Next
                big.Image = small
                Assert.Equal(New Size(18, 12), big.Image.Size)
                ' Each sample lies at a corner of a 6 by 6 block, for example (11,5) in source
                ' pixel (1,0) and (6,11) in source pixel (1,1).
                Assert.Equal(colors.Select(Function(c) c.ToArgb()), {Argb(big.Image, 0, 0), Argb(big.Image, 11, 5), Argb(big.Image, 17, 0), Argb(big.Image, 5, 6), Argb(big.Image, 6, 11), Argb(big.Image, 17, 11)})
            Next

            ' A 1-bit row of 36 pixels is padded to 8 bytes, more than its 216 enlarged pixels hold.
            Dim oneBit As New Bitmap(36, 2, PixelFormat.Format1bppIndexed)
            Dim bits As BitmapData = oneBit.LockBits(New Rectangle(0, 0, 36, 2), ImageLockMode.WriteOnly, PixelFormat.Format1bppIndexed)
            ' Byte 4 of row 0 covers pixels 32 to 39, and 0x10 is the fourth bit from the top, so
            ' pixel 35 is lit; its block starts at x 210.
            Runtime.InteropServices.Marshal.WriteByte(bits.Scan0, 4, &H10)
            ' An offset of one stride is the first byte of row 1, and 0x80 lights pixel (0,1).
            Runtime.InteropServices.Marshal.WriteByte(bits.Scan0, bits.Stride, &H80)
            oneBit.UnlockBits(bits)
            big.Image = oneBit
            Assert.Equal(New Size(216, 12), big.Image.Size)
            ' Black at x 209 and white at x 210 show that the block edge lands exactly at 35 times
            ' 6, so the padding bits after pixel 35 are not drawn.
            Assert.Equal({Black, White, Black, White, Black}, {Argb(big.Image, 209, 5), Argb(big.Image, 210, 5), Argb(big.Image, 0, 5), Argb(big.Image, 5, 6), Argb(big.Image, 210, 11)})
        End Using
    End Sub
End Class

Public Class SaveTests
    Inherits ProgramTest

    <Fact>
    Public Sub BatchSavesWriteNumberedBitmapsAndBranedorCopies()
        ' Both files are all zeros after the header, so only names and sizes matter here.
        Dim oneBit As String = MakeFile("lcd.bin", Enumerations.Switches.LCD64X32)
        Dim sixteenBit As String = MakeFile("color.bin", Enumerations.Switches.OLED96X64C)
        Using program As Apatosaurus = StartProgram()
            Dim loader As ColorEditorImageLoader = ImageLoader(program)
            loader.Import({oneBit, "01", "2"})
            loader.Import({sixteenBit, "0001", "6"})
            ' Numbers start at 7 with three places, so the two images become 007 and 008.
            SetSaveNames(program, "7", 3, "_img")

            Using answerer As New DialogAnswerer()
                Click(program, "btnSaveBitmaps")
                Click(program, "btnSaveFilesBRANEDOR")
                Assert.Equal({"Save Images to Bitmap Message", "Save Images to BRANEDOR Message"}, answerer.Captions)
            End Using
            ' Each bitmap's length equals the byte size listed for its switch type, whatever the
            ' image content.
            Assert.Equal({"007_img.bmp:" & Enumerations.ImageByteSizes.LCD64X32, "008_img.bmp:" & Enumerations.ImageByteSizes.OLED96X64C}, SavedSizes("*.bmp"))
            ' The BRANEDOR file is a byte-for-byte copy of the source file.
            Assert.Equal(File.ReadAllBytes(oneBit), File.ReadAllBytes(Path.Combine(Folder, "007_img.branedor")))
            Assert.Equal(File.ReadAllBytes(sixteenBit), File.ReadAllBytes(Path.Combine(Folder, "008_img.branedor")))
            ' The end-number box shows the last number used, padded to the chosen places.
            Assert.Equal("008", Find(Of TextBox)(program, "txtEndNumber").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExistingFilesAreKeptAsTheOverwriteDialogAnswers()
        Dim oneBit As String = MakeFile("lcd.bin", Enumerations.Switches.LCD64X32)
        Using program As Apatosaurus = StartProgram()
            Dim loader As ColorEditorImageLoader = ImageLoader(program)
            loader.Import({oneBit, "01", "2"})
            ' Importing the same file twice gives two list entries, and so two output names.
            loader.Import({oneBit, "01", "2"})
            SetSaveNames(program, "1", 1, "x")
            Dim first As String = Path.Combine(Folder, "1x.bmp")
            Dim second As String = Path.Combine(Folder, "2x.bmp")
            ' A short text body makes any overwrite visible by a changed content and length.
            File.WriteAllText(first, "kept")

            ' Closing the dialog answers Cancel, and nothing is written.
            Using answerer As New DialogAnswerer()
                Click(program, "btnSaveBitmaps")
                ' The overwrite question carries the same caption as the message that follows it.
                Assert.Equal({"Save Images to Bitmap Message", "Save Images to Bitmap Message"}, answerer.Captions)
            End Using
            ' Cancel at the first conflict stops the batch before the second file is written.
            Assert.False(File.Exists(second))

            Using answerer As New DialogAnswerer(Sub(dialog) If TypeOf dialog Is OverwriteForm Then dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save To Missing Only").PerformClick() Else dialog.Close())
                Click(program, "btnSaveBitmaps")
                Assert.Equal(2, answerer.Captions.Count)
            End Using
            Assert.Equal("kept", File.ReadAllText(first))
            ' The missing second file is written at full bitmap size.
            Assert.Equal(Enumerations.ImageByteSizes.LCD64X32, New FileInfo(second).Length)

            ' Overwrite All writes this file, every later one and those queued by earlier answers.
            File.WriteAllText(second, "kept")
            ' Answers are used in order: Save Alternate for the first conflict, then Overwrite All
            ' for the second.
            Dim answers As New Queue(Of String)({"Save Alternate", "Overwrite All"})
            Using answerer As New DialogAnswerer(Sub(dialog)
                                                     If TypeOf dialog Is OverwriteForm Then
                                                         ' Dequeue throws if more overwrite questions appear
                                                         ' than answers were queued.
                                                         Dim answer As String = answers.Dequeue()
                                                         dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = answer).PerformClick()
                                                     Else
                                                         dialog.Close()
                                                     End If
                                                 End Sub)
                Click(program, "btnSaveBitmaps")
                Assert.Equal(3, answerer.Captions.Count)
            End Using
            ' Only the two numbered files exist afterwards, and both are full size, so the first
            ' file was overwritten as well.
            Assert.Equal({"1x.bmp:" & Enumerations.ImageByteSizes.LCD64X32, "2x.bmp:" & Enumerations.ImageByteSizes.LCD64X32}, SavedSizes("*.bmp"))

            File.WriteAllText(Path.Combine(Folder, "1x.branedor"), "kept")
            File.WriteAllText(Path.Combine(Folder, "2x.branedor"), "kept")
            Using answerer As New DialogAnswerer(Sub(dialog) If TypeOf dialog Is OverwriteForm Then dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Overwrite All").PerformClick() Else dialog.Close())
                Click(program, "btnSaveFilesBRANEDOR")
                ' Two dialogs: one question, answered with Overwrite All, and the closing message.
                Assert.Equal(2, answerer.Captions.Count)
            End Using
            Assert.Equal(File.ReadAllBytes(oneBit), File.ReadAllBytes(Path.Combine(Folder, "1x.branedor")))
            Assert.Equal(File.ReadAllBytes(oneBit), File.ReadAllBytes(Path.Combine(Folder, "2x.branedor")))
        End Using
    End Sub

    <Fact>
    Public Sub NewDirectoryEntryStoresTheChosenFolderWhenNoFolderIsSavedYet()
        Using program As Apatosaurus = StartProgram()
            ' The list is cleared after the start, once the program has read its settings.
            Settings("SavedFileDirectoryPath") = Nothing
            Dim folders As ComboBox = Find(Of ComboBox)(program, "cbxDirectory")
            Using answerer As New DialogAnswerer(Sub(dialog) dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
                ' Index 0 is the combo's new-directory entry, which opens the folder dialog.
                folders.SelectedIndex = 0
                Raise(folders, "OnSelectionChangeCommitted", EventArgs.Empty)
                ' Exactly one dialog, the folder chooser, is shown and confirmed.
                Assert.Single(answerer.Captions)
            End Using
            Dim chosen As String = folders.SelectedItem.ToString()
            Assert.True(Directory.Exists(chosen))
            Assert.Contains(chosen, CType(Settings("SavedFileDirectoryPath"), Specialized.StringCollection).Cast(Of String)())
            ' The chosen folder reaches both the stored settings and the save manager's
            ' DirectoryPath.
            Assert.Equal(chosen, program.Controls.Find("SIManager", True).OfType(Of SaveImageManager)().Single().DirectoryPath)
        End Using
    End Sub
End Class

Public Class RemoveAndSingleSaveTests
    Inherits ProgramTest

    <Fact>
    Public Sub BatchSaveAfterRemovingFirstAndLastWritesOnlyTheImagesStillListed()
        Using program As Apatosaurus = StartProgram()
            Dim loader As ColorEditorImageLoader = ImageLoader(program)
            loader.Import({MakeFile("a.bin", Enumerations.Switches.LCD64X32), "01", "2"})
            loader.Import({MakeFile("b.bin", Enumerations.Switches.OLED96X64C), "0001", "6"})
            loader.Import({MakeFile("c.bin", Enumerations.Switches.OLED96X64C), "0001", "6"})
            loader.Import({MakeFile("d.bin", Enumerations.Switches.LCD64X32), "01", "2"})
            Dim tools As ToolStrip = Find(Of ToolStrip)(program, "tsEdit")
            tools.Items("tsbtnRemoveFirst").PerformClick()
            ' With a and d removed, only the two 16-bit images b and c remain.
            tools.Items("tsbtnRemoveLast").PerformClick()
            SetSaveNames(program, "1", 1, "x")

            Using answerer As New DialogAnswerer()
                Click(program, "btnSaveBitmaps")
            End Using
            ' Numbering restarts at 1 for the remaining images, and both sizes are those of the
            ' 16-bit type.
            Assert.Equal({"1x.bmp:" & Enumerations.ImageByteSizes.OLED96X64C, "2x.bmp:" & Enumerations.ImageByteSizes.OLED96X64C}, SavedSizes("*.bmp"))
        End Using
    End Sub

    <Fact>
    Public Sub SingleSaveWritesTheChosenFileAndSaysSo()
        Dim oneBit As String = MakeFile("lcd.bin", Enumerations.Switches.LCD64X32)
        Using program As Apatosaurus = StartProgram()
            Dim loader As ColorEditorImageLoader = ImageLoader(program)
            loader.Import({oneBit, "01", "2"})
            loader.SelectImage(0)
            Dim target As String = Path.Combine(Folder, "single.bmp")
            Using answerer As New DialogAnswerer(Sub(dialog) If dialog.Text = "Save As" Then ChooseFile(dialog, target) Else dialog.Close())
                Click(program, "btnSaveBitmap")
                Assert.Equal({"Save As", "File Saved"}, answerer.Captions)
            End Using
            ' The single bitmap has the size listed for its switch type.
            Assert.Equal(Enumerations.ImageByteSizes.LCD64X32, New FileInfo(target).Length)

            ' The first save with the folder list still unset starts the list.
            Settings("SavedFileDirectoryPath") = Nothing
            target = Path.Combine(Folder, "first.bmp")
            Using answerer As New DialogAnswerer(Sub(dialog) If dialog.Text = "Save As" Then ChooseFile(dialog, target) Else dialog.Close())
                Click(program, "btnSaveBitmap")
                Assert.Equal({"Save As", "File Saved"}, answerer.Captions)
            End Using
            Assert.Equal(Enumerations.ImageByteSizes.LCD64X32, New FileInfo(target).Length)
            ' Saving to a path adds its folder to the list that had been cleared.
            Assert.Contains(Folder, CType(Settings("SavedFileDirectoryPath"), Specialized.StringCollection).Cast(Of String)())
        End Using
    End Sub
End Class
