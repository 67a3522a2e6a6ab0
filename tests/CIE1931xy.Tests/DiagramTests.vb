''' <summary>
''' Checks the chromaticity diagram bitmap held by the picture box. Drawing a point from the x and y
''' boxes blackens the pixel at Dot, and clearing points turns that pixel white again while the axes
''' stay. Exporting writes the bitmap as the file type picked in the save dialog. Pixels are
''' compared as ARGB integers throughout.
''' </summary>
Public Class DiagramTests

    ' The axes' origin lies at (50, 695) and 0.8 / 600 of a unit is one pixel, so x = y = 0.3333
    ' lies at (300, 445).
    Private Shared ReadOnly Dot As New Point(300, 445)

    Private Shared Function Pixel(f As Form, p As Point) As Integer
        ' ToArgb values are compared because Color equality also checks how a color was made, so a
        ' pixel read from a bitmap would not equal Color.Black.
        Return CType(Ctl(Of PictureBox)(f, "picBoxCIEGraph").Image, Bitmap).GetPixel(p.X, p.Y).ToArgb()
    End Function

    Private Shared Sub DrawEqualEnergyPoint(f As Form)
        Ctl(Of TextBox)(f, "txtBoxCIEx").Text = "0.3333"
        Ctl(Of TextBox)(f, "txtBoxCIEy").Text = "0.3333"
        Ctl(Of Button)(f, "btnDrawPoint").PerformClick()
    End Sub

    <Fact>
    Sub DrawPointPlotsOnTheAxesAndAnEmptyBoxIsRefused()
        Using f = StartForm()
            ' Before any point is drawn, the spot is white.
            Assert.Equal(Color.White.ToArgb(), Pixel(f, Dot))
            DrawEqualEnergyPoint(f)
            Assert.Equal(Color.Black.ToArgb(), Pixel(f, Dot))

            Ctl(Of TextBox)(f, "txtBoxCIEy").Text = ""
            ' An empty y box and a non-numeric one get the same Information box.
            Assert.Equal({"Information", "Please enter both x and y."}, ClickForMessage(f, "btnDrawPoint"))
            Ctl(Of TextBox)(f, "txtBoxCIEy").Text = "y"
            Assert.Equal({"Information", "Please enter both x and y."}, ClickForMessage(f, "btnDrawPoint"))
        End Using
    End Sub

    <Fact>
    Sub ClrPointLeavesTheDiagramWithoutPoints()
        Using f = StartForm()
            DrawEqualEnergyPoint(f)
            Ctl(Of Button)(f, "btnClrPoint").PerformClick()
            Assert.Equal(Color.White.ToArgb(), Pixel(f, Dot))
            ' Clr Point removes only the points, so the axes' origin pixel stays black.
            Assert.Equal(Color.Black.ToArgb(), Pixel(f, New Point(50, 695)))
        End Using
    End Sub

    <Fact>
    Sub ExpGraphSavesTheChosenType()
        ' The .img extension says nothing about format, so the checks below show the file type
        ' comes from the dialog's choice at index 1.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".img")
        Using f = StartForm()
            DrawEqualEnergyPoint(f)
            AnswerFileDialog(f, "SaveFileDialog1", path, Sub() Ctl(Of Button)(f, "btnExpGraph").PerformClick(), 1)
        End Using
        Using saved As New Bitmap(path)
            ' Type index 1 gives BMP, and the saved image keeps the diagram's 684 by 732 size.
            Assert.Equal(Imaging.ImageFormat.Bmp.Guid, saved.RawFormat.Guid)
            Assert.Equal(New Size(684, 732), saved.Size)
            Assert.Equal(Color.Black.ToArgb(), saved.GetPixel(Dot.X, Dot.Y).ToArgb())
            ' The pixel seven rows below the point is white, so the mark is smaller than that.
            Assert.Equal(Color.White.ToArgb(), saved.GetPixel(Dot.X, Dot.Y + 7).ToArgb())
        End Using
        IO.File.Delete(path)
    End Sub
End Class
