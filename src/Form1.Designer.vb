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
    Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
    Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
    Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
    Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
    Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
    Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
    Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtFileName = New System.Windows.Forms.TextBox()
    Me.btnBrowse = New System.Windows.Forms.Button()
    Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
    Me.panTop = New System.Windows.Forms.Panel()
    Me.btnRefresh = New System.Windows.Forms.Button()
    Me.panLeft = New System.Windows.Forms.Panel()
    Me.lblEffectiveDate = New System.Windows.Forms.Label()
    Me.picLogo = New System.Windows.Forms.PictureBox()
    Me.linkSupport = New System.Windows.Forms.LinkLabel()
    Me.picRefresh = New System.Windows.Forms.PictureBox()
    Me.txtEVkwh = New System.Windows.Forms.TextBox()
    Me.txtSolarKwh = New System.Windows.Forms.TextBox()
    Me.chkSolar = New System.Windows.Forms.CheckBox()
    Me.chkExport = New System.Windows.Forms.CheckBox()
    Me.chkScheduleTEV = New System.Windows.Forms.CheckBox()
    Me.chkScheduleD = New System.Windows.Forms.CheckBox()
    Me.chkAddEV = New System.Windows.Forms.CheckBox()
    Me.gridResults = New System.Windows.Forms.DataGridView()
    Me.Chart2 = New System.Windows.Forms.DataVisualization.Charting.Chart()
    Me.gbCarriers = New System.Windows.Forms.GroupBox()
    Me.optCarrier_SCE = New System.Windows.Forms.RadioButton()
    Me.optCarrier_PGE = New System.Windows.Forms.RadioButton()
    CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.panTop.SuspendLayout()
    Me.panLeft.SuspendLayout()
    CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gridResults, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.gbCarriers.SuspendLayout()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(161, 5)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(68, 17)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Data File:"
    '
    'txtFileName
    '
    Me.txtFileName.Location = New System.Drawing.Point(164, 25)
    Me.txtFileName.Name = "txtFileName"
    Me.txtFileName.Size = New System.Drawing.Size(348, 20)
    Me.txtFileName.TabIndex = 1
    '
    'btnBrowse
    '
    Me.btnBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnBrowse.Location = New System.Drawing.Point(518, 22)
    Me.btnBrowse.Name = "btnBrowse"
    Me.btnBrowse.Size = New System.Drawing.Size(98, 28)
    Me.btnBrowse.TabIndex = 2
    Me.btnBrowse.Text = "Load File ..."
    Me.btnBrowse.UseVisualStyleBackColor = True
    '
    'Chart1
    '
    ChartArea1.CursorX.IsUserSelectionEnabled = True
    ChartArea1.CursorY.IsUserSelectionEnabled = True
    ChartArea1.Name = "ChartArea1"
    Me.Chart1.ChartAreas.Add(ChartArea1)
    Legend1.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
    Legend1.Name = "Legend1"
    Me.Chart1.Legends.Add(Legend1)
    Me.Chart1.Location = New System.Drawing.Point(164, 71)
    Me.Chart1.Name = "Chart1"
    Series1.ChartArea = "ChartArea1"
    Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Area
    Series1.Legend = "Legend1"
    Series1.Name = "kWh"
    Me.Chart1.Series.Add(Series1)
    Me.Chart1.Size = New System.Drawing.Size(261, 199)
    Me.Chart1.TabIndex = 3
    Me.Chart1.Text = "Chart1"
    '
    'panTop
    '
    Me.panTop.BackColor = System.Drawing.Color.LightSteelBlue
    Me.panTop.Controls.Add(Me.gbCarriers)
    Me.panTop.Controls.Add(Me.txtFileName)
    Me.panTop.Controls.Add(Me.Label1)
    Me.panTop.Controls.Add(Me.btnBrowse)
    Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.panTop.Location = New System.Drawing.Point(0, 0)
    Me.panTop.Name = "panTop"
    Me.panTop.Size = New System.Drawing.Size(771, 56)
    Me.panTop.TabIndex = 4
    '
    'btnRefresh
    '
    Me.btnRefresh.Enabled = False
    Me.btnRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnRefresh.Location = New System.Drawing.Point(22, 247)
    Me.btnRefresh.Name = "btnRefresh"
    Me.btnRefresh.Size = New System.Drawing.Size(83, 28)
    Me.btnRefresh.TabIndex = 3
    Me.btnRefresh.Text = "Refresh"
    Me.btnRefresh.UseVisualStyleBackColor = True
    '
    'panLeft
    '
    Me.panLeft.BackColor = System.Drawing.Color.Gainsboro
    Me.panLeft.Controls.Add(Me.lblEffectiveDate)
    Me.panLeft.Controls.Add(Me.picLogo)
    Me.panLeft.Controls.Add(Me.linkSupport)
    Me.panLeft.Controls.Add(Me.btnRefresh)
    Me.panLeft.Controls.Add(Me.picRefresh)
    Me.panLeft.Controls.Add(Me.txtEVkwh)
    Me.panLeft.Controls.Add(Me.txtSolarKwh)
    Me.panLeft.Controls.Add(Me.chkSolar)
    Me.panLeft.Controls.Add(Me.chkExport)
    Me.panLeft.Controls.Add(Me.chkScheduleTEV)
    Me.panLeft.Controls.Add(Me.chkScheduleD)
    Me.panLeft.Controls.Add(Me.chkAddEV)
    Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
    Me.panLeft.Location = New System.Drawing.Point(0, 56)
    Me.panLeft.Name = "panLeft"
    Me.panLeft.Size = New System.Drawing.Size(147, 367)
    Me.panLeft.TabIndex = 5
    '
    'lblEffectiveDate
    '
    Me.lblEffectiveDate.AutoSize = True
    Me.lblEffectiveDate.ForeColor = System.Drawing.Color.Maroon
    Me.lblEffectiveDate.Location = New System.Drawing.Point(9, 278)
    Me.lblEffectiveDate.Name = "lblEffectiveDate"
    Me.lblEffectiveDate.Size = New System.Drawing.Size(132, 13)
    Me.lblEffectiveDate.TabIndex = 11
    Me.lblEffectiveDate.Text = "Rates Effective: 1/1/2015"
    '
    'picLogo
    '
    Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
    Me.picLogo.Location = New System.Drawing.Point(12, 306)
    Me.picLogo.Name = "picLogo"
    Me.picLogo.Size = New System.Drawing.Size(122, 33)
    Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.picLogo.TabIndex = 3
    Me.picLogo.TabStop = False
    '
    'linkSupport
    '
    Me.linkSupport.AutoSize = True
    Me.linkSupport.Location = New System.Drawing.Point(23, 342)
    Me.linkSupport.Name = "linkSupport"
    Me.linkSupport.Size = New System.Drawing.Size(90, 13)
    Me.linkSupport.TabIndex = 3
    Me.linkSupport.TabStop = True
    Me.linkSupport.Text = "Help and Support"
    '
    'picRefresh
    '
    Me.picRefresh.Image = CType(resources.GetObject("picRefresh.Image"), System.Drawing.Image)
    Me.picRefresh.Location = New System.Drawing.Point(26, 148)
    Me.picRefresh.Name = "picRefresh"
    Me.picRefresh.Size = New System.Drawing.Size(71, 66)
    Me.picRefresh.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.picRefresh.TabIndex = 4
    Me.picRefresh.TabStop = False
    '
    'txtEVkwh
    '
    Me.txtEVkwh.Location = New System.Drawing.Point(26, 72)
    Me.txtEVkwh.Name = "txtEVkwh"
    Me.txtEVkwh.Size = New System.Drawing.Size(71, 20)
    Me.txtEVkwh.TabIndex = 10
    Me.txtEVkwh.Text = "3.52"
    Me.txtEVkwh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtSolarKwh
    '
    Me.txtSolarKwh.Location = New System.Drawing.Point(26, 119)
    Me.txtSolarKwh.Name = "txtSolarKwh"
    Me.txtSolarKwh.Size = New System.Drawing.Size(71, 20)
    Me.txtSolarKwh.TabIndex = 9
    Me.txtSolarKwh.Text = "4.0"
    Me.txtSolarKwh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'chkSolar
    '
    Me.chkSolar.AutoSize = True
    Me.chkSolar.Location = New System.Drawing.Point(8, 102)
    Me.chkSolar.Name = "chkSolar"
    Me.chkSolar.Size = New System.Drawing.Size(98, 17)
    Me.chkSolar.TabIndex = 8
    Me.chkSolar.Text = "Add Solar kWh"
    Me.chkSolar.UseVisualStyleBackColor = True
    '
    'chkExport
    '
    Me.chkExport.AutoSize = True
    Me.chkExport.Location = New System.Drawing.Point(22, 223)
    Me.chkExport.Name = "chkExport"
    Me.chkExport.Size = New System.Drawing.Size(94, 17)
    Me.chkExport.TabIndex = 7
    Me.chkExport.Text = "Export Results"
    Me.chkExport.UseVisualStyleBackColor = True
    '
    'chkScheduleTEV
    '
    Me.chkScheduleTEV.AutoSize = True
    Me.chkScheduleTEV.Checked = True
    Me.chkScheduleTEV.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkScheduleTEV.Location = New System.Drawing.Point(8, 33)
    Me.chkScheduleTEV.Name = "chkScheduleTEV"
    Me.chkScheduleTEV.Size = New System.Drawing.Size(97, 17)
    Me.chkScheduleTEV.TabIndex = 6
    Me.chkScheduleTEV.Text = "Schedule-TOU"
    Me.chkScheduleTEV.UseVisualStyleBackColor = True
    '
    'chkScheduleD
    '
    Me.chkScheduleD.AutoSize = True
    Me.chkScheduleD.Checked = True
    Me.chkScheduleD.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkScheduleD.Location = New System.Drawing.Point(8, 10)
    Me.chkScheduleD.Name = "chkScheduleD"
    Me.chkScheduleD.Size = New System.Drawing.Size(82, 17)
    Me.chkScheduleD.TabIndex = 5
    Me.chkScheduleD.Text = "Schedule-D"
    Me.chkScheduleD.UseVisualStyleBackColor = True
    '
    'chkAddEV
    '
    Me.chkAddEV.AutoSize = True
    Me.chkAddEV.Location = New System.Drawing.Point(8, 56)
    Me.chkAddEV.Name = "chkAddEV"
    Me.chkAddEV.Size = New System.Drawing.Size(134, 17)
    Me.chkAddEV.TabIndex = 4
    Me.chkAddEV.Text = "Add EV kWh (12-6AM)"
    Me.chkAddEV.UseVisualStyleBackColor = True
    '
    'gridResults
    '
    Me.gridResults.AllowUserToDeleteRows = False
    Me.gridResults.AllowUserToOrderColumns = True
    Me.gridResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.gridResults.Location = New System.Drawing.Point(164, 276)
    Me.gridResults.Name = "gridResults"
    Me.gridResults.RowHeadersVisible = False
    Me.gridResults.Size = New System.Drawing.Size(595, 135)
    Me.gridResults.TabIndex = 0
    '
    'Chart2
    '
    ChartArea2.CursorX.IsUserSelectionEnabled = True
    ChartArea2.CursorY.IsUserSelectionEnabled = True
    ChartArea2.Name = "ChartArea1"
    Me.Chart2.ChartAreas.Add(ChartArea2)
    Legend2.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
    Legend2.Name = "Legend1"
    Me.Chart2.Legends.Add(Legend2)
    Me.Chart2.Location = New System.Drawing.Point(431, 71)
    Me.Chart2.Name = "Chart2"
    Series2.ChartArea = "ChartArea1"
    Series2.Legend = "Legend1"
    Series2.Name = "Schedule-D"
    Series3.ChartArea = "ChartArea1"
    Series3.Legend = "Legend1"
    Series3.Name = "Schedule-TEV"
    Me.Chart2.Series.Add(Series2)
    Me.Chart2.Series.Add(Series3)
    Me.Chart2.Size = New System.Drawing.Size(261, 199)
    Me.Chart2.TabIndex = 6
    Me.Chart2.Text = "Chart2"
    '
    'gbCarriers
    '
    Me.gbCarriers.Controls.Add(Me.optCarrier_PGE)
    Me.gbCarriers.Controls.Add(Me.optCarrier_SCE)
    Me.gbCarriers.Location = New System.Drawing.Point(630, 9)
    Me.gbCarriers.Name = "gbCarriers"
    Me.gbCarriers.Size = New System.Drawing.Size(129, 41)
    Me.gbCarriers.TabIndex = 3
    Me.gbCarriers.TabStop = False
    '
    'optCarrier_SCE
    '
    Me.optCarrier_SCE.AutoSize = True
    Me.optCarrier_SCE.Checked = True
    Me.optCarrier_SCE.Location = New System.Drawing.Point(16, 17)
    Me.optCarrier_SCE.Name = "optCarrier_SCE"
    Me.optCarrier_SCE.Size = New System.Drawing.Size(46, 17)
    Me.optCarrier_SCE.TabIndex = 0
    Me.optCarrier_SCE.Text = "SCE"
    Me.optCarrier_SCE.UseVisualStyleBackColor = True
    '
    'optCarrier_PGE
    '
    Me.optCarrier_PGE.AutoSize = True
    Me.optCarrier_PGE.Location = New System.Drawing.Point(68, 17)
    Me.optCarrier_PGE.Name = "optCarrier_PGE"
    Me.optCarrier_PGE.Size = New System.Drawing.Size(47, 17)
    Me.optCarrier_PGE.TabIndex = 1
    Me.optCarrier_PGE.Text = "PGE"
    Me.optCarrier_PGE.UseVisualStyleBackColor = True
    '
    'Form1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(771, 423)
    Me.Controls.Add(Me.Chart2)
    Me.Controls.Add(Me.panLeft)
    Me.Controls.Add(Me.panTop)
    Me.Controls.Add(Me.Chart1)
    Me.Controls.Add(Me.gridResults)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "Form1"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "EV cost calculator"
    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panTop.ResumeLayout(False)
    Me.panTop.PerformLayout()
    Me.panLeft.ResumeLayout(False)
    Me.panLeft.PerformLayout()
    CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picRefresh, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gridResults, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.gbCarriers.ResumeLayout(False)
    Me.gbCarriers.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtFileName As System.Windows.Forms.TextBox
  Friend WithEvents btnBrowse As System.Windows.Forms.Button
  Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
  Friend WithEvents panTop As System.Windows.Forms.Panel
  Friend WithEvents panLeft As System.Windows.Forms.Panel
  Friend WithEvents gridResults As System.Windows.Forms.DataGridView
  Friend WithEvents chkAddEV As System.Windows.Forms.CheckBox
  Friend WithEvents chkScheduleTEV As System.Windows.Forms.CheckBox
  Friend WithEvents chkScheduleD As System.Windows.Forms.CheckBox
  Friend WithEvents Chart2 As System.Windows.Forms.DataVisualization.Charting.Chart
  Friend WithEvents chkExport As System.Windows.Forms.CheckBox
  Friend WithEvents txtSolarKwh As System.Windows.Forms.TextBox
  Friend WithEvents chkSolar As System.Windows.Forms.CheckBox
  Friend WithEvents txtEVkwh As System.Windows.Forms.TextBox
  Friend WithEvents btnRefresh As System.Windows.Forms.Button
  Friend WithEvents picRefresh As System.Windows.Forms.PictureBox
  Friend WithEvents linkSupport As System.Windows.Forms.LinkLabel
  Friend WithEvents picLogo As System.Windows.Forms.PictureBox
  Friend WithEvents lblEffectiveDate As System.Windows.Forms.Label
  Friend WithEvents gbCarriers As System.Windows.Forms.GroupBox
  Friend WithEvents optCarrier_PGE As System.Windows.Forms.RadioButton
  Friend WithEvents optCarrier_SCE As System.Windows.Forms.RadioButton

End Class
