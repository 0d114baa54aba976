''' <summary>The picture helpers of 料号管理; pictures are stored as PNG.</summary>
Public Module mdl_Image

    ''' <summary>The image scaled to fit the bounds, keeping its proportions.</summary>
    Public Function ZoomImage(img As Image, bounds As Rectangle) As Image
        ' The smaller ratio keeps the whole image inside the bounds. For example, a 400×200 image
        ' in 100×100 bounds gets min(0.25, 0.5) = 0.25 and becomes 100×50. Images smaller than the
        ' bounds are enlarged.
        Dim scale As Double = Math.Min(bounds.Width / img.Width, bounds.Height / img.Height)
        ' Keeps each side at least 1 pixel, since a Bitmap cannot be zero wide or high.
        Dim width As Integer = Math.Max(1, CInt(img.Width * scale))
        Dim height As Integer = Math.Max(1, CInt(img.Height * scale))
        Dim result As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(result)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(img, 0, 0, width, height)
        End Using
        Return result
    End Function

    Public Function GetBytesFromImage(img As Image, ByRef bytes() As Byte) As Boolean
        Try
            Using stream As New IO.MemoryStream
                img.Save(stream, Imaging.ImageFormat.Png)
                bytes = stream.ToArray()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Nothing where no picture is stored.</summary>
    Public Function GetImageFromBytes(bytes() As Byte) As Image
        ' Nothing, an empty array and a one-byte array are all taken as no stored picture.
        If bytes Is Nothing OrElse bytes.Length <= 1 Then Return Nothing
        Using stream As New IO.MemoryStream(bytes)
            ' GDI+ needs a stream to stay open for the life of an image loaded from it. Copying
            ' into a new Bitmap lets the stream be disposed here.
            Return New Bitmap(Image.FromStream(stream))
        End Using
    End Function

End Module
