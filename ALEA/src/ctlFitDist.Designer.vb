<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFitDist
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFitDist))
        Me.cboPlotPosition = New System.Windows.Forms.ComboBox()
        Me.cboSignificanceLevel = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnGraphProperties = New System.Windows.Forms.Panel()
        Me.cmdUpdateGraph = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdClearList = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tvDist = New System.Windows.Forms.TreeView()
        Me.lstUsedDist = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkPlotIC = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdGrapProperties = New System.Windows.Forms.Button()
        Me.zed = New ZedGraph.ZedGraphControl()
        Me.chkShowLegend = New System.Windows.Forms.CheckBox()
        Me.chkShowGridHoriz = New System.Windows.Forms.CheckBox()
        Me.chkShowGridVert = New System.Windows.Forms.CheckBox()
        Me.chkLogX = New System.Windows.Forms.CheckBox()
        Me.chkLogY = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.dgAF = New System.Windows.Forms.DataGridView()
        Me.colPos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQobs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRPobs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQdist = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colICobs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboMethodTable = New System.Windows.Forms.ComboBox()
        Me.rdbAF = New System.Windows.Forms.RadioButton()
        Me.rdbQuantisTable = New System.Windows.Forms.RadioButton()
        Me.dgQuantis = New System.Windows.Forms.DataGridView()
        Me.colRP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colErrPad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblParValue_SHAMML = New System.Windows.Forms.Label()
        Me.lblParValue_SCAMML = New System.Windows.Forms.Label()
        Me.lblParValue_POSMML = New System.Windows.Forms.Label()
        Me.lblParName_SHAMML = New System.Windows.Forms.Label()
        Me.lblParName_SCAMML = New System.Windows.Forms.Label()
        Me.lblParName_POSMML = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblParValue_SHAMMV = New System.Windows.Forms.Label()
        Me.lblParValue_SCAMMV = New System.Windows.Forms.Label()
        Me.lblParValue_POSMMV = New System.Windows.Forms.Label()
        Me.lblParName_SHAMMV = New System.Windows.Forms.Label()
        Me.lblParName_SCAMMV = New System.Windows.Forms.Label()
        Me.lblParName_POSMMV = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblParValue_SHAMOM = New System.Windows.Forms.Label()
        Me.lblParValue_SCAMOM = New System.Windows.Forms.Label()
        Me.lblParValue_POSMOM = New System.Windows.Forms.Label()
        Me.lblParName_SHAMOM = New System.Windows.Forms.Label()
        Me.lblParName_SCAMOM = New System.Windows.Forms.Label()
        Me.lblParName_POSMOM = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cboICTable = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cboPlotPosTable = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cboDistTable = New System.Windows.Forms.ComboBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblNumInt = New System.Windows.Forms.Label()
        Me.lblPersonalInt = New System.Windows.Forms.Label()
        Me.cmdRefreshUserHisto = New System.Windows.Forms.Button()
        Me.txtUserNumInterval = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboTipoIntClasse = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.lblStatTestX2 = New System.Windows.Forms.Label()
        Me.lblPValueX2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnKS = New System.Windows.Forms.Panel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.lblStatTestKS = New System.Windows.Forms.Label()
        Me.lblPValueKS = New System.Windows.Forms.Label()
        Me.lblKS = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tvGoodnesOfFit = New System.Windows.Forms.TreeView()
        Me.lblResultKS = New System.Windows.Forms.Label()
        Me.lblResultX2 = New System.Windows.Forms.Label()
        Me.scaleX2 = New HypothesisTestsScale()
        Me.scaleKS = New HypothesisTestsScale()
        Me.TabControl1.SuspendLayout
        Me.TabPage1.SuspendLayout
        Me.pnGraphProperties.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.TabPage2.SuspendLayout
        Me.GroupBox8.SuspendLayout
        CType(Me.dgAF,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgQuantis,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox7.SuspendLayout
        CType(Me.PictureBox3,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.PictureBox2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox6.SuspendLayout
        Me.GroupBox5.SuspendLayout
        Me.GroupBox4.SuspendLayout
        Me.TabPage3.SuspendLayout
        Me.Panel4.SuspendLayout
        Me.Panel2.SuspendLayout
        CType(Me.PictureBox6,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.PictureBox5,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnKS.SuspendLayout
        CType(Me.PictureBox4,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'cboPlotPosition
        '
        Me.cboPlotPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlotPosition.Items.AddRange(New Object() {"Weibull", "Gringorten", "Hazen", "Blom", "Cunnane"})
        Me.cboPlotPosition.Location = New System.Drawing.Point(20, 30)
        Me.cboPlotPosition.Name = "cboPlotPosition"
        Me.cboPlotPosition.Size = New System.Drawing.Size(217, 21)
        Me.cboPlotPosition.TabIndex = 27
        '
        'cboSignificanceLevel
        '
        Me.cboSignificanceLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSignificanceLevel.Enabled = false
        Me.cboSignificanceLevel.FormattingEnabled = true
        Me.cboSignificanceLevel.Items.AddRange(New Object() {"99", "95", "90", "85", "80", "75", "70", "65", "60", "55", "50", "45", "40", "35", "30", "25", "20", "15", "10", "5", "1"})
        Me.cboSignificanceLevel.Location = New System.Drawing.Point(138, 89)
        Me.cboSignificanceLevel.Name = "cboSignificanceLevel"
        Me.cboSignificanceLevel.Size = New System.Drawing.Size(99, 21)
        Me.cboSignificanceLevel.TabIndex = 28
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(776, 456)
        Me.TabControl1.TabIndex = 29
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnGraphProperties)
        Me.TabPage1.Controls.Add(Me.cmdGrapProperties)
        Me.TabPage1.Controls.Add(Me.zed)
        Me.TabPage1.Controls.Add(Me.chkShowLegend)
        Me.TabPage1.Controls.Add(Me.chkShowGridHoriz)
        Me.TabPage1.Controls.Add(Me.chkShowGridVert)
        Me.TabPage1.Controls.Add(Me.chkLogX)
        Me.TabPage1.Controls.Add(Me.chkLogY)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(768, 430)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Charts"
        Me.TabPage1.UseVisualStyleBackColor = true
        '
        'pnGraphProperties
        '
        Me.pnGraphProperties.Controls.Add(Me.cmdUpdateGraph)
        Me.pnGraphProperties.Controls.Add(Me.GroupBox3)
        Me.pnGraphProperties.Controls.Add(Me.GroupBox2)
        Me.pnGraphProperties.Controls.Add(Me.GroupBox1)
        Me.pnGraphProperties.Location = New System.Drawing.Point(3, 3)
        Me.pnGraphProperties.Name = "pnGraphProperties"
        Me.pnGraphProperties.Size = New System.Drawing.Size(762, 424)
        Me.pnGraphProperties.TabIndex = 32
        '
        'cmdUpdateGraph
        '
        Me.cmdUpdateGraph.Image = CType(resources.GetObject("cmdUpdateGraph.Image"),System.Drawing.Image)
        Me.cmdUpdateGraph.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdUpdateGraph.Location = New System.Drawing.Point(585, 323)
        Me.cmdUpdateGraph.Name = "cmdUpdateGraph"
        Me.cmdUpdateGraph.Size = New System.Drawing.Size(138, 40)
        Me.cmdUpdateGraph.TabIndex = 35
        Me.cmdUpdateGraph.Text = "Update graph"
        Me.cmdUpdateGraph.UseVisualStyleBackColor = true
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdClearList)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.tvDist)
        Me.GroupBox3.Controls.Add(Me.lstUsedDist)
        Me.GroupBox3.Location = New System.Drawing.Point(294, 62)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(444, 254)
        Me.GroupBox3.TabIndex = 34
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "Distributions"
        '
        'cmdClearList
        '
        Me.cmdClearList.Image = CType(resources.GetObject("cmdClearList.Image"),System.Drawing.Image)
        Me.cmdClearList.Location = New System.Drawing.Point(399, 211)
        Me.cmdClearList.Name = "cmdClearList"
        Me.cmdClearList.Size = New System.Drawing.Size(30, 28)
        Me.cmdClearList.TabIndex = 36
        Me.cmdClearList.UseVisualStyleBackColor = true
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(185, 43)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Double-click to add the series to the chart."
        '
        'tvDist
        '
        Me.tvDist.Location = New System.Drawing.Point(15, 19)
        Me.tvDist.Name = "tvDist"
        Me.tvDist.Size = New System.Drawing.Size(203, 186)
        Me.tvDist.TabIndex = 34
        '
        'lstUsedDist
        '
        Me.lstUsedDist.FormattingEnabled = true
        Me.lstUsedDist.Location = New System.Drawing.Point(225, 19)
        Me.lstUsedDist.Name = "lstUsedDist"
        Me.lstUsedDist.Size = New System.Drawing.Size(203, 186)
        Me.lstUsedDist.TabIndex = 33
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkPlotIC)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cboSignificanceLevel)
        Me.GroupBox2.Location = New System.Drawing.Point(25, 153)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(258, 163)
        Me.GroupBox2.TabIndex = 33
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "Confidence interval"
        '
        'chkPlotIC
        '
        Me.chkPlotIC.AutoSize = true
        Me.chkPlotIC.Location = New System.Drawing.Point(20, 38)
        Me.chkPlotIC.Name = "chkPlotIC"
        Me.chkPlotIC.Size = New System.Drawing.Size(161, 17)
        Me.chkPlotIC.TabIndex = 0
        Me.chkPlotIC.Text = "Plot confidence interval"
        Me.chkPlotIC.UseVisualStyleBackColor = true
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(17, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Confidence level (%)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboPlotPosition)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 62)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(258, 85)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Plotting positions"
        '
        'cmdGrapProperties
        '
        Me.cmdGrapProperties.Image = CType(resources.GetObject("cmdGrapProperties.Image"),System.Drawing.Image)
        Me.cmdGrapProperties.Location = New System.Drawing.Point(715, 376)
        Me.cmdGrapProperties.Name = "cmdGrapProperties"
        Me.cmdGrapProperties.Size = New System.Drawing.Size(48, 48)
        Me.cmdGrapProperties.TabIndex = 34
        Me.cmdGrapProperties.UseVisualStyleBackColor = true
        '
        'zed
        '
        Me.zed.Location = New System.Drawing.Point(6, 6)
        Me.zed.Name = "zed"
        Me.zed.ScrollGrace = 0R
        Me.zed.ScrollMaxX = 0R
        Me.zed.ScrollMaxY = 0R
        Me.zed.ScrollMaxY2 = 0R
        Me.zed.ScrollMinX = 0R
        Me.zed.ScrollMinY = 0R
        Me.zed.ScrollMinY2 = 0R
        Me.zed.Size = New System.Drawing.Size(756, 364)
        Me.zed.TabIndex = 35
        '
        'chkShowLegend
        '
        Me.chkShowLegend.AutoSize = true
        Me.chkShowLegend.Location = New System.Drawing.Point(6, 376)
        Me.chkShowLegend.Name = "chkShowLegend"
        Me.chkShowLegend.Size = New System.Drawing.Size(102, 17)
        Me.chkShowLegend.TabIndex = 36
        Me.chkShowLegend.Text = "Show legend"
        Me.chkShowLegend.UseVisualStyleBackColor = true
        '
        'chkShowGridHoriz
        '
        Me.chkShowGridHoriz.AutoSize = true
        Me.chkShowGridHoriz.Location = New System.Drawing.Point(164, 376)
        Me.chkShowGridHoriz.Name = "chkShowGridHoriz"
        Me.chkShowGridHoriz.Size = New System.Drawing.Size(189, 17)
        Me.chkShowGridHoriz.TabIndex = 38
        Me.chkShowGridHoriz.Text = "Show horizontal grid lines"
        Me.chkShowGridHoriz.UseVisualStyleBackColor = true
        '
        'chkShowGridVert
        '
        Me.chkShowGridVert.AutoSize = true
        Me.chkShowGridVert.Location = New System.Drawing.Point(164, 399)
        Me.chkShowGridVert.Name = "chkShowGridVert"
        Me.chkShowGridVert.Size = New System.Drawing.Size(178, 17)
        Me.chkShowGridVert.TabIndex = 37
        Me.chkShowGridVert.Text = "Show vertical grid lines"
        Me.chkShowGridVert.UseVisualStyleBackColor = true
        '
        'chkLogX
        '
        Me.chkLogX.AutoSize = true
        Me.chkLogX.Location = New System.Drawing.Point(380, 376)
        Me.chkLogX.Name = "chkLogX"
        Me.chkLogX.Size = New System.Drawing.Size(162, 17)
        Me.chkLogX.TabIndex = 39
        Me.chkLogX.Text = "X axis in logarithmic scale"
        Me.chkLogX.UseVisualStyleBackColor = true
        '
        'chkLogY
        '
        Me.chkLogY.AutoSize = true
        Me.chkLogY.Location = New System.Drawing.Point(380, 399)
        Me.chkLogY.Name = "chkLogY"
        Me.chkLogY.Size = New System.Drawing.Size(162, 17)
        Me.chkLogY.TabIndex = 40
        Me.chkLogY.Text = "Y axis in logarithmic scale"
        Me.chkLogY.UseVisualStyleBackColor = true
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox8)
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(768, 430)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tables"
        Me.TabPage2.UseVisualStyleBackColor = true
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.cmdExport)
        Me.GroupBox8.Controls.Add(Me.dgAF)
        Me.GroupBox8.Controls.Add(Me.Label4)
        Me.GroupBox8.Controls.Add(Me.cboMethodTable)
        Me.GroupBox8.Controls.Add(Me.rdbAF)
        Me.GroupBox8.Controls.Add(Me.rdbQuantisTable)
        Me.GroupBox8.Controls.Add(Me.dgQuantis)
        Me.GroupBox8.Location = New System.Drawing.Point(263, 75)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(483, 349)
        Me.GroupBox8.TabIndex = 4
        Me.GroupBox8.TabStop = false
        Me.GroupBox8.Text = "Frequency analysis"
        '
        'cmdExport
        '
        Me.cmdExport.Enabled = false
        Me.cmdExport.Image = CType(resources.GetObject("cmdExport.Image"),System.Drawing.Image)
        Me.cmdExport.Location = New System.Drawing.Point(453, 45)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(24, 24)
        Me.cmdExport.TabIndex = 6
        Me.cmdExport.UseVisualStyleBackColor = true
        '
        'dgAF
        '
        Me.dgAF.AllowUserToAddRows = false
        Me.dgAF.AllowUserToDeleteRows = false
        Me.dgAF.AllowUserToOrderColumns = true
        Me.dgAF.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAF.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPos, Me.colQobs, Me.colPP, Me.colRPobs, Me.colQdist, Me.colICobs})
        Me.dgAF.Location = New System.Drawing.Point(6, 75)
        Me.dgAF.Name = "dgAF"
        Me.dgAF.Size = New System.Drawing.Size(471, 268)
        Me.dgAF.TabIndex = 5
        '
        'colPos
        '
        Me.colPos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPos.Frozen = true
        Me.colPos.HeaderText = "m"
        Me.colPos.Name = "colPos"
        Me.colPos.ReadOnly = true
        Me.colPos.Width = 40
        '
        'colQobs
        '
        Me.colQobs.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colQobs.HeaderText = "Qobs (m³/s)"
        Me.colQobs.Name = "colQobs"
        Me.colQobs.ReadOnly = true
        Me.colQobs.Width = 87
        '
        'colPP
        '
        Me.colPP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPP.HeaderText = "Plot Pos."
        Me.colPP.Name = "colPP"
        Me.colPP.ReadOnly = true
        Me.colPP.Width = 77
        '
        'colRPobs
        '
        Me.colRPobs.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colRPobs.HeaderText = "T (years)"
        Me.colRPobs.Name = "colRPobs"
        Me.colRPobs.ReadOnly = true
        Me.colRPobs.Width = 71
        '
        'colQdist
        '
        Me.colQdist.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colQdist.HeaderText = "Qdist (m³/s)"
        Me.colQdist.Name = "colQdist"
        Me.colQdist.ReadOnly = true
        Me.colQdist.Width = 86
        '
        'colICobs
        '
        Me.colICobs.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colICobs.HeaderText = "CI"
        Me.colICobs.Name = "colICobs"
        Me.colICobs.ReadOnly = true
        Me.colICobs.Width = 42
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(176, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Parameters"
        '
        'cboMethodTable
        '
        Me.cboMethodTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMethodTable.FormattingEnabled = true
        Me.cboMethodTable.Items.AddRange(New Object() {"MOM", "MMV", "MML"})
        Me.cboMethodTable.Location = New System.Drawing.Point(247, 32)
        Me.cboMethodTable.Name = "cboMethodTable"
        Me.cboMethodTable.Size = New System.Drawing.Size(119, 21)
        Me.cboMethodTable.TabIndex = 3
        '
        'rdbAF
        '
        Me.rdbAF.AutoSize = true
        Me.rdbAF.Location = New System.Drawing.Point(16, 46)
        Me.rdbAF.Name = "rdbAF"
        Me.rdbAF.Size = New System.Drawing.Size(114, 17)
        Me.rdbAF.TabIndex = 2
        Me.rdbAF.TabStop = true
        Me.rdbAF.Text = "Observed frequency"
        Me.rdbAF.UseVisualStyleBackColor = true
        '
        'rdbQuantisTable
        '
        Me.rdbQuantisTable.AutoSize = true
        Me.rdbQuantisTable.Location = New System.Drawing.Point(16, 23)
        Me.rdbQuantisTable.Name = "rdbQuantisTable"
        Me.rdbQuantisTable.Size = New System.Drawing.Size(104, 17)
        Me.rdbQuantisTable.TabIndex = 1
        Me.rdbQuantisTable.TabStop = true
        Me.rdbQuantisTable.Text = "Quantiles"
        Me.rdbQuantisTable.UseVisualStyleBackColor = true
        '
        'dgQuantis
        '
        Me.dgQuantis.AllowUserToAddRows = false
        Me.dgQuantis.AllowUserToDeleteRows = false
        Me.dgQuantis.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgQuantis.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRP, Me.colQ, Me.colErrPad, Me.colIC})
        Me.dgQuantis.Location = New System.Drawing.Point(-2000, 75)
        Me.dgQuantis.Name = "dgQuantis"
        Me.dgQuantis.ReadOnly = true
        Me.dgQuantis.Size = New System.Drawing.Size(471, 268)
        Me.dgQuantis.TabIndex = 0
        '
        'colRP
        '
        Me.colRP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colRP.Frozen = true
        Me.colRP.HeaderText = "T (years)"
        Me.colRP.Name = "colRP"
        Me.colRP.ReadOnly = true
        Me.colRP.Width = 66
        '
        'colQ
        '
        Me.colQ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colQ.HeaderText = "Qdist. (m³/s)"
        Me.colQ.Name = "colQ"
        Me.colQ.ReadOnly = true
        Me.colQ.Width = 89
        '
        'colErrPad
        '
        Me.colErrPad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colErrPad.HeaderText = "Standard error"
        Me.colErrPad.Name = "colErrPad"
        Me.colErrPad.ReadOnly = true
        Me.colErrPad.Width = 87
        '
        'colIC
        '
        Me.colIC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colIC.HeaderText = "CI"
        Me.colIC.Name = "colIC"
        Me.colIC.ReadOnly = true
        Me.colIC.Width = 42
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.PictureBox3)
        Me.GroupBox7.Controls.Add(Me.PictureBox2)
        Me.GroupBox7.Controls.Add(Me.PictureBox1)
        Me.GroupBox7.Controls.Add(Me.lblParValue_SHAMML)
        Me.GroupBox7.Controls.Add(Me.lblParValue_SCAMML)
        Me.GroupBox7.Controls.Add(Me.lblParValue_POSMML)
        Me.GroupBox7.Controls.Add(Me.lblParName_SHAMML)
        Me.GroupBox7.Controls.Add(Me.lblParName_SCAMML)
        Me.GroupBox7.Controls.Add(Me.lblParName_POSMML)
        Me.GroupBox7.Controls.Add(Me.Label23)
        Me.GroupBox7.Controls.Add(Me.lblParValue_SHAMMV)
        Me.GroupBox7.Controls.Add(Me.lblParValue_SCAMMV)
        Me.GroupBox7.Controls.Add(Me.lblParValue_POSMMV)
        Me.GroupBox7.Controls.Add(Me.lblParName_SHAMMV)
        Me.GroupBox7.Controls.Add(Me.lblParName_SCAMMV)
        Me.GroupBox7.Controls.Add(Me.lblParName_POSMMV)
        Me.GroupBox7.Controls.Add(Me.Label16)
        Me.GroupBox7.Controls.Add(Me.lblParValue_SHAMOM)
        Me.GroupBox7.Controls.Add(Me.lblParValue_SCAMOM)
        Me.GroupBox7.Controls.Add(Me.lblParValue_POSMOM)
        Me.GroupBox7.Controls.Add(Me.lblParName_SHAMOM)
        Me.GroupBox7.Controls.Add(Me.lblParName_SCAMOM)
        Me.GroupBox7.Controls.Add(Me.lblParName_POSMOM)
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Location = New System.Drawing.Point(16, 75)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(236, 349)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = false
        Me.GroupBox7.Text = "Parameters"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"),System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(24, 45)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(192, 1)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 25
        Me.PictureBox3.TabStop = false
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"),System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(24, 145)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(192, 1)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 24
        Me.PictureBox2.TabStop = false
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"),System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 245)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(192, 1)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 23
        Me.PictureBox1.TabStop = false
        '
        'lblParValue_SHAMML
        '
        Me.lblParValue_SHAMML.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblParValue_SHAMML.Location = New System.Drawing.Point(115, 300)
        Me.lblParValue_SHAMML.Name = "lblParValue_SHAMML"
        Me.lblParValue_SHAMML.Size = New System.Drawing.Size(101, 20)
        Me.lblParValue_SHAMML.TabIndex = 22
        Me.lblParValue_SHAMML.Text = "-"
        Me.lblParValue_SHAMML.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblParValue_SCAMML
        '
        Me.lblParValue_SCAMML.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblParValue_SCAMML.Location = New System.Drawing.Point(115, 275)
        Me.lblParValue_SCAMML.Name = "lblParValue_SCAMML"
        Me.lblParValue_SCAMML.Size = New System.Drawing.Size(101, 20)
        Me.lblParValue_SCAMML.TabIndex = 21
        Me.lblParValue_SCAMML.Text = "-"
        Me.lblParValue_SCAMML.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblParValue_POSMML
        '
        Me.lblParValue_POSMML.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblParValue_POSMML.Location = New System.Drawing.Point(115, 250)
        Me.lblParValue_POSMML.Name = "lblParValue_POSMML"
        Me.lblParValue_POSMML.Size = New System.Drawing.Size(101, 20)
        Me.lblParValue_POSMML.TabIndex = 20
        Me.lblParValue_POSMML.Text = "-"
        Me.lblParValue_POSMML.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblParName_SHAMML
        '
        Me.lblParName_SHAMML.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2,Byte))
        Me.lblParName_SHAMML.Location = New System.Drawing.Point(80, 300)
        Me.lblParName_SHAMML.Name = "lblParName_SHAMML"
        Me.lblParName_SHAMML.Size = New System.Drawing.Size(20, 20)
        Me.lblParName_SHAMML.TabIndex = 19
        Me.lblParName_SHAMML.Text = "g"
        Me.lblParName_SHAMML.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblParName_SCAMML
        '
        Me.lblParName_SCAMML.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2,Byte))
        Me.lblParName_SCAMML.Location = New System.Drawing.Point(80, 275)
        Me.lblParName_SCAMML.Name = "lblParName_SCAMML"
        Me.lblParName_SCAMML.Size = New System.Drawing.Size(20, 20)
        Me.lblParName_SCAMML.TabIndex = 18
        Me.lblParName_SCAMML.Text = "b"
        Me.lblParName_SCAMML.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblParName_POSMML
        '
        Me.lblParName_POSMML.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2,Byte))
        Me.lblParName_POSMML.Location = New System.Drawing.Point(80, 250)
        Me.lblParName_POSMML.Name = "lblParName_POSMML"
        Me.lblParName_POSMML.Size = New System.Drawing.Size(20, 20)
        Me.lblParName_POSMML.TabIndex = 17
        Me.lblParName_POSMML.Text = "a"
        Me.lblParName_POSMML.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label23
        '
        Me.Label23.AutoSize = true
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label23.Location = New System.Drawing.Point(21, 230)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(34, 13)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "MML"
        '
        'lblParValue_SHAMMV
        '
        Me.lblParValue_SHAMMV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblParValue_SHAMMV.Location = New System.Drawing.Point(115, 200)
        Me.lblParValue_SHAMMV.Name = "lblParValue_SHAMMV"
        Me.lblParValue_SHAMMV.Size = New System.Drawing.Size(101, 20)
        Me.lblParValue_SHAMMV.TabIndex = 15
        Me.lblParValue_SHAMMV.Text = "-"
        Me.lblParValue_SHAMMV.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblParValue_SCAMMV
        '
        Me.lblParValue_SCAMMV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblParValue_SCAMMV.Location = New System.Drawing.Point(115, 175)
        Me.lblParValue_SCAMMV.Name = "lblParValue_SCAMMV"
        Me.lblParValue_SCAMMV.Size = New System.Drawing.Size(101, 20)
        Me.lblParValue_SCAMMV.TabIndex = 14
        Me.lblParValue_SCAMMV.Text = "-"
        Me.lblParValue_SCAMMV.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblParValue_POSMMV
        '
        Me.lblParValue_POSMMV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblParValue_POSMMV.Location = New System.Drawing.Point(115, 150)
        Me.lblParValue_POSMMV.Name = "lblParValue_POSMMV"
        Me.lblParValue_POSMMV.Size = New System.Drawing.Size(101, 20)
        Me.lblParValue_POSMMV.TabIndex = 13
        Me.lblParValue_POSMMV.Text = "-"
        Me.lblParValue_POSMMV.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblParName_SHAMMV
        '
        Me.lblParName_SHAMMV.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2,Byte))
        Me.lblParName_SHAMMV.Location = New System.Drawing.Point(80, 200)
        Me.lblParName_SHAMMV.Name = "lblParName_SHAMMV"
        Me.lblParName_SHAMMV.Size = New System.Drawing.Size(20, 20)
        Me.lblParName_SHAMMV.TabIndex = 12
        Me.lblParName_SHAMMV.Text = "g"
        Me.lblParName_SHAMMV.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblParName_SCAMMV
        '
        Me.lblParName_SCAMMV.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2,Byte))
        Me.lblParName_SCAMMV.Location = New System.Drawing.Point(80, 175)
        Me.lblParName_SCAMMV.Name = "lblParName_SCAMMV"
        Me.lblParName_SCAMMV.Size = New System.Drawing.Size(20, 20)
        Me.lblParName_SCAMMV.TabIndex = 11
        Me.lblParName_SCAMMV.Text = "b"
        Me.lblParName_SCAMMV.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblParName_POSMMV
        '
        Me.lblParName_POSMMV.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2,Byte))
        Me.lblParName_POSMMV.Location = New System.Drawing.Point(80, 150)
        Me.lblParName_POSMMV.Name = "lblParName_POSMMV"
        Me.lblParName_POSMMV.Size = New System.Drawing.Size(20, 20)
        Me.lblParName_POSMMV.TabIndex = 10
        Me.lblParName_POSMMV.Text = "a"
        Me.lblParName_POSMMV.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = true
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label16.Location = New System.Drawing.Point(21, 130)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 13)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "MMV"
        '
        'lblParValue_SHAMOM
        '
        Me.lblParValue_SHAMOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblParValue_SHAMOM.Location = New System.Drawing.Point(115, 100)
        Me.lblParValue_SHAMOM.Name = "lblParValue_SHAMOM"
        Me.lblParValue_SHAMOM.Size = New System.Drawing.Size(101, 20)
        Me.lblParValue_SHAMOM.TabIndex = 8
        Me.lblParValue_SHAMOM.Text = "-"
        Me.lblParValue_SHAMOM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblParValue_SCAMOM
        '
        Me.lblParValue_SCAMOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblParValue_SCAMOM.Location = New System.Drawing.Point(115, 75)
        Me.lblParValue_SCAMOM.Name = "lblParValue_SCAMOM"
        Me.lblParValue_SCAMOM.Size = New System.Drawing.Size(101, 20)
        Me.lblParValue_SCAMOM.TabIndex = 7
        Me.lblParValue_SCAMOM.Text = "-"
        Me.lblParValue_SCAMOM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblParValue_POSMOM
        '
        Me.lblParValue_POSMOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblParValue_POSMOM.Location = New System.Drawing.Point(115, 50)
        Me.lblParValue_POSMOM.Name = "lblParValue_POSMOM"
        Me.lblParValue_POSMOM.Size = New System.Drawing.Size(101, 20)
        Me.lblParValue_POSMOM.TabIndex = 6
        Me.lblParValue_POSMOM.Text = "-"
        Me.lblParValue_POSMOM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblParName_SHAMOM
        '
        Me.lblParName_SHAMOM.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2,Byte))
        Me.lblParName_SHAMOM.Location = New System.Drawing.Point(80, 100)
        Me.lblParName_SHAMOM.Name = "lblParName_SHAMOM"
        Me.lblParName_SHAMOM.Size = New System.Drawing.Size(20, 20)
        Me.lblParName_SHAMOM.TabIndex = 5
        Me.lblParName_SHAMOM.Text = "g"
        Me.lblParName_SHAMOM.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblParName_SCAMOM
        '
        Me.lblParName_SCAMOM.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2,Byte))
        Me.lblParName_SCAMOM.Location = New System.Drawing.Point(80, 75)
        Me.lblParName_SCAMOM.Name = "lblParName_SCAMOM"
        Me.lblParName_SCAMOM.Size = New System.Drawing.Size(20, 20)
        Me.lblParName_SCAMOM.TabIndex = 4
        Me.lblParName_SCAMOM.Text = "b"
        Me.lblParName_SCAMOM.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblParName_POSMOM
        '
        Me.lblParName_POSMOM.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2,Byte))
        Me.lblParName_POSMOM.Location = New System.Drawing.Point(80, 50)
        Me.lblParName_POSMOM.Name = "lblParName_POSMOM"
        Me.lblParName_POSMOM.Size = New System.Drawing.Size(20, 20)
        Me.lblParName_POSMOM.TabIndex = 3
        Me.lblParName_POSMOM.Text = "a"
        Me.lblParName_POSMOM.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "MOM"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.cboICTable)
        Me.GroupBox6.Location = New System.Drawing.Point(510, 9)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(236, 60)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = false
        Me.GroupBox6.Text = "Confidence interval"
        '
        'cboICTable
        '
        Me.cboICTable.AutoCompleteCustomSource.AddRange(New String() {"1", "5", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55", "60", "65", "70", "75", "80", "85", "90", "95", "99"})
        Me.cboICTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboICTable.FormattingEnabled = true
        Me.cboICTable.Items.AddRange(New Object() {"99", "95", "90", "85", "80", "75", "70", "65", "60", "55", "50", "45", "40", "35", "30", "25", "20", "15", "10", "5", "1"})
        Me.cboICTable.Location = New System.Drawing.Point(21, 22)
        Me.cboICTable.Name = "cboICTable"
        Me.cboICTable.Size = New System.Drawing.Size(195, 21)
        Me.cboICTable.TabIndex = 2
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cboPlotPosTable)
        Me.GroupBox5.Location = New System.Drawing.Point(263, 9)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(236, 60)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = false
        Me.GroupBox5.Text = "Plotting positions"
        '
        'cboPlotPosTable
        '
        Me.cboPlotPosTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlotPosTable.FormattingEnabled = true
        Me.cboPlotPosTable.Items.AddRange(New Object() {"Weibull", "Gringorten", "Hazen", "Blom", "Cunnane"})
        Me.cboPlotPosTable.Location = New System.Drawing.Point(21, 22)
        Me.cboPlotPosTable.Name = "cboPlotPosTable"
        Me.cboPlotPosTable.Size = New System.Drawing.Size(195, 21)
        Me.cboPlotPosTable.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboDistTable)
        Me.GroupBox4.Location = New System.Drawing.Point(16, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(236, 60)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = false
        Me.GroupBox4.Text = "Distribution"
        '
        'cboDistTable
        '
        Me.cboDistTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDistTable.FormattingEnabled = true
        Me.cboDistTable.Location = New System.Drawing.Point(21, 22)
        Me.cboDistTable.Name = "cboDistTable"
        Me.cboDistTable.Size = New System.Drawing.Size(195, 21)
        Me.cboDistTable.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel4)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Panel2)
        Me.TabPage3.Controls.Add(Me.pnKS)
        Me.TabPage3.Controls.Add(Me.tvGoodnesOfFit)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(768, 430)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Goodness of fit tests"
        Me.TabPage3.UseVisualStyleBackColor = true
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblNumInt)
        Me.Panel4.Controls.Add(Me.lblPersonalInt)
        Me.Panel4.Controls.Add(Me.cmdRefreshUserHisto)
        Me.Panel4.Controls.Add(Me.txtUserNumInterval)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.cboTipoIntClasse)
        Me.Panel4.Location = New System.Drawing.Point(20, 282)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(222, 113)
        Me.Panel4.TabIndex = 40
        '
        'lblNumInt
        '
        Me.lblNumInt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.lblNumInt.Location = New System.Drawing.Point(141, 12)
        Me.lblNumInt.Name = "lblNumInt"
        Me.lblNumInt.Size = New System.Drawing.Size(70, 16)
        Me.lblNumInt.TabIndex = 22
        Me.lblNumInt.Text = "(x)"
        Me.lblNumInt.Visible = false
        '
        'lblPersonalInt
        '
        Me.lblPersonalInt.Enabled = false
        Me.lblPersonalInt.Location = New System.Drawing.Point(18, 67)
        Me.lblPersonalInt.Name = "lblPersonalInt"
        Me.lblPersonalInt.Size = New System.Drawing.Size(80, 16)
        Me.lblPersonalInt.TabIndex = 21
        Me.lblPersonalInt.Text = "Custom"
        Me.lblPersonalInt.Visible = false
        '
        'cmdRefreshUserHisto
        '
        Me.cmdRefreshUserHisto.Enabled = false
        Me.cmdRefreshUserHisto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRefreshUserHisto.Image = CType(resources.GetObject("cmdRefreshUserHisto.Image"),System.Drawing.Image)
        Me.cmdRefreshUserHisto.Location = New System.Drawing.Point(191, 64)
        Me.cmdRefreshUserHisto.Name = "cmdRefreshUserHisto"
        Me.cmdRefreshUserHisto.Size = New System.Drawing.Size(20, 20)
        Me.cmdRefreshUserHisto.TabIndex = 19
        Me.cmdRefreshUserHisto.Visible = false
        '
        'txtUserNumInterval
        '
        Me.txtUserNumInterval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserNumInterval.Enabled = false
        Me.txtUserNumInterval.Location = New System.Drawing.Point(129, 64)
        Me.txtUserNumInterval.Name = "txtUserNumInterval"
        Me.txtUserNumInterval.Size = New System.Drawing.Size(56, 20)
        Me.txtUserNumInterval.TabIndex = 18
        Me.txtUserNumInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtUserNumInterval.Visible = false
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(134, 15)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Class intervals"
        '
        'cboTipoIntClasse
        '
        Me.cboTipoIntClasse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoIntClasse.Items.AddRange(New Object() {"Sturges (1926)", "Scott (1979)", "Freedman (1981)", "Knuth (2006)", "Shimazaki and Shinomoto (2007)"})
        Me.cboTipoIntClasse.Location = New System.Drawing.Point(9, 31)
        Me.cboTipoIntClasse.Name = "cboTipoIntClasse"
        Me.cboTipoIntClasse.Size = New System.Drawing.Size(202, 21)
        Me.cboTipoIntClasse.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label6.Location = New System.Drawing.Point(263, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 15)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "Goodness of fit tests"
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label5.Location = New System.Drawing.Point(26, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 15)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "Distribution"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.lblResultX2)
        Me.Panel2.Controls.Add(Me.PictureBox6)
        Me.Panel2.Controls.Add(Me.PictureBox5)
        Me.Panel2.Controls.Add(Me.lblStatTestX2)
        Me.Panel2.Controls.Add(Me.scaleX2)
        Me.Panel2.Controls.Add(Me.lblPValueX2)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(266, 196)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(496, 138)
        Me.Panel2.TabIndex = 37
        Me.Panel2.Tag = "0"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"),System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(101, 2)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 38
        Me.PictureBox6.TabStop = false
        '
        'PictureBox5
        '
        Me.PictureBox5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"),System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(5, 137)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(491, 1)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 7
        Me.PictureBox5.TabStop = false
        '
        'lblStatTestX2
        '
        Me.lblStatTestX2.Location = New System.Drawing.Point(35, 53)
        Me.lblStatTestX2.Name = "lblStatTestX2"
        Me.lblStatTestX2.Size = New System.Drawing.Size(175, 20)
        Me.lblStatTestX2.TabIndex = 6
        Me.lblStatTestX2.Text = "Test statistic = -"
        Me.lblStatTestX2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPValueX2
        '
        Me.lblPValueX2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblPValueX2.Location = New System.Drawing.Point(35, 30)
        Me.lblPValueX2.Name = "lblPValueX2"
        Me.lblPValueX2.Size = New System.Drawing.Size(175, 14)
        Me.lblPValueX2.TabIndex = 5
        Me.lblPValueX2.Text = "p-value = -"
        Me.lblPValueX2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Location = New System.Drawing.Point(1, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Chi-squared  -"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(5, 138)
        Me.Panel3.TabIndex = 8
        '
        'pnKS
        '
        Me.pnKS.BackColor = System.Drawing.Color.White
        Me.pnKS.Controls.Add(Me.lblResultKS)
        Me.pnKS.Controls.Add(Me.PictureBox4)
        Me.pnKS.Controls.Add(Me.lblStatTestKS)
        Me.pnKS.Controls.Add(Me.scaleKS)
        Me.pnKS.Controls.Add(Me.lblPValueKS)
        Me.pnKS.Controls.Add(Me.lblKS)
        Me.pnKS.Controls.Add(Me.Panel1)
        Me.pnKS.Location = New System.Drawing.Point(266, 49)
        Me.pnKS.Name = "pnKS"
        Me.pnKS.Size = New System.Drawing.Size(496, 138)
        Me.pnKS.TabIndex = 36
        Me.pnKS.Tag = "0"
        '
        'PictureBox4
        '
        Me.PictureBox4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"),System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(5, 137)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(491, 1)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 7
        Me.PictureBox4.TabStop = false
        '
        'lblStatTestKS
        '
        Me.lblStatTestKS.Location = New System.Drawing.Point(35, 53)
        Me.lblStatTestKS.Name = "lblStatTestKS"
        Me.lblStatTestKS.Size = New System.Drawing.Size(175, 20)
        Me.lblStatTestKS.TabIndex = 6
        Me.lblStatTestKS.Text = "Test statistic = -"
        Me.lblStatTestKS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPValueKS
        '
        Me.lblPValueKS.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblPValueKS.Location = New System.Drawing.Point(35, 30)
        Me.lblPValueKS.Name = "lblPValueKS"
        Me.lblPValueKS.Size = New System.Drawing.Size(175, 14)
        Me.lblPValueKS.TabIndex = 5
        Me.lblPValueKS.Text = "p-value = -"
        Me.lblPValueKS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKS
        '
        Me.lblKS.AutoSize = true
        Me.lblKS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblKS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKS.Location = New System.Drawing.Point(1, 4)
        Me.lblKS.Name = "lblKS"
        Me.lblKS.Size = New System.Drawing.Size(137, 16)
        Me.lblKS.TabIndex = 0
        Me.lblKS.Text = "Kolmogorov-Smirnov:"
        Me.lblKS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(5, 138)
        Me.Panel1.TabIndex = 8
        '
        'tvGoodnesOfFit
        '
        Me.tvGoodnesOfFit.Location = New System.Drawing.Point(29, 49)
        Me.tvGoodnesOfFit.Name = "tvGoodnesOfFit"
        Me.tvGoodnesOfFit.Size = New System.Drawing.Size(202, 227)
        Me.tvGoodnesOfFit.TabIndex = 35
        '
        'lblResultKS
        '
        Me.lblResultKS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblResultKS.ForeColor = System.Drawing.Color.Black
        Me.lblResultKS.Location = New System.Drawing.Point(35, 87)
        Me.lblResultKS.Name = "lblResultKS"
        Me.lblResultKS.Size = New System.Drawing.Size(310, 30)
        Me.lblResultKS.TabIndex = 11
        Me.lblResultKS.Text = "ACCEPT the hypothesis that the data were extracted from a GEV population at a 5% "& _ 
    "significance level."
        Me.lblResultKS.Visible = false
        '
        'lblResultX2
        '
        Me.lblResultX2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblResultX2.ForeColor = System.Drawing.Color.Black
        Me.lblResultX2.Location = New System.Drawing.Point(35, 87)
        Me.lblResultX2.Name = "lblResultX2"
        Me.lblResultX2.Size = New System.Drawing.Size(310, 30)
        Me.lblResultX2.TabIndex = 39
        Me.lblResultX2.Text = "REJECT the hypothesis that the data is random to a 5% significance level."
        Me.lblResultX2.Visible = false
        '
        'scaleX2
        '
        Me.scaleX2.Location = New System.Drawing.Point(238, 25)
        Me.scaleX2.Name = "scaleX2"
        Me.scaleX2.pvalue = 75
        Me.scaleX2.Size = New System.Drawing.Size(155, 50)
        Me.scaleX2.TabIndex = 4
        Me.scaleX2.Visible = false
        '
        'scaleKS
        '
        Me.scaleKS.Location = New System.Drawing.Point(238, 25)
        Me.scaleKS.Name = "scaleKS"
        Me.scaleKS.pvalue = 75
        Me.scaleKS.Size = New System.Drawing.Size(155, 50)
        Me.scaleKS.TabIndex = 4
        Me.scaleKS.Visible = false
        '
        'ctlFitDist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "ctlFitDist"
        Me.Size = New System.Drawing.Size(776, 456)
        Me.TabControl1.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        Me.TabPage1.PerformLayout
        Me.pnGraphProperties.ResumeLayout(false)
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.TabPage2.ResumeLayout(false)
        Me.GroupBox8.ResumeLayout(false)
        Me.GroupBox8.PerformLayout
        CType(Me.dgAF,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgQuantis,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox7.ResumeLayout(false)
        Me.GroupBox7.PerformLayout
        CType(Me.PictureBox3,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PictureBox2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox6.ResumeLayout(false)
        Me.GroupBox5.ResumeLayout(false)
        Me.GroupBox4.ResumeLayout(false)
        Me.TabPage3.ResumeLayout(false)
        Me.TabPage3.PerformLayout
        Me.Panel4.ResumeLayout(false)
        Me.Panel4.PerformLayout
        Me.Panel2.ResumeLayout(false)
        Me.Panel2.PerformLayout
        CType(Me.PictureBox6,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PictureBox5,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnKS.ResumeLayout(false)
        Me.pnKS.PerformLayout
        CType(Me.PictureBox4,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents cboPlotPosition As System.Windows.Forms.ComboBox
    Friend WithEvents cboSignificanceLevel As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnGraphProperties As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPlotIC As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tvDist As System.Windows.Forms.TreeView
    Friend WithEvents lstUsedDist As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdUpdateGraph As System.Windows.Forms.Button
    Friend WithEvents cmdClearList As System.Windows.Forms.Button
    Friend WithEvents cmdGrapProperties As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cboPlotPosTable As System.Windows.Forms.ComboBox
    Friend WithEvents cboDistTable As System.Windows.Forms.ComboBox
    Friend WithEvents cboICTable As System.Windows.Forms.ComboBox
    Friend WithEvents lblParValue_SHAMOM As System.Windows.Forms.Label
    Friend WithEvents lblParValue_SCAMOM As System.Windows.Forms.Label
    Friend WithEvents lblParValue_POSMOM As System.Windows.Forms.Label
    Friend WithEvents lblParName_SHAMOM As System.Windows.Forms.Label
    Friend WithEvents lblParName_SCAMOM As System.Windows.Forms.Label
    Friend WithEvents lblParName_POSMOM As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblParValue_SHAMML As System.Windows.Forms.Label
    Friend WithEvents lblParValue_SCAMML As System.Windows.Forms.Label
    Friend WithEvents lblParValue_POSMML As System.Windows.Forms.Label
    Friend WithEvents lblParName_SHAMML As System.Windows.Forms.Label
    Friend WithEvents lblParName_SCAMML As System.Windows.Forms.Label
    Friend WithEvents lblParName_POSMML As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblParValue_SHAMMV As System.Windows.Forms.Label
    Friend WithEvents lblParValue_SCAMMV As System.Windows.Forms.Label
    Friend WithEvents lblParValue_POSMMV As System.Windows.Forms.Label
    Friend WithEvents lblParName_SHAMMV As System.Windows.Forms.Label
    Friend WithEvents lblParName_SCAMMV As System.Windows.Forms.Label
    Friend WithEvents lblParName_POSMMV As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents dgQuantis As System.Windows.Forms.DataGridView
    Friend WithEvents rdbAF As System.Windows.Forms.RadioButton
    Friend WithEvents rdbQuantisTable As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboMethodTable As System.Windows.Forms.ComboBox
    Friend WithEvents colRP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colQ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colErrPad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgAF As System.Windows.Forms.DataGridView
    Friend WithEvents colPos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colQobs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRPobs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colQdist As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colICobs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents zed As ZedGraph.ZedGraphControl
    Friend WithEvents chkShowLegend As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowGridHoriz As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowGridVert As System.Windows.Forms.CheckBox
    Friend WithEvents chkLogY As System.Windows.Forms.CheckBox
    Friend WithEvents chkLogX As System.Windows.Forms.CheckBox
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents tvGoodnesOfFit As System.Windows.Forms.TreeView
    Friend WithEvents pnKS As System.Windows.Forms.Panel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents lblStatTestKS As System.Windows.Forms.Label
    Friend WithEvents scaleKS As HypothesisTestsScale
    Friend WithEvents lblPValueKS As System.Windows.Forms.Label
    Friend WithEvents lblKS As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents lblStatTestX2 As System.Windows.Forms.Label
    Friend WithEvents scaleX2 As HypothesisTestsScale
    Friend WithEvents lblPValueX2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblNumInt As System.Windows.Forms.Label
    Friend WithEvents lblPersonalInt As System.Windows.Forms.Label
    Friend WithEvents cmdRefreshUserHisto As System.Windows.Forms.Button
    Friend WithEvents txtUserNumInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboTipoIntClasse As System.Windows.Forms.ComboBox
    Friend WithEvents lblResultX2 As System.Windows.Forms.Label
    Friend WithEvents lblResultKS As System.Windows.Forms.Label

End Class
