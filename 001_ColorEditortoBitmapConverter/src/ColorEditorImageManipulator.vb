Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports LorlaVel

''' <summary>
''' Turns IS Color Editor files into bitmaps. A file is the 8-byte header that
''' ColorEditorImageLoader has already matched, then the pixel rows, top row first.
''' </summary>
<System.ComponentModel.Description("A component that converts IS Color Editor files into bitmaps."), _
 System.ComponentModel.DisplayName("ColorEditorImageManipulator")> _
Public Class ColorEditorImageManipulator

    Private Const HEADER_LENGTH As Integer = 8

    ''' <summary>
    ''' Converts the file for its switch type: the one-bit types give a Format1bppIndexed bitmap,
    ''' the sixteen-bit (RGB565) types a Format24bppRgb bitmap. Other types give Nothing.
    ''' </summary>
    Public Function ConvertColorEditor2Bitmap(ByVal FullName As String, ByVal SwitchType As Integer) As Image
        Dim FileBytes() As Byte = File.ReadAllBytes(FullName)
        Select Case SwitchType
            Case Enumerations.Switches.LCD64X32
                Return ConvertOneBit(FileBytes, 64, 32)
            Case Enumerations.Switches.OLED96X64
                Return ConvertOneBit(FileBytes, 96, 64)
            Case Enumerations.Switches.OLED64X48
                Return ConvertSixteenBit(FileBytes, 64, 48)
            Case Enumerations.Switches.OLED52X36
                Return ConvertSixteenBit(FileBytes, 52, 36)
            Case Enumerations.Switches.OLED96X64C
                Return ConvertSixteenBit(FileBytes, 96, 64)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Eight pixels per byte, leftmost in the high bit, 1 lit. That is the bitmap's own row layout,
    ''' and its default palette shows 1 as white, so each row is copied as it is.
    ''' </summary>
    Private Function ConvertOneBit(ByVal FileBytes() As Byte, ByVal Width As Integer, ByVal Height As Integer) As Bitmap
        Dim NewBMP As New Bitmap(Width, Height, PixelFormat.Format1bppIndexed)
        Dim bmpData As BitmapData = NewBMP.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.WriteOnly, NewBMP.PixelFormat)
        Dim RowLength As Integer = Width \ 8
        For y As Integer = 0 To Height - 1
            Marshal.Copy(FileBytes, HEADER_LENGTH + y * RowLength, bmpData.Scan0 + y * bmpData.Stride, RowLength)
        Next
        NewBMP.UnlockBits(bmpData)
        Return NewBMP
    End Function

    ''' <summary>
    ''' Two bytes per pixel, RGB565 with the high byte first. Each channel is scaled to 8 bits by
    ''' repeating its top bits, so full scale stays 255, and stored blue, green, red.
    ''' </summary>
    Private Function ConvertSixteenBit(ByVal FileBytes() As Byte, ByVal Width As Integer, ByVal Height As Integer) As Bitmap
        Dim NewBMP As New Bitmap(Width, Height, PixelFormat.Format24bppRgb)
        Dim bmpData As BitmapData = NewBMP.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.WriteOnly, NewBMP.PixelFormat)
        Dim Row(bmpData.Stride - 1) As Byte
        Dim Source As Integer = HEADER_LENGTH
        For y As Integer = 0 To Height - 1
            For x As Integer = 0 To Width - 1
                Dim Pixel As Integer = (CInt(FileBytes(Source)) << 8) Or FileBytes(Source + 1)
                Dim Red As Integer = (Pixel >> 11) And &H1F
                Dim Green As Integer = (Pixel >> 5) And &H3F
                Dim Blue As Integer = Pixel And &H1F
                Row(x * 3) = CByte((Blue << 3) Or (Blue >> 2))
                Row(x * 3 + 1) = CByte((Green << 2) Or (Green >> 4))
                Row(x * 3 + 2) = CByte((Red << 3) Or (Red >> 2))
                Source += 2
            Next
            Marshal.Copy(Row, 0, bmpData.Scan0 + y * bmpData.Stride, bmpData.Stride)
        Next
        NewBMP.UnlockBits(bmpData)
        Return NewBMP
    End Function

End Class
