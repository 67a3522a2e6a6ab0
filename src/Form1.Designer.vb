<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.lblDataInput = New System.Windows.Forms.Label
        Me.txtBoxDataInput = New System.Windows.Forms.TextBox
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnClrInput = New System.Windows.Forms.Button
        Me.btnClrRec = New System.Windows.Forms.Button
        Me.picBoxCIEGraph = New System.Windows.Forms.PictureBox
        Me.btnClrPoint = New System.Windows.Forms.Button
        Me.btnExpGraph = New System.Windows.Forms.Button
        Me.DataGridViewRec = New System.Windows.Forms.DataGridView
        Me.GrpBoxDataFormat = New System.Windows.Forms.GroupBox
        Me.RadioBtn5nm = New System.Windows.Forms.RadioButton
        Me.RadioBtn1nm = New System.Windows.Forms.RadioButton
        Me.btnCalc = New System.Windows.Forms.Button
        Me.btnDrawPoint = New System.Windows.Forms.Button
        Me.lblResult = New System.Windows.Forms.Label
        Me.lblCIE = New System.Windows.Forms.Label
        Me.lblCIEx = New System.Windows.Forms.Label
        Me.txtBoxCIEx = New System.Windows.Forms.TextBox
        Me.lblCIEy = New System.Windows.Forms.Label
        Me.txtBoxCIEy = New System.Windows.Forms.TextBox
        Me.lblTSV = New System.Windows.Forms.Label
        Me.lblTSVX = New System.Windows.Forms.Label
        Me.txtBoxTSVX = New System.Windows.Forms.TextBox
        Me.lblTSVY = New System.Windows.Forms.Label
        Me.txtBoxTSVY = New System.Windows.Forms.TextBox
        Me.lblTSVZ = New System.Windows.Forms.Label
        Me.txtBoxTSVZ = New System.Windows.Forms.TextBox
        Me.lblUCS = New System.Windows.Forms.Label
        Me.lblUCSup = New System.Windows.Forms.Label
        Me.txtBoxUCSup = New System.Windows.Forms.TextBox
        Me.lblUCSvp = New System.Windows.Forms.Label
        Me.txtBoxUCSvp = New System.Windows.Forms.TextBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.btnLang = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.No = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CIEx = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CIEy = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Peak = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PeakIntensity = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.picBoxCIEGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewRec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpBoxDataFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDataInput
        '
        Me.lblDataInput.AutoSize = True
        Me.lblDataInput.Location = New System.Drawing.Point(12, 9)
        Me.lblDataInput.Name = "lblDataInput"
        Me.lblDataInput.Size = New System.Drawing.Size(77, 12)
        Me.lblDataInput.TabIndex = 0
        Me.lblDataInput.Text = "Data Input："
        '
        'txtBoxDataInput
        '
        Me.txtBoxDataInput.Location = New System.Drawing.Point(12, 31)
        Me.txtBoxDataInput.Multiline = True
        Me.txtBoxDataInput.Name = "txtBoxDataInput"
        Me.txtBoxDataInput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBoxDataInput.Size = New System.Drawing.Size(140, 405)
        Me.txtBoxDataInput.TabIndex = 1
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(243, 4)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(75, 23)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnClrInput
        '
        Me.btnClrInput.Location = New System.Drawing.Point(12, 446)
        Me.btnClrInput.Name = "btnClrInput"
        Me.btnClrInput.Size = New System.Drawing.Size(72, 23)
        Me.btnClrInput.TabIndex = 3
        Me.btnClrInput.Text = "Clr Input"
        Me.btnClrInput.UseVisualStyleBackColor = True
        '
        'btnClrRec
        '
        Me.btnClrRec.Location = New System.Drawing.Point(90, 446)
        Me.btnClrRec.Name = "btnClrRec"
        Me.btnClrRec.Size = New System.Drawing.Size(72, 23)
        Me.btnClrRec.TabIndex = 4
        Me.btnClrRec.Text = "Clr Rec"
        Me.btnClrRec.UseVisualStyleBackColor = True
        '
        'picBoxCIEGraph
        '
        Me.picBoxCIEGraph.BackgroundImage = My.Resources.Resources.CIE1931xy
        Me.picBoxCIEGraph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBoxCIEGraph.InitialImage = Nothing
        Me.picBoxCIEGraph.Location = New System.Drawing.Point(324, 3)
        Me.picBoxCIEGraph.Name = "picBoxCIEGraph"
        Me.picBoxCIEGraph.Size = New System.Drawing.Size(684, 732)
        Me.picBoxCIEGraph.TabIndex = 5
        Me.picBoxCIEGraph.TabStop = False
        '
        'btnClrPoint
        '
        Me.btnClrPoint.Location = New System.Drawing.Point(168, 446)
        Me.btnClrPoint.Name = "btnClrPoint"
        Me.btnClrPoint.Size = New System.Drawing.Size(72, 23)
        Me.btnClrPoint.TabIndex = 6
        Me.btnClrPoint.Text = "Clr Point"
        Me.btnClrPoint.UseVisualStyleBackColor = True
        '
        'btnExpGraph
        '
        Me.btnExpGraph.Location = New System.Drawing.Point(246, 446)
        Me.btnExpGraph.Name = "btnExpGraph"
        Me.btnExpGraph.Size = New System.Drawing.Size(72, 23)
        Me.btnExpGraph.TabIndex = 7
        Me.btnExpGraph.Text = "Exp Graph"
        Me.btnExpGraph.UseVisualStyleBackColor = True
        '
        'DataGridViewRec
        '
        Me.DataGridViewRec.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewRec.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.No, Me.CIEx, Me.CIEy, Me.Peak, Me.PeakIntensity})
        Me.DataGridViewRec.Location = New System.Drawing.Point(12, 479)
        Me.DataGridViewRec.Name = "DataGridViewRec"
        Me.DataGridViewRec.RowTemplate.Height = 23
        Me.DataGridViewRec.Size = New System.Drawing.Size(306, 256)
        Me.DataGridViewRec.TabIndex = 8
        '
        'GrpBoxDataFormat
        '
        Me.GrpBoxDataFormat.Controls.Add(Me.RadioBtn5nm)
        Me.GrpBoxDataFormat.Controls.Add(Me.RadioBtn1nm)
        Me.GrpBoxDataFormat.Location = New System.Drawing.Point(158, 31)
        Me.GrpBoxDataFormat.Name = "GrpBoxDataFormat"
        Me.GrpBoxDataFormat.Size = New System.Drawing.Size(160, 80)
        Me.GrpBoxDataFormat.TabIndex = 9
        Me.GrpBoxDataFormat.TabStop = False
        Me.GrpBoxDataFormat.Text = "Data Format"
        '
        'RadioBtn5nm
        '
        Me.RadioBtn5nm.AutoSize = True
        Me.RadioBtn5nm.Location = New System.Drawing.Point(10, 48)
        Me.RadioBtn5nm.Name = "RadioBtn5nm"
        Me.RadioBtn5nm.Size = New System.Drawing.Size(131, 16)
        Me.RadioBtn5nm.TabIndex = 1
        Me.RadioBtn5nm.TabStop = True
        Me.RadioBtn5nm.Text = "5nm per data point"
        Me.RadioBtn5nm.UseVisualStyleBackColor = True
        '
        'RadioBtn1nm
        '
        Me.RadioBtn1nm.AutoSize = True
        Me.RadioBtn1nm.Location = New System.Drawing.Point(10, 20)
        Me.RadioBtn1nm.Name = "RadioBtn1nm"
        Me.RadioBtn1nm.Size = New System.Drawing.Size(131, 16)
        Me.RadioBtn1nm.TabIndex = 0
        Me.RadioBtn1nm.TabStop = True
        Me.RadioBtn1nm.Text = "1nm per data point"
        Me.RadioBtn1nm.UseVisualStyleBackColor = True
        '
        'btnCalc
        '
        Me.btnCalc.Location = New System.Drawing.Point(158, 122)
        Me.btnCalc.Name = "btnCalc"
        Me.btnCalc.Size = New System.Drawing.Size(75, 23)
        Me.btnCalc.TabIndex = 10
        Me.btnCalc.Text = "Calculate"
        Me.btnCalc.UseVisualStyleBackColor = True
        '
        'btnDrawPoint
        '
        Me.btnDrawPoint.Location = New System.Drawing.Point(243, 122)
        Me.btnDrawPoint.Name = "btnDrawPoint"
        Me.btnDrawPoint.Size = New System.Drawing.Size(75, 23)
        Me.btnDrawPoint.TabIndex = 11
        Me.btnDrawPoint.Text = "Draw Point"
        Me.btnDrawPoint.UseVisualStyleBackColor = True
        '
        'lblResult
        '
        Me.lblResult.AutoSize = True
        Me.lblResult.Location = New System.Drawing.Point(158, 154)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(119, 12)
        Me.lblResult.TabIndex = 12
        Me.lblResult.Text = "Calculation Result:"
        '
        'lblCIE
        '
        Me.lblCIE.AutoSize = True
        Me.lblCIE.Location = New System.Drawing.Point(158, 183)
        Me.lblCIE.Name = "lblCIE"
        Me.lblCIE.Size = New System.Drawing.Size(29, 24)
        Me.lblCIE.TabIndex = 13
        Me.lblCIE.Text = "CIE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1931"
        '
        'lblCIEx
        '
        Me.lblCIEx.AutoSize = True
        Me.lblCIEx.Location = New System.Drawing.Point(201, 183)
        Me.lblCIEx.Name = "lblCIEx"
        Me.lblCIEx.Size = New System.Drawing.Size(11, 12)
        Me.lblCIEx.TabIndex = 14
        Me.lblCIEx.Text = "x"
        '
        'txtBoxCIEx
        '
        Me.txtBoxCIEx.Location = New System.Drawing.Point(218, 180)
        Me.txtBoxCIEx.Name = "txtBoxCIEx"
        Me.txtBoxCIEx.Size = New System.Drawing.Size(100, 21)
        Me.txtBoxCIEx.TabIndex = 15
        '
        'lblCIEy
        '
        Me.lblCIEy.AutoSize = True
        Me.lblCIEy.Location = New System.Drawing.Point(201, 210)
        Me.lblCIEy.Name = "lblCIEy"
        Me.lblCIEy.Size = New System.Drawing.Size(11, 12)
        Me.lblCIEy.TabIndex = 16
        Me.lblCIEy.Text = "y"
        '
        'txtBoxCIEy
        '
        Me.txtBoxCIEy.Location = New System.Drawing.Point(218, 207)
        Me.txtBoxCIEy.Name = "txtBoxCIEy"
        Me.txtBoxCIEy.Size = New System.Drawing.Size(100, 21)
        Me.txtBoxCIEy.TabIndex = 17
        '
        'lblTSV
        '
        Me.lblTSV.AutoSize = True
        Me.lblTSV.Location = New System.Drawing.Point(158, 262)
        Me.lblTSV.Name = "lblTSV"
        Me.lblTSV.Size = New System.Drawing.Size(11, 36)
        Me.lblTSV.TabIndex = 18
        Me.lblTSV.Text = "T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "S" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "V"
        '
        'lblTSVX
        '
        Me.lblTSVX.AutoSize = True
        Me.lblTSVX.Location = New System.Drawing.Point(201, 247)
        Me.lblTSVX.Name = "lblTSVX"
        Me.lblTSVX.Size = New System.Drawing.Size(11, 12)
        Me.lblTSVX.TabIndex = 19
        Me.lblTSVX.Text = "X"
        '
        'txtBoxTSVX
        '
        Me.txtBoxTSVX.Location = New System.Drawing.Point(218, 244)
        Me.txtBoxTSVX.Name = "txtBoxTSVX"
        Me.txtBoxTSVX.Size = New System.Drawing.Size(100, 21)
        Me.txtBoxTSVX.TabIndex = 20
        '
        'lblTSVY
        '
        Me.lblTSVY.AutoSize = True
        Me.lblTSVY.Location = New System.Drawing.Point(201, 274)
        Me.lblTSVY.Name = "lblTSVY"
        Me.lblTSVY.Size = New System.Drawing.Size(11, 12)
        Me.lblTSVY.TabIndex = 21
        Me.lblTSVY.Text = "Y"
        '
        'txtBoxTSVY
        '
        Me.txtBoxTSVY.Location = New System.Drawing.Point(218, 271)
        Me.txtBoxTSVY.Name = "txtBoxTSVY"
        Me.txtBoxTSVY.Size = New System.Drawing.Size(100, 21)
        Me.txtBoxTSVY.TabIndex = 22
        '
        'lblTSVZ
        '
        Me.lblTSVZ.AutoSize = True
        Me.lblTSVZ.Location = New System.Drawing.Point(201, 301)
        Me.lblTSVZ.Name = "lblTSVZ"
        Me.lblTSVZ.Size = New System.Drawing.Size(11, 12)
        Me.lblTSVZ.TabIndex = 23
        Me.lblTSVZ.Text = "Z"
        '
        'txtBoxTSVZ
        '
        Me.txtBoxTSVZ.Location = New System.Drawing.Point(218, 298)
        Me.txtBoxTSVZ.Name = "txtBoxTSVZ"
        Me.txtBoxTSVZ.Size = New System.Drawing.Size(100, 21)
        Me.txtBoxTSVZ.TabIndex = 24
        '
        'lblUCS
        '
        Me.lblUCS.AutoSize = True
        Me.lblUCS.Location = New System.Drawing.Point(158, 339)
        Me.lblUCS.Name = "lblUCS"
        Me.lblUCS.Size = New System.Drawing.Size(29, 24)
        Me.lblUCS.TabIndex = 25
        Me.lblUCS.Text = "UCS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1976"
        '
        'lblUCSup
        '
        Me.lblUCSup.AutoSize = True
        Me.lblUCSup.Location = New System.Drawing.Point(201, 339)
        Me.lblUCSup.Name = "lblUCSup"
        Me.lblUCSup.Size = New System.Drawing.Size(17, 12)
        Me.lblUCSup.TabIndex = 26
        Me.lblUCSup.Text = "u'"
        '
        'txtBoxUCSup
        '
        Me.txtBoxUCSup.Location = New System.Drawing.Point(218, 335)
        Me.txtBoxUCSup.Name = "txtBoxUCSup"
        Me.txtBoxUCSup.Size = New System.Drawing.Size(100, 21)
        Me.txtBoxUCSup.TabIndex = 27
        '
        'lblUCSvp
        '
        Me.lblUCSvp.AutoSize = True
        Me.lblUCSvp.Location = New System.Drawing.Point(201, 365)
        Me.lblUCSvp.Name = "lblUCSvp"
        Me.lblUCSvp.Size = New System.Drawing.Size(17, 12)
        Me.lblUCSvp.TabIndex = 28
        Me.lblUCSvp.Text = "v'"
        '
        'txtBoxUCSvp
        '
        Me.txtBoxUCSvp.Location = New System.Drawing.Point(218, 362)
        Me.txtBoxUCSvp.Name = "txtBoxUCSvp"
        Me.txtBoxUCSvp.Size = New System.Drawing.Size(100, 21)
        Me.txtBoxUCSvp.TabIndex = 29
        '
        'btnLang
        '
        Me.btnLang.Location = New System.Drawing.Point(158, 4)
        Me.btnLang.Name = "btnLang"
        Me.btnLang.Size = New System.Drawing.Size(75, 23)
        Me.btnLang.TabIndex = 30
        Me.btnLang.Text = "Chinese"
        Me.btnLang.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'No
        '
        Me.No.FillWeight = 45.0!
        Me.No.HeaderText = "No."
        Me.No.MinimumWidth = 30
        Me.No.Name = "No"
        Me.No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.No.Width = 35
        '
        'CIEx
        '
        Me.CIEx.FillWeight = 80.0!
        Me.CIEx.HeaderText = "CIE x"
        Me.CIEx.MinimumWidth = 45
        Me.CIEx.Name = "CIEx"
        Me.CIEx.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.CIEx.Width = 47
        '
        'CIEy
        '
        Me.CIEy.FillWeight = 80.0!
        Me.CIEy.HeaderText = "CIE y"
        Me.CIEy.MinimumWidth = 45
        Me.CIEy.Name = "CIEy"
        Me.CIEy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.CIEy.Width = 47
        '
        'Peak
        '
        Me.Peak.FillWeight = 80.0!
        Me.Peak.HeaderText = "Peak"
        Me.Peak.MinimumWidth = 45
        Me.Peak.Name = "Peak"
        Me.Peak.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Peak.Width = 47
        '
        'PeakIntensity
        '
        Me.PeakIntensity.FillWeight = 80.0!
        Me.PeakIntensity.HeaderText = "Peak Intensity"
        Me.PeakIntensity.MinimumWidth = 60
        Me.PeakIntensity.Name = "PeakIntensity"
        Me.PeakIntensity.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.PeakIntensity.Width = 70
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 742)
        Me.Controls.Add(Me.btnLang)
        Me.Controls.Add(Me.txtBoxUCSvp)
        Me.Controls.Add(Me.lblUCSvp)
        Me.Controls.Add(Me.txtBoxUCSup)
        Me.Controls.Add(Me.lblUCSup)
        Me.Controls.Add(Me.lblUCS)
        Me.Controls.Add(Me.txtBoxTSVZ)
        Me.Controls.Add(Me.lblTSVZ)
        Me.Controls.Add(Me.txtBoxTSVY)
        Me.Controls.Add(Me.lblTSVY)
        Me.Controls.Add(Me.txtBoxTSVX)
        Me.Controls.Add(Me.lblTSVX)
        Me.Controls.Add(Me.lblTSV)
        Me.Controls.Add(Me.txtBoxCIEy)
        Me.Controls.Add(Me.lblCIEy)
        Me.Controls.Add(Me.txtBoxCIEx)
        Me.Controls.Add(Me.lblCIEx)
        Me.Controls.Add(Me.lblCIE)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.btnDrawPoint)
        Me.Controls.Add(Me.btnCalc)
        Me.Controls.Add(Me.GrpBoxDataFormat)
        Me.Controls.Add(Me.DataGridViewRec)
        Me.Controls.Add(Me.btnExpGraph)
        Me.Controls.Add(Me.btnClrPoint)
        Me.Controls.Add(Me.picBoxCIEGraph)
        Me.Controls.Add(Me.btnClrRec)
        Me.Controls.Add(Me.btnClrInput)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.txtBoxDataInput)
        Me.Controls.Add(Me.lblDataInput)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "Form1"
        Me.Text = "CIE1931 Chromaticity Coordinate Calculation"
        CType(Me.picBoxCIEGraph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewRec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpBoxDataFormat.ResumeLayout(False)
        Me.GrpBoxDataFormat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDataInput As System.Windows.Forms.Label
    Friend WithEvents txtBoxDataInput As System.Windows.Forms.TextBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnClrInput As System.Windows.Forms.Button
    Friend WithEvents btnClrRec As System.Windows.Forms.Button
    Friend WithEvents picBoxCIEGraph As System.Windows.Forms.PictureBox
    Friend WithEvents btnClrPoint As System.Windows.Forms.Button
    Friend WithEvents btnExpGraph As System.Windows.Forms.Button
    Friend WithEvents DataGridViewRec As System.Windows.Forms.DataGridView
    Friend WithEvents GrpBoxDataFormat As System.Windows.Forms.GroupBox
    Friend WithEvents RadioBtn5nm As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBtn1nm As System.Windows.Forms.RadioButton
    Friend WithEvents btnCalc As System.Windows.Forms.Button
    Friend WithEvents btnDrawPoint As System.Windows.Forms.Button
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents lblCIE As System.Windows.Forms.Label
    Friend WithEvents lblCIEx As System.Windows.Forms.Label
    Friend WithEvents txtBoxCIEx As System.Windows.Forms.TextBox
    Friend WithEvents lblCIEy As System.Windows.Forms.Label
    Friend WithEvents txtBoxCIEy As System.Windows.Forms.TextBox
    Friend WithEvents lblTSV As System.Windows.Forms.Label
    Friend WithEvents lblTSVX As System.Windows.Forms.Label
    Friend WithEvents txtBoxTSVX As System.Windows.Forms.TextBox
    Friend WithEvents lblTSVY As System.Windows.Forms.Label
    Friend WithEvents txtBoxTSVY As System.Windows.Forms.TextBox
    Friend WithEvents lblTSVZ As System.Windows.Forms.Label
    Friend WithEvents txtBoxTSVZ As System.Windows.Forms.TextBox
    Friend WithEvents lblUCS As System.Windows.Forms.Label
    Friend WithEvents lblUCSup As System.Windows.Forms.Label
    Friend WithEvents txtBoxUCSup As System.Windows.Forms.TextBox
    Friend WithEvents lblUCSvp As System.Windows.Forms.Label
    Friend WithEvents txtBoxUCSvp As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnLang As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CIEx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CIEy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Peak As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PeakIntensity As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
