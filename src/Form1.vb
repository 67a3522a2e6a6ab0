' Converts a typed or loaded emission spectrum into CIE 1931 tristimulus values X, Y, Z,
' chromaticity x, y and CIE 1976 u', v', and plots chromaticity points on an xy diagram. On load
' the form reads a 471-row colour-matching table. It draws the grid, axes and spectral locus once
' onto Bgimage and gives a clone, Canvas, to the picture box; Draw Point marks Canvas, Clr Point
' replaces it with a fresh clone, and Exp Graph saves it. Calculate parses the input into pdata,
' pairs each point with a table row by wavelength and sums the products. It writes the results to
' the boxes and to history row CalcNum - 1, with parallel arrays holding what the grid does not
' show. Every caption and message is read from column 1 of the text arrays, which load and the
' language button fill from column 2 or 3.
Imports System.Drawing.Imaging
Public Class Form1

    ''' <summary>
    ''' Row i of cie1931xyz is one table line: wavelength, x-bar, y-bar, z-bar. Row i of ccxy1931
    ''' holds the x, y of that table row, used to build the locus.
    ''' </summary>
    Dim cie1931xyz(,) As Double, ccxy1931(,) As Double
    ''' <summary>
    ''' CalcNum counts recorded calculations, so CalcNum - 1 is both the grid row and the array
    ''' index of the latest one. Offset indexes the table or pdata, depending on which starts at the
    ''' lower wavelength. Data_Row is the index of the last parsed point, not the count.
    ''' </summary>
    Dim Data_Row As Double, Offset, CalcNum As Integer, PeakLambda As Integer, CC_x As Double, CC_y As Double, TSV_X As Double, TSV_Y As Double, TSV_Z As Double, UCS_up As Double, UCS_vp As Double, PeakInt As Double
    Dim rgb_r As Double, rgb_g As Double, rgb_b As Double
    Dim Axes_Width, Axes_Height, Grid_Width As Integer, xyperpixel As Double, O As Point
    ''' <summary>
    ''' LangFlag is the text-array column now on screen: 2 for English, 3 for Chinese.
    ''' </summary>
    Dim LangFlag As Integer
    ''' <summary>
    ''' Indexed like the grid rows, these keep the input text, X, Y, Z, u' and v' of each
    ''' calculation, which the grid's columns do not show.
    ''' </summary>
    Dim strDataInput() As String, recTSV_X() As Double, recTSV_Y() As Double, recTSV_Z() As Double, recUCS_up() As Double, recUCS_vp() As Double
    ''' <summary>
    ''' In each text array, column 1 holds the text in use, copied from column 2 or 3.
    ''' </summary>
    Dim LabelText(,) As String, ButtonText(,) As String, GroupBoxText() As String, MessageTitleText(,) As String, MessageInfoText(,) As String, MessageExclamText(,) As String, MessageErrorText(,) As String, HelpText() As String
    ''' <summary>
    ''' Row j of pdata holds the wavelength and intensity of data point j. strFilename is set from
    ''' the save dialog and offered again on the next export.
    ''' </summary>
    Dim pdata(,) As Double, Canvas As Bitmap, Bgimage As Bitmap, strFilename As String

    ''' <summary>
    ''' Plots the x, y in the boxes, typed or recalled from history, on Canvas; dots build up until
    ''' Clr Point.
    ''' </summary>
    Private Sub btnDrawPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrawPoint.Click
        Dim g As Graphics = Graphics.FromImage(Canvas)

        Dim x, y As Double
        Dim SX, SY As Integer

        Dim penDp As New Pen(Color.LightPink, 3)
        Dim penBp As New Pen(Color.Black, 1)
        Dim sbr As New SolidBrush(Color.Black)

        ' Both boxes must hold a number. An empty box or text that CDbl cannot read gets the
        ' message below.
        If IsNumeric(txtBoxCIEx.Text) And IsNumeric(txtBoxCIEy.Text) Then
            x = CDbl(txtBoxCIEx.Text)
            y = CDbl(txtBoxCIEy.Text)

            ' xyperpixel is units per pixel, 0.8 / 600 ≈ 0.001333, so x = 0.3 lands 225 px right
            ' of O. y is measured up from the axes bottom at O.Y + 675.
            SX = O.X + x / xyperpixel
            ' y = 0.3 gives SY = 20 + 675 - 225 = 470, because screen y grows downward. The Double
            ' results are rounded into the Integer pixel positions.
            SY = O.Y + Axes_Height - y / xyperpixel
            ' A 6 px light pink ring with a 4 px black dot over it, both centred on SX, SY.
            g.DrawEllipse(penDp, SX - 3, SY - 3, 6, 6)
            g.DrawEllipse(penBp, SX - 2, SY - 2, 4, 4)
            g.FillEllipse(sbr, SX - 2, SY - 2, 4, 4)
        Else
            MessageBox.Show(MessageInfoText(2, 1), MessageTitleText(0, 1), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' Reassigning Image makes the picture box show what was drawn on Canvas.
        picBoxCIEGraph.Image = Canvas

        ' The pens, brush and Graphics are disposed on every click, also when the input was
        ' refused.
        penDp.Dispose()
        penBp.Dispose()
        sbr.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the diagram background, the empty history and the language tables; every other
    ''' handler relies on the fields set here.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' 1 nm spacing is the preset data format.
        RadioBtn1nm.Checked = True

        ' One row per nm from 360 to 830: wavelength, x-bar, y-bar, z-bar.
        Dim tableRows() As String = IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cie1931xyz.txt"))
        ' 471 rows, index 0 to 470, four columns each.
        ReDim cie1931xyz(470, 3)
        For i = 0 To 470
            ' Fields are split on single spaces, so two spaces between values put an empty field
            ' in that slot, and Val reads it as 0.
            Dim fields() As String = tableRows(i).Split(" "c)
            For c As Integer = 0 To 3
                cie1931xyz(i, c) = Val(fields(c))
            Next
        Next

        ' 0.8 units over 600 px is 750 px per unit; the height, grid step and scale below all
        ' derive from this width.
        Axes_Width = 600
        ' 600 * 9 / 8 = 675 px, so at the same scale as x the y axis spans 0.9 units.
        Axes_Height = Axes_Width * 9 / 8
        Grid_Width = Axes_Width / 40   ' grids represent 0.02 unit
        xyperpixel = 0.8 / Axes_Width  ' xy units per pixel

        ' The axes' top-left corner, with room on the left and below for the axis values.
        O = New Point(50, 20)
        ReDim ccxy1931(470, 1)
        Dim locus(470) As Point
        For i = 0 To 470
            ' Each table row gives x = X / (X + Y + Z) and y = Y / (X + Y + Z), then pixels by the
            ' same formula Draw Point uses.
            Dim sum As Double = cie1931xyz(i, 1) + cie1931xyz(i, 2) + cie1931xyz(i, 3)
            ccxy1931(i, 0) = cie1931xyz(i, 1) / sum
            ccxy1931(i, 1) = cie1931xyz(i, 2) / sum
            locus(i) = New Point(O.X + ccxy1931(i, 0) / xyperpixel, O.Y + Axes_Height - ccxy1931(i, 1) / xyperpixel)
        Next

        ' The diagram is drawn once on a copy of the background picture. Canvas, a clone of it,
        ' takes the points.
        Bgimage = New Bitmap(My.Resources.Resources.CIE1931xy)
        Dim g As Graphics = Graphics.FromImage(Bgimage)
        ' 0 to 600 step 15 gives 41 vertical lines; the next loop gives 46 horizontal ones over
        ' 675 px.
        For i = 0 To Axes_Width Step Grid_Width
            g.DrawLine(Pens.LightGray, O.X + i, O.Y, O.X + i, O.Y + Axes_Height)
        Next
        For i = 0 To Axes_Height Step Grid_Width
            g.DrawLine(Pens.LightGray, O.X, O.Y + i, O.X + Axes_Width, O.Y + i)
        Next
        ' axis values every 0.1, which is 5 grids
        For i = 0 To 9
            ' Ticks are 75 px apart. The x axis stops at 0.8, so its labels run 0.0 to 0.8, while
            ' the y axis goes to 0.9. The -9, -24 and -6 px shifts set each label beside its tick.
            If i <= 8 Then g.DrawString((i / 10).ToString("0.0"), Me.Font, Brushes.Black, O.X + i * 5 * Grid_Width - 9, O.Y + Axes_Height + 4)
            g.DrawString((i / 10).ToString("0.0"), Me.Font, Brushes.Black, O.X - 24, O.Y + Axes_Height - i * 5 * Grid_Width - 6)
        Next
        ' The axis lines are drawn after the grid so the grid does not cover them.
        g.DrawLine(Pens.Black, O.X, O.Y, O.X, O.Y + Axes_Height)
        g.DrawLine(Pens.Black, O.X, O.Y + Axes_Height, O.X + Axes_Width, O.Y + Axes_Height)
        ' the spectral locus, closed by the line of purples
        g.DrawPolygon(Pens.Black, locus)
        g.Dispose()
        Canvas = CType(Bgimage.Clone, Bitmap)
        picBoxCIEGraph.Image = Canvas
        ' Column 2, English, is shown first.
        LangFlag = 2               'language selection

        DataGridViewRec.AllowUserToResizeRows = False
        ' Ten fixed rows numbered 1 to 10; Calculate fills them in order and adds rows only past
        ' the tenth.
        For i = 1 To 10
            DataGridViewRec.Rows.Add(i, "", "", "", "")
        Next
        ' The history arrays start as Clr Rec leaves them.
        btnClrRec_Click(Nothing, EventArgs.Empty)

        ' Column 2 is English and column 3 Chinese; column 0 is unused.
        LabelText = New String(,) {{"", "", "Data Input：", "数据输入："}, {"", "", "Calculation Result:", "计算结果："}, {"", "", "CIE" & vbCrLf & "1931", "色品" & vbCrLf & "坐标"}, {"", "", "T" & vbCrLf & "S" & vbCrLf & "V", "三" & vbCrLf & "刺" & vbCrLf & "激" & vbCrLf & "值"}, {"", "", "UCS" & vbCrLf & "1976", "均匀" & vbCrLf & "色度"}}
        ButtonText = New String(,) {{"", "", "Chinese", "英文"}, {"", "", "Help", "帮助"}, {"", "", "Calculate", "计算"}, {"", "", "Draw Point", "描点"}, {"", "", "Clr Input", "清除输入"}, {"", "", "Clr Rec", "清除记录"}, {"", "", "Clr Point", "清除点"}, {"", "", "Exp Graph", "导出图像"}, {"", "", "1nm per data point", "每点间隔1nm"}, {"", "", "5nm per data point", "每点间隔5nm"}}
        GroupBoxText = New String() {"", "", "Data Format", "数据格式"}
        MessageTitleText = New String(,) {{"", "", "Information", "提示"}, {"", "", "Warning", "警告"}, {"", "", "Error", "错误"}, {"", "", "Export Graph", "导出图像"}, {"", "", "Help", "帮助"}, {"", "", "CIE1931 Chromaticity Coordinate Calculation", "CIE1931色品坐标计算"}}
        MessageInfoText = New String(,) {{"", "", "There is no data to calculate.", "没有可计算的数据。"}, {"", "", "Please choose a data format.", "请选择数据格式。"}, {"", "", "Please enter both x and y.", "请输入x和y。"}}
        MessageExclamText = New String(,) {{"", "", "This character is not allowed: ", "不允许的字符："}, {"", "", "ASCII code: ", "ASCII码："}}
        MessageErrorText = New String(,) {{"", "", "The wavelength step does not match the chosen data format.", "波长间隔与所选数据格式不符。"}, {"", "", "A data line has no space between wavelength and intensity.", "数据行的波长与强度之间没有空格。"}}
        HelpText = New String() {"", "",
            "Type or paste the spectrum into the Data Input box, one line per point: wavelength intensity, separated by a space, tab or comma. Header lines before the data are skipped." & vbCrLf & vbCrLf &
            "Choose 1nm or 5nm per data point to match the wavelength step, then click Calculate: X, Y, Z, x, y, u', v' and the peak are shown and kept as the next history row." & vbCrLf & vbCrLf &
            "Draw Point plots the x, y in the boxes on the CIE 1931 xy diagram; Clr Point removes the points; Exp Graph saves the diagram to an image file." & vbCrLf & vbCrLf &
            "Double-click the Data Input label to open a text file. Click a history row to recall its input and values. Clr Input empties the box; Clr Rec empties the history.",
            "在数据输入框中输入或粘贴光谱，每行一点：波长 强度，以空格、制表符或逗号分隔。数据前的标题行会被跳过。" & vbCrLf & vbCrLf &
            "按波长间隔选择每点间隔1nm或5nm，然后点击计算：显示X、Y、Z、x、y、u'、v'和峰值，并记入下一行历史记录。" & vbCrLf & vbCrLf &
            "描点在CIE 1931 xy色品图上标出框中的x、y；清除点去掉所标的点；导出图像把色品图保存为图像文件。" & vbCrLf & vbCrLf &
            "双击数据输入标签可打开文本文件。点击历史记录的一行可取回其输入和数值。清除输入清空输入框；清除记录清空历史记录。"}

        ' Column LangFlag is copied into column 1. Each loop's upper bound matches its array's row
        ' count: 5 labels, 10 buttons, 6 titles, 3 info, 2 warning and 2 error texts.
        For i = 0 To 4
            LabelText(i, 1) = LabelText(i, LangFlag)
        Next

        For i = 0 To 9
            ButtonText(i, 1) = ButtonText(i, LangFlag)
        Next

        GroupBoxText(1) = GroupBoxText(LangFlag)

        For i = 0 To 5
            MessageTitleText(i, 1) = MessageTitleText(i, LangFlag)
        Next

        For i = 0 To 2
            MessageInfoText(i, 1) = MessageInfoText(i, LangFlag)
        Next

        For i = 0 To 1
            MessageExclamText(i, 1) = MessageExclamText(i, LangFlag)
        Next

        For i = 0 To 1
            MessageErrorText(i, 1) = MessageErrorText(i, LangFlag)
        Next

        HelpText(1) = HelpText(LangFlag)

        ' The same assignments as in btnLang_Click put the chosen texts on the form and its
        ' controls.
        Me.Text = MessageTitleText(5, 1)
        lblDataInput.Text = LabelText(0, 1)
        lblResult.Text = LabelText(1, 1)
        lblCIE.Text = LabelText(2, 1)
        lblTSV.Text = LabelText(3, 1)
        lblUCS.Text = LabelText(4, 1)

        btnLang.Text = ButtonText(0, 1)
        btnHelp.Text = ButtonText(1, 1)
        btnCalc.Text = ButtonText(2, 1)
        btnDrawPoint.Text = ButtonText(3, 1)
        btnClrInput.Text = ButtonText(4, 1)
        btnClrRec.Text = ButtonText(5, 1)
        btnClrPoint.Text = ButtonText(6, 1)
        btnExpGraph.Text = ButtonText(7, 1)
        RadioBtn1nm.Text = ButtonText(8, 1)
        RadioBtn5nm.Text = ButtonText(9, 1)
        GrpBoxDataFormat.Text = GroupBoxText(1)

    End Sub

    ''' <summary>
    ''' Saves Canvas, plotted points included, to a file picked in a save dialog; a failed save is
    ''' shown with its exception message.
    ''' </summary>
    Private Sub btnExpGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpGraph.Click
        With SaveFileDialog1
            .DefaultExt = "tiff"
            .FileName = strFilename

            .Filter = "TIFF (*.tiff;*.tif)|*.tiff|BMP (*.bmp)|*.bmp|PNG (*.png)|" & "*.png|JPEG (*.jpg;*.jpeg;*.jpe;*.jfif)|*.jpeg;" & "|All Files (*.*)|*.*"
            .FilterIndex = 1
            .OverwritePrompt = True
            .Title = MessageTitleText(3, 1)
        End With

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                strFilename = SaveFileDialog1.FileName
                ' The type chosen in the dialog sets the encoding; All Files keeps the default.
                Select Case SaveFileDialog1.FilterIndex
                    Case 1
                        Canvas.Save(strFilename, ImageFormat.Tiff)
                    Case 2
                        Canvas.Save(strFilename, ImageFormat.Bmp)
                    Case 3
                        Canvas.Save(strFilename, ImageFormat.Png)
                    Case 4
                        Canvas.Save(strFilename, ImageFormat.Jpeg)
                    Case Else
                        Canvas.Save(strFilename)
                End Select
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Empties only the input box; results and history stay.
    ''' </summary>
    Private Sub btnClrInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrInput.Click
        txtBoxDataInput.Clear()
    End Sub

    ''' <summary>
    ''' Drops all plotted points by showing a new clone of Bgimage. The new bitmap is in the picture
    ''' box before the old one is disposed, so the box never shows a disposed image.
    ''' </summary>
    Private Sub btnClrPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrPoint.Click
        Dim oldCanvas As Bitmap = Canvas
        Canvas = CType(Bgimage.Clone, Bitmap)
        picBoxCIEGraph.Image = Canvas
        oldCanvas.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the history to ten empty rows numbered 1 to 10, and the parallel arrays to 11 zeroed
    ''' slots, index 0 to 10.
    ''' </summary>
    Private Sub btnClrRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrRec.Click
        Dim i, j As Integer
        j = 0
        If CalcNum > 10 Then
            ' Rows past the tenth were added by Calculate. They are removed from the last back to
            ' index 10 so each index stays valid: with CalcNum = 13, rows 12, 11 and 10 go and j
            ' ends at 3.
            For i = CalcNum - 1 To 10 Step -1
                DataGridViewRec.Rows.RemoveAt(i)
                j += 1
            Next
            CalcNum -= j
        End If

        For i = 0 To 9
            DataGridViewRec.Rows(i).Cells(0).Value = i + 1
            DataGridViewRec.Rows(i).Cells(1).Value = ""
            DataGridViewRec.Rows(i).Cells(2).Value = ""
            DataGridViewRec.Rows(i).Cells(3).Value = ""
            DataGridViewRec.Rows(i).Cells(4).Value = ""
        Next

        ' Whatever the subtraction left, the count restarts at 0, so the next result is written to
        ' row 0.
        CalcNum = 0
        DataGridViewRec.CurrentCell = DataGridViewRec(0, 0)
        ' ReDim without Preserve zeroes the arrays; the 11 slots hold the ten fixed rows with one
        ' to spare.
        ReDim strDataInput(10)
        ReDim recTSV_X(10)
        ReDim recTSV_Y(10)
        ReDim recTSV_Z(10)
        ReDim recUCS_up(10)
        ReDim recUCS_vp(10)
    End Sub

    ''' <summary>
    ''' Parses the input into pdata, checks the wavelength step against the chosen format, and sums
    ''' intensity times x-bar, y-bar and z-bar over the wavelengths shared with the table. From
    ''' those sums it derives x, y, u' and v'. Every refusal shows a message and returns before
    ''' CalcNum changes, so no history row is written.
    ''' </summary>
    Private Sub btnCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalc.Click

        Dim i, id, Strlen, j, LineLen, c As Integer
        Dim tmpStr As String

        ' Line ends become CR LF, the only ones the parser below knows.
        tmpStr = txtBoxDataInput.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        ' Strlen is taken before the tab and comma swaps, which keep the length because each
        ' replaces one character with one.
        Strlen = Len(tmpStr)
        TSV_X = 0
        TSV_Y = 0
        TSV_Z = 0

        ' convert the tabs to spaces
        tmpStr = tmpStr.Replace(vbTab, " ")
        ' convert the commas to spaces
        tmpStr = tmpStr.Replace(",", " ")

        ' remove the trailing line breaks
        For i = Strlen To 1 Step -2

            ' Each pass strips one CR LF pair from the end, and i only bounds the passes: "380
            ' 0.1" followed by two CR LF, 11 characters, becomes 7. Mid counts from 1 and Remove
            ' from 0, hence Strlen - 1 for the LF and Strlen - 2 for the CR. At length 0 the loop
            ' does not run.
            If Mid(tmpStr, Strlen, 1) = vbLf AndAlso Mid(tmpStr, Strlen - 1, 1) = vbCr Then
                tmpStr = tmpStr.Remove(Strlen - 1, 1)
                tmpStr = tmpStr.Remove(Strlen - 2, 1)
                Strlen = Strlen - 2
            Else
                Exit For
            End If

        Next

        Strlen = Len(tmpStr) ' update the length of tmpStr
        If Strlen = 0 Then
            MessageBox.Show(MessageInfoText(0, 1), MessageTitleText(0, 1), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' A first character that is not a digit marks header lines, so the text is cut just after
        ' the first LF that is followed by a digit. "Wl Int", CR LF, "380 0.1" has its LF at
        ' character 8, and Remove(0, 8) leaves "380 0.1". With no such LF nothing is cut, and the
        ' check below refuses the first character.
        If Asc(Mid(tmpStr, 1, 1)) < Asc("0") Or Asc(Mid(tmpStr, 1, 1)) > Asc("9") Then
            For i = 1 To Strlen
                ' first cut off all the extra lines before the data
                If Mid(tmpStr, i, 1) = vbLf AndAlso Asc(Mid(tmpStr, i + 1, 1)) >= Asc("0") AndAlso Asc(Mid(tmpStr, i + 1, 1)) <= Asc("9") Then
                    tmpStr = tmpStr.Remove(0, i)
                    Strlen = Strlen - i
                    Exit For
                End If
            Next
        End If

        ' if any other char rather than 0-9  . whitespace alert message 
        For c = 1 To Strlen
            ' Only digits, the dot, space, CR, LF and E or e pass. The minus sign is not among
            ' them, so negative values and exponents such as 1E-3 are refused, while 1E3 passes.
            ' The message shows the character and its code.
            Select Case (Asc(Mid(tmpStr, c, 1)) >= Asc("0") And Asc(Mid(tmpStr, c, 1)) <= Asc("9")) Or Asc(Mid(tmpStr, c, 1)) = Asc(".") Or Asc(Mid(tmpStr, c, 1)) = Asc(" ") Or Asc(Mid(tmpStr, c, 1)) = 9 Or Asc(Mid(tmpStr, c, 1)) = 10 Or Asc(Mid(tmpStr, c, 1)) = 13 Or Asc(Mid(tmpStr, c, 1)) = Asc("E") Or Asc(Mid(tmpStr, c, 1)) = Asc("e")
            Case False
                MessageBox.Show(MessageExclamText(0, 1) & Mid(tmpStr, c, 1) & vbCrLf & MessageExclamText(1, 1) & Asc(Mid(tmpStr, c, 1)).ToString, MessageTitleText(1, 1), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Select
        Next


        ' find Start of lines
        i = 1
        j = 0
        ' One pdata row per CR LF separated line: three lines give UBound 2 and rows 0 to 2.
        ReDim pdata(UBound(Split(tmpStr, vbCrLf)), 1)

        ' i stays 1 because each consumed line is removed from the front. For "380 0.12" plus
        ' CRLF, id = 3 and LineLen = 8, so Mid(1, 3) reads 380, Mid(5, 4) reads 0.12, and
        ' Remove(0, 10) drops the line with its CRLF.
        ' A field that CDbl cannot read, such as a third value on a line, is refused with the
        ' conversion's message.
        Try
            ' With i fixed at 1, the loop runs while more than one character is left.
            Do While (i < Strlen)
                ' id is the first space in all the remaining text and LineLen the first CR LF, so
                ' a space before the CR LF means the first line holds both fields.
                id = tmpStr.IndexOf(" ")
                LineLen = tmpStr.IndexOf(vbCrLf)

                ' A line starting with a space (id = 0), no space at all, or a first space past
                ' the line end goes to the Else branch. Two spaces between the fields still work,
                ' because CDbl accepts the leading space left in the intensity.
                If id > 0 And id < LineLen Then 'detect space and crlf
                    pdata(j, 0) = CDbl(Mid(tmpStr, i, id))
                    pdata(j, 1) = CDbl(Mid(tmpStr, (i + id + 1), (LineLen - id - 1)))

                    tmpStr = tmpStr.Remove(0, LineLen + 2)
                    ' reassign the strlen for each loop cause the string is increase reduced
                    Strlen = Len(tmpStr)
                    j = j + 1
                ElseIf id > 0 And LineLen = -1 Then  ' detect space and only one data left
                    pdata(j, 0) = CDbl(Mid(tmpStr, i, id))
                    pdata(j, 1) = CDbl(Mid(tmpStr, (i + id + 1), (Strlen - id - 1)))

                    Exit Do
                Else  ' no space in this line
                    MessageBox.Show(MessageErrorText(1, 1), MessageTitleText(2, 1), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Loop
        Catch ex As InvalidCastException
            MessageBox.Show(ex.Message, MessageTitleText(2, 1), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' j is therefore the index of the last point: 81 points give Data_Row = 80.
        Data_Row = j


        ' find peak light & relative value
        PeakLambda = pdata(0, 0)
        PeakInt = pdata(0, 1)

        For i = 0 To Data_Row
            If pdata(i, 1) > PeakInt Then
                PeakInt = pdata(i, 1)
                PeakLambda = pdata(i, 0)
            End If
        Next


        ' With neither radio button checked, control reaches the message at the end.
        If RadioBtn5nm.Checked = True Then  ' 5nm per data
            For i = 0 To j - 1
                ' Each neighbouring pair is checked, up to index j. CInt rounds the difference, so
                ' 380 followed by 385.4 passes as 5.
                If CInt(pdata(i + 1, 0) - pdata(i, 0)) <> 5 Then
                    MessageBox.Show(MessageErrorText(0, 1), MessageTitleText(2, 1), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Next

            ' Offset is set before each search, past the table or past the data, so that a
            ' spectrum with no wavelength in the table sums nothing.
            If pdata(0, 0) >= cie1931xyz(0, 0) Then
                Offset = 471
                ' find the first table wavelength larger or equal to the start wavelength
                For i = 0 To 470
                    If pdata(0, 0) <= cie1931xyz(i, 0) Then
                        Offset = i
                        Exit For
                    End If
                Next
            Else
                ' Below the table's start, Offset is instead the first data row at or above it:
                ' 350, 355, 360 and on give Offset = 2.
                Offset = Data_Row + 1
                For i = 0 To (Data_Row)
                    If pdata(i, 0) >= cie1931xyz(0, 0) Then
                        Offset = i
                        Exit For
                    End If
                Next
            End If

            If pdata(0, 0) >= cie1931xyz(0, 0) Then
                ' start wavelength(nm) >= 360
                For i = 0 To (Math.Min(Data_Row, Math.Floor((470 - Offset) / 5)))
                    TSV_X += pdata(i, 1) * cie1931xyz(i * 5 + Offset, 1)
                    TSV_Y += pdata(i, 1) * cie1931xyz(i * 5 + Offset, 2)
                    TSV_Z += pdata(i, 1) * cie1931xyz(i * 5 + Offset, 3)
                Next
            Else
                ' start wavelength(nm) < 360
                ' <= 94 because row 94 * 5 = 470 is the table's last
                For i = 0 To Math.Min(94, (Data_Row - Offset))
                    TSV_X += pdata(i + Offset, 1) * cie1931xyz(i * 5, 1)
                    TSV_Y += pdata(i + Offset, 1) * cie1931xyz(i * 5, 2)
                    TSV_Z += pdata(i + Offset, 1) * cie1931xyz(i * 5, 3)
                Next
            End If

        ElseIf RadioBtn1nm.Checked = True Then  ' 1nm per data
            For i = 0 To j - 1
                If CInt(pdata(i + 1, 0) - pdata(i, 0)) <> 1 Then
                    MessageBox.Show(MessageErrorText(0, 1), MessageTitleText(2, 1), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Next

            If pdata(0, 0) >= cie1931xyz(0, 0) Then
                Offset = 471
                ' find the first table wavelength larger or equal to the start wavelength
                For i = 0 To 470
                    If pdata(0, 0) <= cie1931xyz(i, 0) Then
                        Offset = i
                        Exit For
                    End If
                Next
            Else
                Offset = Data_Row + 1
                For i = 0 To (Data_Row)
                    If pdata(i, 0) >= cie1931xyz(0, 0) Then
                        Offset = i
                        Exit For
                    End If
                Next
            End If

            If pdata(0, 0) >= cie1931xyz(0, 0) Then
                ' start wavelength(nm) >= 360
                For i = 0 To (Math.Min(Data_Row, (470 - Offset)))
                    TSV_X += pdata(i, 1) * cie1931xyz(i + Offset, 1)
                    TSV_Y += pdata(i, 1) * cie1931xyz(i + Offset, 2)
                    TSV_Z += pdata(i, 1) * cie1931xyz(i + Offset, 3)
                Next
            Else
                ' start wavelength(nm) < 360
                ' <= 470, the table's last row
                For i = 0 To (Math.Min(470, (Data_Row - Offset)))
                    ' Data row Offset + i meets table row i, so the first point at or above 360 is
                    ' paired with row 0.
                    TSV_X += pdata(i + Offset, 1) * cie1931xyz(i, 1)
                    TSV_Y += pdata(i + Offset, 1) * cie1931xyz(i, 2)
                    TSV_Z += pdata(i + Offset, 1) * cie1931xyz(i, 3)
                Next
            End If
        Else
            MessageBox.Show(MessageInfoText(1, 1), MessageTitleText(0, 1), MessageBoxButtons.OK, MessageBoxIcon.Information)   ' choosing intervals alert message
            Exit Sub
        End If

        ' calculation of CIE 1931 xy chromaticity coordinates
        CC_x = TSV_X / (TSV_X + TSV_Y + TSV_Z)
        CC_y = TSV_Y / (TSV_X + TSV_Y + TSV_Z)

        ' record the result
        CalcNum += 1
        ' The fifth decimal digit picks the rounding to four places: 0.31276 gives 31276 Mod 10 =
        ' 6, so Fix(3127.6 + 1) / 10000 = 0.3128, while 0.31274 gives 4 and 0.3127. The same rule
        ' follows for y, u' and v'.
        If Int(CC_x * 100000) Mod 10 >= 5 Then
            CC_x = Fix(CC_x * 10000 + 1) / 10000
        Else
            CC_x = Fix(CC_x * 10000) / 10000
        End If

        If Int(CC_y * 100000) Mod 10 >= 5 Then
            CC_y = Fix(CC_y * 10000 + 1) / 10000
        Else
            CC_y = Fix(CC_y * 10000) / 10000
        End If

        ' u' and v' use the unrounded X, Y and Z, so the rounding of x and y above does not reach
        ' them.
        UCS_up = 4 * TSV_X / (TSV_X + 15 * TSV_Y + 3 * TSV_Z)
        UCS_vp = 9 * TSV_Y / (TSV_X + 15 * TSV_Y + 3 * TSV_Z)
        If Int(UCS_up * 100000) Mod 10 >= 5 Then
            UCS_up = Fix(UCS_up * 10000 + 1) / 10000
        Else
            UCS_up = Fix(UCS_up * 10000) / 10000
        End If

        If Int(UCS_vp * 100000) Mod 10 >= 5 Then
            UCS_vp = Fix(UCS_vp * 10000 + 1) / 10000
        Else
            UCS_vp = Fix(UCS_vp * 10000) / 10000
        End If

        ' X, Y and Z are shown unrounded; x, y, u' and v' have at most four decimals.
        txtBoxCIEx.Text = CC_x.ToString
        txtBoxCIEy.Text = CC_y.ToString
        txtBoxTSVX.Text = TSV_X.ToString
        txtBoxTSVY.Text = TSV_Y.ToString
        txtBoxTSVZ.Text = TSV_Z.ToString
        txtBoxUCSup.Text = UCS_up.ToString
        txtBoxUCSvp.Text = UCS_vp.ToString


        ' Past ten calculations, a row numbered CalcNum is appended and each history array grows
        ' to CalcNum + 1 slots, so index CalcNum - 1 stays in range: the 11th result uses index
        ' 10.
        If CalcNum > 10 Then
            DataGridViewRec.Rows.Add(CalcNum, "", "", "", "")
            DataGridViewRec.Rows(CalcNum - 1).Cells(0).Value = CalcNum

            ReDim Preserve strDataInput(CalcNum)
            ReDim Preserve recTSV_X(CalcNum)
            ReDim Preserve recTSV_Y(CalcNum)
            ReDim Preserve recTSV_Z(CalcNum)
            ReDim Preserve recUCS_up(CalcNum)
            ReDim Preserve recUCS_vp(CalcNum)
        End If

        ' The latest row becomes current. The grid keeps the rounded x, y and the peak; the arrays
        ' keep the rest at the same index.
        DataGridViewRec.CurrentCell = DataGridViewRec(0, CalcNum - 1)
        DataGridViewRec.Rows(CalcNum - 1).Cells(1).Value = CC_x
        DataGridViewRec.Rows(CalcNum - 1).Cells(2).Value = CC_y
        DataGridViewRec.Rows(CalcNum - 1).Cells(3).Value = PeakLambda
        DataGridViewRec.Rows(CalcNum - 1).Cells(4).Value = PeakInt

        ' The raw box text is kept, not the normalised copy, so recalling the row restores exactly
        ' what was entered.
        strDataInput(CalcNum - 1) = txtBoxDataInput.Text
        recTSV_X(CalcNum - 1) = TSV_X
        recTSV_Y(CalcNum - 1) = TSV_Y
        recTSV_Z(CalcNum - 1) = TSV_Z
        recUCS_up(CalcNum - 1) = UCS_up
        recUCS_vp(CalcNum - 1) = UCS_vp


        rgb_r = (1.19 / (0.16634 + 0.53366 * CC_y)) + (0.87 * (1.19 * (0.29 + 0.53366 * CC_x) + (0.2 - 1.20063 * CC_x) * (0.16634 + 0.53366 * CC_y))) / ((0.16634 + 0.53366 * CC_y) * (-0.234003 - 0.452935 * CC_x + 0.0587026 * CC_y + 0.0364116 * CC_x * CC_y))
        rgb_g = (1.19 * (0.29 + 0.53366 * CC_x) + (0.2 - 1.20063 * CC_x) * (0.16634 + 0.53366 * CC_y)) / (0.234003 + 0.452935 * CC_x - 0.0587026 * CC_y - 0.0364116 * CC_x * CC_y)
        rgb_b = 1 - rgb_r - rgb_g

        If Int(rgb_r * 100000) Mod 10 >= 5 Then
            rgb_r = Fix(rgb_r * 10000 + 1) / 10000
        Else
            rgb_r = Fix(rgb_r * 10000) / 10000
        End If

        If Int(rgb_g * 100000) Mod 10 >= 5 Then
            rgb_g = Fix(rgb_g * 10000 + 1) / 10000
        Else
            rgb_g = Fix(rgb_g * 10000) / 10000
        End If

        If Int(rgb_b * 100000) Mod 10 >= 5 Then
            rgb_b = Fix(rgb_b * 10000 + 1) / 10000
        Else
            rgb_b = Fix(rgb_b * 10000) / 10000
        End If


    End Sub

    ''' <summary>
    ''' Recalls a history row into the boxes, using the index it was written under. A row never
    ''' filled holds empty strings, so x and y become empty and the input and result boxes are
    ''' cleared.
    ''' </summary>
    Private Sub DataGridViewRec_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewRec.CellClick
        Dim i As Integer

        i = e.RowIndex
        ' Any exception, such as the -1 row index of a header click, ends the recall without a
        ' message.
        Try
            ' x and y are filled first, so Draw Point can plot a recalled row.
            txtBoxCIEx.Text = DataGridViewRec.Rows(i).Cells(1).Value.ToString
            txtBoxCIEy.Text = DataGridViewRec.Rows(i).Cells(2).Value.ToString
            If String.IsNullOrEmpty(DataGridViewRec.Rows(i).Cells(1).Value.ToString) = True Or String.IsNullOrEmpty(DataGridViewRec.Rows(i).Cells(2).Value.ToString) = True Then
                txtBoxDataInput.Clear()
                txtBoxTSVX.Clear()
                txtBoxTSVY.Clear()
                txtBoxTSVZ.Clear()
                txtBoxUCSup.Clear()
                txtBoxUCSvp.Clear()
            Else
                txtBoxDataInput.Text = strDataInput(i)
                txtBoxTSVX.Text = recTSV_X(i).ToString
                txtBoxTSVY.Text = recTSV_Y(i).ToString
                txtBoxTSVZ.Text = recTSV_Z(i).ToString
                txtBoxUCSup.Text = recUCS_up(i).ToString
                txtBoxUCSvp.Text = recUCS_vp(i).ToString
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Shows the help text under the title of the language now in use.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MessageBox.Show(HelpText(1), MessageTitleText(4, 1), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Toggles between English (column 2) and Chinese (column 3). It copies the other column into
    ''' column 1, reassigns the captions and stores the new column in LangFlag. The language
    ''' button's caption always names the language it switches to.
    ''' </summary>
    Private Sub btnLang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLang.Click
        Dim i As Integer

        If LangFlag = 2 Then
            For i = 0 To 4
                LabelText(i, 1) = LabelText(i, 3)
            Next

            For i = 0 To 9
                ButtonText(i, 1) = ButtonText(i, 3)
            Next

            GroupBoxText(1) = GroupBoxText(3)

            For i = 0 To 5
                MessageTitleText(i, 1) = MessageTitleText(i, 3)
            Next

            For i = 0 To 2
                MessageInfoText(i, 1) = MessageInfoText(i, 3)
            Next

            For i = 0 To 1
                MessageExclamText(i, 1) = MessageExclamText(i, 3)
            Next

            For i = 0 To 1
                MessageErrorText(i, 1) = MessageErrorText(i, 3)
            Next

            HelpText(1) = HelpText(3)

            Me.Text = MessageTitleText(5, 1)
            lblDataInput.Text = LabelText(0, 1)
            lblResult.Text = LabelText(1, 1)
            lblCIE.Text = LabelText(2, 1)
            lblTSV.Text = LabelText(3, 1)
            lblUCS.Text = LabelText(4, 1)

            btnLang.Text = ButtonText(0, 1)
            btnHelp.Text = ButtonText(1, 1)
            btnCalc.Text = ButtonText(2, 1)
            btnDrawPoint.Text = ButtonText(3, 1)
            btnClrInput.Text = ButtonText(4, 1)
            btnClrRec.Text = ButtonText(5, 1)
            btnClrPoint.Text = ButtonText(6, 1)
            btnExpGraph.Text = ButtonText(7, 1)
            RadioBtn1nm.Text = ButtonText(8, 1)
            RadioBtn5nm.Text = ButtonText(9, 1)
            GrpBoxDataFormat.Text = GroupBoxText(1)
            LangFlag = 3

        ElseIf LangFlag = 3 Then
            For i = 0 To 4
                LabelText(i, 1) = LabelText(i, 2)
            Next

            For i = 0 To 9
                ButtonText(i, 1) = ButtonText(i, 2)
            Next

            GroupBoxText(1) = GroupBoxText(2)

            For i = 0 To 5
                MessageTitleText(i, 1) = MessageTitleText(i, 2)
            Next

            For i = 0 To 2
                MessageInfoText(i, 1) = MessageInfoText(i, 2)
            Next

            For i = 0 To 1
                MessageExclamText(i, 1) = MessageExclamText(i, 2)
            Next

            For i = 0 To 1
                MessageErrorText(i, 1) = MessageErrorText(i, 2)
            Next

            HelpText(1) = HelpText(2)

            Me.Text = MessageTitleText(5, 1)
            lblDataInput.Text = LabelText(0, 1)
            lblResult.Text = LabelText(1, 1)
            lblCIE.Text = LabelText(2, 1)
            lblTSV.Text = LabelText(3, 1)
            lblUCS.Text = LabelText(4, 1)

            btnLang.Text = ButtonText(0, 1)
            btnHelp.Text = ButtonText(1, 1)
            btnCalc.Text = ButtonText(2, 1)
            btnDrawPoint.Text = ButtonText(3, 1)
            btnClrInput.Text = ButtonText(4, 1)
            btnClrRec.Text = ButtonText(5, 1)
            btnClrPoint.Text = ButtonText(6, 1)
            btnExpGraph.Text = ButtonText(7, 1)
            RadioBtn1nm.Text = ButtonText(8, 1)
            RadioBtn5nm.Text = ButtonText(9, 1)
            GrpBoxDataFormat.Text = GroupBoxText(1)
            LangFlag = 2

        End If
    End Sub

    ''' <summary>
    ''' Loads the chosen file's whole text into the input box; nothing is parsed until Calculate. A
    ''' read error is shown with its exception message.
    ''' </summary>
    Private Sub lblDataInput_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDataInput.DoubleClick
        OpenFileDialog1.Filter = "Text Files|*.txt|All Files|*.*"
        OpenFileDialog1.FilterIndex = 0
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                txtBoxDataInput.Text = My.Computer.FileSystem.ReadAllText(OpenFileDialog1.FileName)

            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
End Class
