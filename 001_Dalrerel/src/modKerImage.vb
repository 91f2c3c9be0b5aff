Imports System.IO
Imports System.Windows.Media.Imaging
Module modKerImage

    ''' <summary>
    ''' PNG-encodes the image into a MemoryStream that becomes the BitmapImage source between
    ''' BeginInit and EndInit.
    ''' </summary>
    Public Function kerBitmapImage(ByVal imgWinForms As System.Drawing.Image) As BitmapImage
        Dim myMemory As System.IO.MemoryStream
        Dim myBitmapImage As New BitmapImage

        myBitmapImage.BeginInit()

        myMemory = New System.IO.MemoryStream()
        imgWinForms.Save(myMemory, System.Drawing.Imaging.ImageFormat.Png)
        ' Save leaves the stream position at the end; rewinding lets the decoder read from the
        ' start.
        myMemory.Seek(0, System.IO.SeekOrigin.Begin)

        myBitmapImage.StreamSource = myMemory
        myBitmapImage.EndInit()

        Return myBitmapImage
    End Function

End Module
