''' <summary>
''' Tests the spectrum calculation through the form's own controls. Each test starts a form, types
''' wavelength and intensity lines into the input box, clicks Calculate, and reads back the seven
''' result boxes, the history grid and any message box. Calc, Boxes and Row wrap FormDriver's
''' control lookups, and Assert.Null on Calc's result means no message box appeared. Calls on one
''' form build on each other, since every accepted calculation fills the next history row.
''' </summary>
Public Class CalcTests

    Private Shared Function Calc(f As Form, data As String) As String()
        Ctl(Of TextBox)(f, "txtBoxDataInput").Text = data
        Return ClickForMessage(f, "btnCalc")
    End Function

    Private Shared Function Boxes(f As Form) As Double()
        ' Parses the boxes in the order x, y, X, Y, Z, u', v', the order every expected array here
        ' uses; an empty box would make CDbl throw.
        Return Array.ConvertAll({"txtBoxCIEx", "txtBoxCIEy", "txtBoxTSVX", "txtBoxTSVY", "txtBoxTSVZ", "txtBoxUCSup", "txtBoxUCSvp"}, Function(n) CDbl(Ctl(Of TextBox)(f, n).Text))
    End Function

    Private Shared Function Row(f As Form, i As Integer) As Object()
        Dim r = Ctl(Of DataGridView)(f, "DataGridViewRec").Rows(i)
        ' The five cells are the row number, x, y, a wavelength and an intensity; in the 5 nm test
        ' the row holds 555 and 2.0, the line with the largest intensity in that input.
        Return {r.Cells(0).Value, r.Cells(1).Value, r.Cells(2).Value, r.Cells(3).Value, r.Cells(4).Value}
    End Function

    Private Shared Function EqualEnergy(first As Integer, stepNm As Integer, lineEnd As String) As String
        Dim lines As New List(Of String)
        ' Builds an equal-energy spectrum with one line of intensity 1 per step up to 830; for
        ' example, first 360 with step 1 gives 471 lines, and first 362 with step 5 ends at 827.
        For nm = first To 830 Step stepNm
            lines.Add(nm & " 1")
        Next
        Return String.Join(lineEnd, lines)
    End Function

    Private Shared Sub AssertClose(expected As Double(), actual As Double())
        Assert.Equal(expected.Length, actual.Length)
        For i = 0 To expected.Length - 1
            ' Both values are rounded to 6 decimal places before comparing, so an expected
            ' 0.005749999 matches a box showing 0.00575.
            Assert.Equal(expected(i), actual(i), 6)
        Next
    End Sub

    <Fact>
    Sub Calculate1nmTypedWithBareLineFeeds()
        Using f = StartForm()
            Assert.Null(Calc(f, EqualEnergy(360, 1, vbLf)))
            AssertClose({0.3333, 0.3333, 106.865469, 106.85698, 106.892251, 0.2105, 0.4737}, Boxes(f))
            ' With every intensity equal to 1, the row holds 360, the first line, and 1.0.
            Assert.Equal(New Object() {1, 0.3333, 0.3333, 360, 1.0}, Row(f, 0))

            Assert.Null(Calc(f, "555 1"))
            ' Only x, y and X, Y, Z are checked here, and the single 555 nm line lands in history
            ' row 2 after the first result.
            AssertClose({0.3374, 0.6588, 0.5120501, 1, 0.005749999}, Boxes(f).Take(5).ToArray())
            Assert.Equal(New Object() {2, 0.3374, 0.6588, 555, 1.0}, Row(f, 1))
        End Using
    End Sub

    <Fact>
    Sub Calculate5nmWithHeaderAndCommas()
        Using f = StartForm()
            Ctl(Of RadioButton)(f, "RadioBtn5nm").Checked = True
            ' A header line, commas, a tab and a trailing CrLf are all accepted as separators in 5
            ' nm format.
            Assert.Null(Calc(f, "nm,intensity" & vbCrLf & "550,0" & vbCrLf & "555,2" & vbCrLf & "560" & vbTab & "1" & vbCrLf))
            AssertClose({0.3497, 0.647, 1.6186002, 2.995, 0.015399998, 0.139, 0.5786}, Boxes(f))
            Assert.Equal(New Object() {1, 0.3497, 0.647, 555, 2.0}, Row(f, 0))

            ' Off the table's 5 nm grid: 362 takes the 360 row, and 832 has no row.
            Assert.Null(Calc(f, "357 0" & vbLf & "362 1"))
            ' X is read as text so the exact string the box shows is checked, not a rounded
            ' number.
            Assert.Equal("0.0001299", Ctl(Of TextBox)(f, "txtBoxTSVX").Text)
            ' The extra 832 line, which has no table row, still gives no message box.
            Assert.Null(Calc(f, EqualEnergy(362, 5, vbLf) & vbLf & "832 1"))
            ' Wavelengths wholly beyond the table give no message either, and X falls to 0.
            Assert.Null(Calc(f, "900 1" & vbLf & "905 1"))
            Assert.Equal("0", Ctl(Of TextBox)(f, "txtBoxTSVX").Text)
        End Using
    End Sub

    <Fact>
    Sub RefusedInputShowsItsMessageAndKeepsTheHistory()
        Using f = StartForm()
            ' A lone line break counts as no data and gives an Information box rather than an
            ' error.
            Assert.Equal({"Information", "There is no data to calculate."}, Calc(f, vbCrLf))
            ' A refused character is named together with its ASCII code, here 97 for a; a minus
            ' sign is refused the same way, so negative intensities cannot be typed.
            Assert.Equal({"Warning", "This character is not allowed: a" & vbCrLf & "ASCII code: 97"}, Calc(f, "a"))
            Assert.Equal({"Warning", "This character is not allowed: -" & vbCrLf & "ASCII code: 45"}, Calc(f, "555 1" & vbLf & "556 -1"))
            ' A lone wavelength is refused whether it is the only line or sits among valid ones.
            Assert.Equal({"Error", "A data line has no space between wavelength and intensity."}, Calc(f, "555"))
            Assert.Equal({"Error", "A data line has no space between wavelength and intensity."}, Calc(f, "555 1" & vbLf & "556" & vbLf & "557 1"))
            ' The box shows the failed conversion's own message, with the commas already turned
            ' into spaces, so the third field joins the intensity.
            Assert.Equal({"Error", "Conversion from string ""1 0.5"" to type 'Double' is not valid."}, Calc(f, "555,1,0.5"))
            ' The default 1 nm format refuses a 5 nm step.
            Assert.Equal({"Error", "The wavelength step does not match the chosen data format."}, Calc(f, "555 1" & vbLf & "560 1"))
            Ctl(Of RadioButton)(f, "RadioBtn5nm").Checked = True
            ' In 5 nm format, a 1 nm step after a correct one is still refused, so the check
            ' covers more than the first step.
            Assert.Equal({"Error", "The wavelength step does not match the chosen data format."}, Calc(f, "555 1" & vbLf & "560 1" & vbLf & "561 1"))
            ' None of the refused inputs added a history row, so row 1 keeps its number and empty
            ' cells.
            Assert.Equal(New Object() {1, "", "", "", ""}, Row(f, 0))
        End Using
    End Sub

    <Fact>
    Sub ClrInputEmptiesTheBox()
        Using f = StartForm()
            Ctl(Of TextBox)(f, "txtBoxDataInput").Text = "555 1"
            Ctl(Of Button)(f, "btnClrInput").PerformClick()
            Assert.Equal("", Ctl(Of TextBox)(f, "txtBoxDataInput").Text)
        End Using
    End Sub

    <Fact>
    Sub ElevenResultsThenClrRecLeavesTenEmptyRows()
        Using f = StartForm()
            For i = 1 To 11
                Calc(f, "555 1")
            Next
            ' History grows past the first ten rows: the eleventh result takes row index 10,
            ' numbered 11.
            Assert.Equal(New Object() {11, 0.3374, 0.6588, 555, 1.0}, Row(f, 10))
            Ctl(Of Button)(f, "btnClrRec").PerformClick()
            ' Clr Rec cuts the grid back to ten empty numbered rows plus the new-row placeholder,
            ' which gives the count of 11.
            Assert.Equal(11, Ctl(Of DataGridView)(f, "DataGridViewRec").Rows.Count)
            For i = 0 To 9
                Assert.Equal(New Object() {i + 1, "", "", "", ""}, Row(f, i))
            Next
            Calc(f, "555 1")
            ' After clearing, numbering restarts and the next result fills row 1 again.
            Assert.Equal(New Object() {1, 0.3374, 0.6588, 555, 1.0}, Row(f, 0))
        End Using
    End Sub

    <Fact>
    Sub PickingAHistoryRowRestoresItAndABlankRowClears()
        Using f = StartForm()
            Calc(f, "555 1")
            Calc(f, "560 1")
            Dim grid = Ctl(Of DataGridView)(f, "DataGridViewRec")
            ' Clicking a cell of row 0 puts that row's input back in the box and its results back
            ' in the result boxes, even though 560 1 was calculated last.
            Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
            Assert.Equal("555 1", Ctl(Of TextBox)(f, "txtBoxDataInput").Text)
            AssertClose({0.3374, 0.6588, 0.5120501, 1, 0.005749999}, Boxes(f).Take(5).ToArray())

            ' Row 5 was never filled, so clicking it empties the input box and all seven result
            ' boxes.
            Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(1, 5))
            For Each n In {"txtBoxDataInput", "txtBoxCIEx", "txtBoxCIEy", "txtBoxTSVX", "txtBoxTSVY", "txtBoxTSVZ", "txtBoxUCSup", "txtBoxUCSvp"}
                Assert.Equal("", Ctl(Of TextBox)(f, n).Text)
            Next
        End Using
    End Sub

    <Fact>
    Sub DoubleClickingDataInputOpensASpectrumFile()
        ' The file holds a header line and LF endings; the box receives its text unchanged, and
        ' Calculate then accepts it.
        Dim path = IO.Path.GetTempFileName()
        IO.File.WriteAllText(path, "nm intensity" & vbLf & "555 1" & vbLf)
        Using f = StartForm()
            ' Double-clicking the Data Input label opens the open-file dialog, which
            ' AnswerFileDialog fills with the temporary path.
            AnswerFileDialog(f, "OpenFileDialog1", path, Sub() Raise(Ctl(Of Label)(f, "lblDataInput"), "OnDoubleClick", EventArgs.Empty))
            Assert.Equal("nm intensity" & vbLf & "555 1" & vbLf, Ctl(Of TextBox)(f, "txtBoxDataInput").Text)
            Assert.Null(ClickForMessage(f, "btnCalc"))
            Assert.Equal(New Object() {1, 0.3374, 0.6588, 555, 1.0}, Row(f, 0))
        End Using
        IO.File.Delete(path)
    End Sub
End Class
