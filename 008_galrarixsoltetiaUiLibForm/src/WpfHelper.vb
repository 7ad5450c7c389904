' Converts a GDI+ Bitmap into a WPF BitmapImage by encoding it as PNG in memory.
Imports System.Windows.Media.Imaging

Public Class WpfHelper

    Public Sub New()
    End Sub

    Public Function ConvertToBitmapImage(ByVal bitmap As Bitmap) As BitmapImage
        Dim ms As IO.MemoryStream = New IO.MemoryStream()
        bitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        ' Rewind so the decoder reads from the start; OnLoad decodes the whole image at EndInit.
        ms.Position = 0
        Dim bitmapImage As BitmapImage = New BitmapImage()
        bitmapImage.BeginInit()
        bitmapImage.StreamSource = ms
        bitmapImage.CacheOption = BitmapCacheOption.OnLoad
        bitmapImage.EndInit()
        Return bitmapImage
    End Function

End Class
