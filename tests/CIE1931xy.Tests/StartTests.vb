''' <summary>
''' Checks the form as it starts and its language switch. Captions are read from the controls named
''' in Captions and compared in order with English. The grid and the diagram are inspected on a
''' fresh form. Help and Calculate message boxes are read through ClickForMessage in both languages.
''' </summary>
Public Class StartTests

    Private Shared ReadOnly Captions As String() = {"Form1", "lblDataInput", "lblResult", "lblCIE", "lblTSV", "lblUCS", "btnLang", "btnHelp", "btnCalc", "btnDrawPoint", "btnClrInput", "btnClrRec", "btnClrPoint", "btnExpGraph", "RadioBtn1nm", "RadioBtn5nm", "GrpBoxDataFormat"}
    ''' <summary>
    ''' The entries follow the order of Captions; the Data Input caption ends in a full-width colon,
    ''' unlike Calculation Result, and the stacked labels break with CrLf.
    ''' </summary>
    Private Shared ReadOnly English As String() = {"CIE1931 Chromaticity Coordinate Calculation", "Data Input：", "Calculation Result:", "CIE" & vbCrLf & "1931", "T" & vbCrLf & "S" & vbCrLf & "V", "UCS" & vbCrLf & "1976", "Chinese", "Help", "Calculate", "Draw Point", "Clr Input", "Clr Rec", "Clr Point", "Exp Graph", "1nm per data point", "5nm per data point", "Data Format"}

    Private Shared Function CaptionsOf(f As Form) As String()
        ' The form is not one of its own controls, so the Form1 entry reads the form's title
        ' instead.
        Return Array.ConvertAll(Captions, Function(n) If(n = "Form1", f.Text, FormDriver.Ctl(Of Control)(f, n).Text))
    End Function

    <Fact>
    Sub StartShowsEnglishCaptionsTenEmptyRowsAndTheDiagram()
        Using f = StartForm()
            Assert.Equal(English, CaptionsOf(f))
            Assert.True(Ctl(Of RadioButton)(f, "RadioBtn1nm").Checked)
            Dim grid = Ctl(Of DataGridView)(f, "DataGridViewRec")
            For i = 0 To 9
                Assert.Equal(i + 1, CInt(grid.Rows(i).Cells(0).Value))
                For c = 1 To 4
                    ' The other four cells hold empty strings, not Nothing.
                    Assert.Equal("", grid.Rows(i).Cells(c).Value)
                Next
            Next
            ' The eleventh row is the grid's placeholder for adding rows, not a record.
            Assert.True(grid.Rows(10).IsNewRow)
            Dim diagram = CType(Ctl(Of PictureBox)(f, "picBoxCIEGraph").Image, Bitmap)
            Assert.Equal(Color.Black.ToArgb(), diagram.GetPixel(50, 695).ToArgb()) ' the axes' origin
            Assert.Equal(Color.Black.ToArgb(), diagram.GetPixel(303, 201).ToArgb()) ' the spectral locus at 555 nm
        End Using
    End Sub

    <Fact>
    Sub HelpShowsTheHelpText()
        Using f = StartForm()
            Dim box = ClickForMessage(f, "btnHelp")
            Assert.Equal("Help", box(0))
            Assert.Contains("Double-click the Data Input label to open a text file.", box(1))
        End Using
    End Sub

    <Fact>
    Sub LanguageSwitchesEveryCaptionAndMessageToChineseAndBack()
        Using f = StartForm()
            Ctl(Of Button)(f, "btnLang").PerformClick()
            For Each caption In CaptionsOf(f)
                ' Every caption must hold at least one CJK ideograph, so a caption left
                ' untranslated fails.
                Assert.Matches("[\u4e00-\u9fff]", caption)
            Next
            Dim box = ClickForMessage(f, "btnHelp")
            Assert.Equal("帮助", box(0))
            Assert.Contains("双击数据输入标签", box(1))
            ' Message text follows the language too, here the no-data message from Calculate on
            ' the empty input box.
            Assert.Equal("没有可计算的数据。", ClickForMessage(f, "btnCalc")(1))

            Ctl(Of Button)(f, "btnLang").PerformClick()
            ' A second click restores the exact English captions and messages.
            Assert.Equal(English, CaptionsOf(f))
            Assert.Equal("There is no data to calculate.", ClickForMessage(f, "btnCalc")(1))
        End Using
    End Sub
End Class
