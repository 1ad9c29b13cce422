Public Class StartTests
    <Fact>
    Public Sub HiddenImagesAnswerWithTheBlankPlaceholder()
        Dim image As Bitmap = Resources.ImageAssets.GetBitmap01()
        Assert.NotNull(image)
        Assert.Equal(1, image.Width)
    End Sub
End Class
