Imports System.Runtime.CompilerServices

Namespace Global.WELVALIX.Basic
    ''' <summary>
    ''' Cuts and keys skin pictures. Each result is a new Bitmap, so properties typed Bitmap take it.
    ''' </summary>
    Public Module ImageExtensions
        ''' <summary>
        ''' The given rectangle of the image, as a new Bitmap.
        ''' </summary>
        <Extension()>
        Public Function GetSubImages(ByVal image As Image, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) As Image
            Using source As New Bitmap(image)
                Return source.Clone(New Rectangle(x, y, width, height), Imaging.PixelFormat.Format32bppArgb)
            End Using
        End Function

        ''' <summary>
        ''' The image cut into count equal parts, left to right, or top to bottom when isVertical.
        ''' </summary>
        <Extension()>
        Public Function GetSubImages(ByVal image As Image, ByVal count As Integer, ByVal isVertical As Boolean) As Image()
            Dim width As Integer = If(isVertical, image.Width, image.Width \ count)
            Dim height As Integer = If(isVertical, image.Height \ count, image.Height)
            Dim parts(count - 1) As Image
            For index As Integer = 0 To count - 1
                parts(index) = image.GetSubImages(If(isVertical, 0, index * width), If(isVertical, index * height, 0), width, height)
            Next
            Return parts
        End Function

        ''' <summary>
        ''' A copy of the image whose lower-left pixel colour is made transparent.
        ''' </summary>
        <Extension()>
        Public Function SetTransparent(ByVal image As Image) As Image
            Dim bmp As New Bitmap(image)
            bmp.MakeTransparent(bmp.GetPixel(0, bmp.Height - 1))
            Return bmp
        End Function
    End Module
End Namespace
