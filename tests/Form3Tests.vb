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

    <Fact>
    Public Sub AboutOpensForm4()
        Using form As New pcbtkill.Form3()
            form.Show()
            Click(form, "Button4")
            Dim about As Form = Application.OpenForms.OfType(Of pcbtkill.Form4)().Single()
            Assert.Equal("About", about.Text)
            about.Close()
        End Using
    End Sub

    Private Shared Sub Click(ByVal form As Form, ByVal name As String)
        Dim button As Button = form.Controls.Find(name, True)(0)
        button.PerformClick()
    End Sub
End Class
