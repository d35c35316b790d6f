''' <summary>
''' The pictures of the image lists are not in the resources, and a button whose ImageIndex lies
''' past the end of its list fails to paint. Each such list gets a drawn glyph for every index.
''' </summary>
Module Glyphs
    Public Sub AddGlyphs(ByVal List As ImageList, ByVal ParamArray Glyphs() As String)
        Dim fnt As New Font("Tahoma", 7, FontStyle.Bold)
        For Each glyph As String In Glyphs
            Dim bmp As New Bitmap(List.ImageSize.Width, List.ImageSize.Height)
            Dim g As Graphics = Graphics.FromImage(bmp)
            g.DrawString(glyph, fnt, Brushes.Black, 0, 2)
            g.Dispose()
            List.Images.Add(bmp)
        Next
    End Sub
End Module
