''' <summary>
''' Tests GetFont, which loads a font embedded in the test assembly by name: a found font must keep
''' its family, size and style and still draw after garbage collection, and a missing name must
''' throw.
''' </summary>
Public Class ExternalFontTypeTests
    Private ReadOnly aTests As System.Reflection.Assembly = GetType(ExternalFontTypeTests).Assembly

    <Fact>
    Public Sub GetFontReturnsAUsableEmbeddedFont()
        Dim fntSerif As Font = GetFont(aTests, "Serif.ttf", 14, FontStyle.Bold)
        Assert.Equal("DejaVu Serif", fntSerif.FontFamily.Name)
        Assert.Equal(14.0F, fntSerif.Size)
        Assert.Equal(FontStyle.Bold, fntSerif.Style)
        ' Running collection and finalizers first checks that the font stays drawable after
        ' unreferenced objects are reclaimed.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Using bmpCanvas As New Bitmap(80, 30), gCanvas As Graphics = Graphics.FromImage(bmpCanvas)
            gCanvas.DrawString("Update", fntSerif, Brushes.Black, 0, 0)
        End Using
    End Sub

    <Fact>
    Public Sub GetFontThrowsForANameNotEmbedded()
        ' Assert.Throws requires exactly Exception, not a subclass.
        Dim exError As Exception = Assert.Throws(Of Exception)(Function() GetFont(aTests, "Missing.ttf", 14, FontStyle.Regular))
        Assert.Equal("Cannot load font 'Missing.ttf'", exError.Message)
    End Sub
End Class
