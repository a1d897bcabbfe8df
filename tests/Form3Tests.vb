Imports System.Windows.Forms
Imports Xunit

Public Class Form3Tests
    <Fact>
    Public Sub StartLoadsPlaceholderImagesAndIcon()
        Using form As New pcbtkill.Form3()
            Dim picture As PictureBox = form.Controls.Find("PictureBox1", True)(0)
            Assert.Equal(1, picture.Image.Width)
            Assert.Equal(1, form.BackgroundImage.Width)
            Assert.Equal(1, form.Icon.Width)
        End Using
    End Sub
End Class
