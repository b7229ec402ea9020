Option Explicit On
Option Strict On

Imports System.ComponentModel

''' <summary>
''' A component that displays a large scale image of a smaller image.
''' </summary>
<DisplayName("BigPicture"), _
Description("A component that displays a large scale image of a smaller image.")> _
 Partial Public Class BigPicture

    Private OriginalImage As Bitmap
    Private _Image As Bitmap
    ''' <summary>
    ''' Scale factor used by both scaling routines, the grid and the 96 x 64 display area. The
    ''' designer sizes pbxBig at 576 x 384 to match a value of 6.
    ''' </summary>
    Private SquareSize As Integer = 6

    ''' <summary>
    ''' The scaled up image
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Properties"), _
    Description("The big image."), _
    Browsable(True)> _
    Property Image() As Image
        Get
            Return _Image
        End Get
        Set(ByVal value As Image)
            ' DrawGrid exits before touching pbxBig when there is no image, so the picture box is
            ' cleared here.
            If IsNothing(value) Then
                _Image = Nothing
                pbxBig.Image = _Image
            Else
                ' DirectCast throws if the image is not a Bitmap.
                Dim tmpBMP As Bitmap = DirectCast(value, Bitmap)
                ' Only 1-bit images go through the 1-bit path, which reads each source bit as one
                ' pixel. Any other format goes through the colour path, which reads it as 24-bit.
                If tmpBMP.PixelFormat <> Imaging.PixelFormat.Format1bppIndexed Then
                    _Image = ScaleColorImage(tmpBMP, value.Width * SquareSize, value.Height * SquareSize)
                Else
                    _Image = ScaleImage(tmpBMP, value.Width * SquareSize, value.Height * SquareSize)
                End If
            End If
            ' Saved before DrawGrid so that unchecking the grid can restore the plain image.
            OriginalImage = _Image
            DrawGrid()
        End Set
    End Property


    Public Sub New()
        InitializeComponent()
        ttBigPicture.SetToolTip(pbxBig, "Scaled image x" & SquareSize.ToString() & " bigger than actual image")
        ttBigPicture.SetToolTip(cbxGrid, "Add or remove grid")
        ttBigPicture.Active = True
    End Sub

    Private Sub cbxGrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxGrid.CheckedChanged
        DrawGrid()
    End Sub

    Private Sub DrawGrid()

        If cbxGrid.Checked Then
            If IsNothing(_Image) Then Exit Sub 'Can't draw grid if image is missing

            ' _Image has no grid at this point, whether it came from the Image setter or was
            ' restored by unchecking. This keeps OriginalImage ungridded.
            OriginalImage = _Image

            'Create a new transparent bitmap to draw grid lines on
            Dim gBMP As Bitmap
            ' The grid covers a 96 x 64 source area, 576 x 384 at six times. Lines outside the
            ' image are clipped when drawn onto it.
            gBMP = New Bitmap(96 * SquareSize, 64 * SquareSize)

            'Draw grid onto gBMP
            Dim gGfx As Graphics = Graphics.FromImage(gBMP)
            Dim gPen As Pen = New Pen(Color.Gray)

            Dim SquareX As Integer
            Dim SquareY As Integer
            Dim RectSquare As Rectangle
            For i As Integer = 0 To _Image.Height - 1
                For ii As Integer = 0 To _Image.Width - 1
                    'Draw a grid square
                    RectSquare = New Rectangle(SquareX, SquareY, SquareSize, SquareSize)
                    gGfx.DrawRectangle(gPen, RectSquare)

                    SquareX += SquareSize
                    ' Wrap to the next grid row at the right edge of the scaled image.
                    If SquareX >= _Image.Width * SquareSize Then
                        SquareX = 0
                        SquareY += SquareSize
                    End If
                Next
            Next
            gGfx.Dispose()
            gPen.Dispose()

            'Draw gBMP on top of the _Image bitmap
            Dim GriddedBMP As Bitmap = New Bitmap(_Image)
            ' Graphics.FromImage throws on an indexed format such as the 1-bit scaled image, so
            ' the grid is drawn onto the copy made above. That also leaves OriginalImage without a
            ' grid.
            Dim GridGfx As Graphics = Graphics.FromImage(GriddedBMP)
            GridGfx.DrawImage(gBMP, 0, 0, gBMP.Width, gBMP.Height)
            GridGfx.Dispose()
            gBMP.Dispose()

            'Set_Image to the newly drawn image
            _Image = GriddedBMP

        Else 'checked is false
            'Restore original image
            _Image = OriginalImage
        End If 'cbxGrid.Checked

        If IsNothing(_Image) Then Exit Sub  'Leave draw routine if no image

        pbxBig.Width = _Image.Width
        pbxBig.Height = _Image.Height

        UpdateBigImage(_Image)
    End Sub

    Private Function ScaleImage(ByVal srcBMP As Bitmap, ByVal NewWidth As Integer, ByVal NewHeight As Integer) As Bitmap
        'To store scaled pixels
        ScaleImage = Nothing
        If IsNothing(srcBMP) Then Exit Function

        'Lock source bitmap and get bitmap data.....
        Dim lckRECT As New Rectangle(0, 0, srcBMP.Width, srcBMP.Height)
        ' Locked in its own pixel format so the raw bytes keep the layout parsed below.
        Dim lckData As Imaging.BitmapData = srcBMP.LockBits(lckRECT, Imaging.ImageLockMode.ReadOnly, srcBMP.PixelFormat)

        'Create a new Color-indexed bitmap to draw larger image on
        Dim NewBMP As New Bitmap(NewWidth, NewHeight, Imaging.PixelFormat.Format1bppIndexed)

        'Lock destination bitmap and get bitmap data...
        lckRECT = New Rectangle(0, 0, NewBMP.Width, NewBMP.Height)
        Dim bmpData As Imaging.BitmapData = NewBMP.LockBits(lckRECT, Imaging.ImageLockMode.WriteOnly, NewBMP.PixelFormat)

        Dim bLen As Integer = lckData.Stride * lckData.Height
        Dim bytes(bLen) As Byte  'Buffer for image data from the original picture

        Dim index As Integer = 0
        Dim tmpByteArray As List(Of Byte)

        Dim outPixels As New List(Of Byte) 'To store output pixels
        Runtime.InteropServices.Marshal.Copy(lckData.Scan0, bytes, 0, bLen)
        Dim ValueToCheck As Byte = 128
        Dim testbit As Byte
        Dim PixelData As System.Text.StringBuilder = New System.Text.StringBuilder()
        For Each b As Byte In bytes
            For bitScan As Integer = 0 To 7
                ' Bits are read most significant first, the leftmost pixel in 1-bit data. For
                ' example, a byte of &HA0 gives pixels 1,0,1,0,0,0,0,0.
                testbit = b And (ValueToCheck >> bitScan)
                If testbit = 0 Then
                    For xzoom As Integer = 0 To SquareSize - 1
                        PixelData.Append("0")
                    Next
                Else
                    For xzoom As Integer = 0 To SquareSize - 1
                        PixelData.Append("1")
                    Next
                End If 'End testbit = 0
            Next bitScan

            index += 1
            ' A source row ends after Stride bytes, padding included, so each enlarged row has
            ' Stride * SquareSize bytes and is cut to the destination's Stride. For example, a
            ' 96-pixel row has a stride of 12, giving 72 bytes, which is exactly one 576-pixel row
            ' of the enlarged image; a 36-pixel row has a stride of 8, giving 48 bytes, of which
            ' the 216-pixel row's stride of 28 is kept.
            If index = lckData.Stride Then
                tmpByteArray = Bits2ByteArray(PixelData.ToString)

                'Since SquareSize = 6 then 6 rows need to have each 
                'data dropped into newBytes(x)
                For g As Integer = 0 To SquareSize - 1
                    outPixels.AddRange(tmpByteArray.GetRange(0, bmpData.Stride))
                Next g
                tmpByteArray.Clear()
                PixelData.Length = 0
                index = 0
            End If

        Next 'each byte

        'We have the new image pixels
        'Copy new pixels to pScan0 destination in destination bmpData
        Runtime.InteropServices.Marshal.Copy(outPixels.ToArray, 0, bmpData.Scan0, outPixels.Count)

        'unlock the drawing bitmap
        srcBMP.UnlockBits(lckData)
        'unlock the target bitmap
        NewBMP.UnlockBits(bmpData)

        Return NewBMP

    End Function

    Private Function ScaleColorImage(ByVal srcBMP As Bitmap, ByVal NewWidth As Integer, ByVal NewHeight As Integer) As Bitmap
        'To store scaled pixels
        ScaleColorImage = Nothing
        If IsNothing(srcBMP) Then Exit Function

        'Lock source bitmap and get bitmap data.....
        Dim lckRECT As New Rectangle(0, 0, srcBMP.Width, srcBMP.Height)
        ' Locked as 24-bit, so any other format is converted to the three bytes a pixel read below.
        Dim lckData As Imaging.BitmapData = srcBMP.LockBits(lckRECT, Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format24bppRgb)

        'Create a new 24-bit color bitmap to draw larger image on
        Dim NewBMP As New Bitmap(NewWidth, NewHeight, Imaging.PixelFormat.Format24bppRgb)

        'Lock destination bitmap and get bitmap data...
        lckRECT = New Rectangle(0, 0, NewBMP.Width, NewBMP.Height)
        Dim bmpData As Imaging.BitmapData = NewBMP.LockBits(lckRECT, Imaging.ImageLockMode.WriteOnly, NewBMP.PixelFormat)

        Dim bLen As Integer = lckData.Stride * lckData.Height
        Dim bytes(bLen) As Byte  'Buffer for image data from the original picture

        Dim newPixels As New List(Of Byte) 'To store new image pixels

        Dim outPixels As New List(Of Byte) 'To store output pixels
        Runtime.InteropServices.Marshal.Copy(lckData.Scan0, bytes, 0, bLen)

        Dim i As Integer = 0
        For y As Integer = 0 To lckData.Height - 1
            ' Each source row starts at a multiple of Stride, past the padding of the row before.
            i = y * lckData.Stride
            For x As Integer = 0 To lckData.Width - 1
                For zoom As Integer = 0 To SquareSize - 1
                    ' The three bytes are copied in their stored order, so no channel swap is
                    ' needed.
                    newPixels.Add(bytes(i))
                    newPixels.Add(bytes(i + 1))
                    newPixels.Add(bytes(i + 2))
                Next
                i += 3
            Next x
            ' Padded with zeros to the destination's Stride, then each widened row is added
            ' SquareSize times to enlarge vertically.
            newPixels.AddRange(New Byte(bmpData.Stride - newPixels.Count - 1) {})
            For zoom As Integer = 0 To SquareSize - 1
                outPixels.AddRange(newPixels)
            Next
            newPixels.Clear()
        Next y

        'We have the new image pixels
        'Copy new pixels to pScan0 destination in destination bmpData
        Runtime.InteropServices.Marshal.Copy(outPixels.ToArray, 0, bmpData.Scan0, outPixels.Count)

        'unlock the drawing bitmap
        srcBMP.UnlockBits(lckData)
        'unlock the target bitmap
        NewBMP.UnlockBits(bmpData)

        Return NewBMP

    End Function

    Private Sub UpdateBigImage(ByVal srcImage As Image)
        If IsNothing(srcImage) Then
            'Reset the pbxBig width and height to the default display size
            pbxBig.Width = 96 * SquareSize
            pbxBig.Height = 64 * SquareSize
        Else
            pbxBig.Width = srcImage.Width
            pbxBig.Height = srcImage.Height
        End If 'End IsNothing(srcImage)

        'Center the image
        pbxBig.Location = New Point((96 * SquareSize - pbxBig.Width) \ 2, (64 * SquareSize - pbxBig.Height) \ 2)

        pbxBig.Image = srcImage
        pbxBig.Refresh()

    End Sub

    Private Function Bits2ByteArray(ByVal bitData As String) As List(Of Byte)
        'Converts sets of 8 bit strings to bytes and stores them in a list

        Bits2ByteArray = New List(Of Byte)
        Dim bString As String
        Dim newByte As Byte

        ' The length must be a multiple of 8 or Substring throws. ScaleImage always passes 8 *
        ' SquareSize characters per source byte.
        For c As Integer = 0 To bitData.Count - 1 Step 8
            bString = bitData.Substring(c, 8)
            ' Parses base 2, with the first character becoming the high bit.
            newByte = Convert.ToByte(bString, 2)
            Bits2ByteArray.Add(newByte)
        Next c

    End Function

    Protected Friend Sub PrintBytes(ByVal Bytes() As Byte)

        Dim tmp As New System.Text.StringBuilder

        For Each b As Byte In Bytes
            tmp.Append(Hex(b).PadLeft(2, "0"c).PadRight(3, " "c).ToUpper)
        Next b

    End Sub

    Protected Friend Sub PrintBytes(ByVal Bytes As List(Of Byte))

        PrintBytes(Bytes.ToArray)

    End Sub

End Class
