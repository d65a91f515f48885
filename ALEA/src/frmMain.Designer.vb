Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblDados As AlphaLabel
    Friend WithEvents pnSideBar As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents picSelectedBar As PictureBox
    Friend WithEvents picHelp As PictureBox
    Friend WithEvents picExitProgram As PictureBox
    Friend WithEvents picSaveProject As PictureBox
    Friend WithEvents picNewProject As PictureBox
    Friend WithEvents picOpenProject As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lblCalculadora As AlphaLabel
    Friend WithEvents cmdOpenDataFile As System.Windows.Forms.Button
    Friend WithEvents pnAnaliseDescritiva As System.Windows.Forms.Panel
    Friend WithEvents pnCalculadora As System.Windows.Forms.Panel
    Friend WithEvents pnTitle As System.Windows.Forms.Panel
    Friend WithEvents lblAjustes As AlphaLabel
    Friend WithEvents lblTesteEstatisticos As AlphaLabel
    Friend WithEvents pnAjustes As Panel
    Friend WithEvents pnTesteEstatisticos As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents tabStats As TabControl
    Friend WithEvents tpStat As TabPage
    Friend WithEvents tpGraph As TabPage
    Friend WithEvents StatsViewer1 As StatsViewer
    Friend WithEvents HypothesisTests1 As HypothesisTests
    Friend WithEvents CtlFitDist1 As ctlFitDist
    Friend WithEvents lblDataFile As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents lblAddDataSerie As Label
    Friend WithEvents SampleGraph1 As SampleGraph


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.pnSideBar = New System.Windows.Forms.Panel()
        Me.picHelp = New System.Windows.Forms.PictureBox()
        Me.picExitProgram = New System.Windows.Forms.PictureBox()
        Me.picSaveProject = New System.Windows.Forms.PictureBox()
        Me.picSelectedBar = New System.Windows.Forms.PictureBox()
        Me.picNewProject = New System.Windows.Forms.PictureBox()
        Me.picOpenProject = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblCalculadora = New ALEA.AlphaLabel()
        Me.lblAjustes = New ALEA.AlphaLabel()
        Me.lblTesteEstatisticos = New ALEA.AlphaLabel()
        Me.lblDados = New ALEA.AlphaLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnAnaliseDescritiva = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabStats = New System.Windows.Forms.TabControl()
        Me.tpGraph = New System.Windows.Forms.TabPage()
        Me.SampleGraph1 = New ALEA.SampleGraph()
        Me.tpStat = New System.Windows.Forms.TabPage()
        Me.StatsViewer1 = New ALEA.StatsViewer()
        Me.lblAddDataSerie = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.cmdOpenDataFile = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnAjustes = New System.Windows.Forms.Panel()
        Me.CtlFitDist1 = New ALEA.ctlFitDist()
        Me.pnTesteEstatisticos = New System.Windows.Forms.Panel()
        Me.HypothesisTests1 = New ALEA.HypothesisTests()
        Me.pnCalculadora = New System.Windows.Forms.Panel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnTitle = New System.Windows.Forms.Panel()
        Me.lblDataFile = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.pnSideBar.SuspendLayout()
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picExitProgram, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSaveProject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSelectedBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNewProject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOpenProject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAnaliseDescritiva.SuspendLayout()
        Me.tabStats.SuspendLayout()
        Me.tpGraph.SuspendLayout()
        Me.tpStat.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAjustes.SuspendLayout()
        Me.pnTesteEstatisticos.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnSideBar
        '
        Me.pnSideBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnSideBar.Controls.Add(Me.picHelp)
        Me.pnSideBar.Controls.Add(Me.picExitProgram)
        Me.pnSideBar.Controls.Add(Me.picSaveProject)
        Me.pnSideBar.Controls.Add(Me.picSelectedBar)
        Me.pnSideBar.Controls.Add(Me.picNewProject)
        Me.pnSideBar.Controls.Add(Me.picOpenProject)
        Me.pnSideBar.Controls.Add(Me.Label5)
        Me.pnSideBar.Controls.Add(Me.lblCalculadora)
        Me.pnSideBar.Controls.Add(Me.lblAjustes)
        Me.pnSideBar.Controls.Add(Me.lblTesteEstatisticos)
        Me.pnSideBar.Controls.Add(Me.lblDados)
        Me.pnSideBar.Controls.Add(Me.Label4)
        Me.pnSideBar.Controls.Add(Me.Label3)
        Me.pnSideBar.Controls.Add(Me.Label2)
        Me.pnSideBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnSideBar.Location = New System.Drawing.Point(0, 0)
        Me.pnSideBar.Name = "pnSideBar"
        Me.pnSideBar.Size = New System.Drawing.Size(216, 630)
        Me.pnSideBar.TabIndex = 0
        '
        'picHelp
        '
        Me.picHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picHelp.Image = CType(resources.GetObject("picHelp.Image"), System.Drawing.Image)
        Me.picHelp.Location = New System.Drawing.Point(8, 560)
        Me.picHelp.Name = "picHelp"
        Me.picHelp.Size = New System.Drawing.Size(32, 32)
        Me.picHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picHelp.TabIndex = 21
        Me.picHelp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picHelp, "Help")
        '
        'picExitProgram
        '
        Me.picExitProgram.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picExitProgram.Image = CType(resources.GetObject("picExitProgram.Image"), System.Drawing.Image)
        Me.picExitProgram.Location = New System.Drawing.Point(171, 560)
        Me.picExitProgram.Name = "picExitProgram"
        Me.picExitProgram.Size = New System.Drawing.Size(32, 32)
        Me.picExitProgram.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picExitProgram.TabIndex = 20
        Me.picExitProgram.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picExitProgram, "Exit")
        '
        'picSaveProject
        '
        Me.picSaveProject.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSaveProject.Image = CType(resources.GetObject("picSaveProject.Image"), System.Drawing.Image)
        Me.picSaveProject.Location = New System.Drawing.Point(88, 560)
        Me.picSaveProject.Name = "picSaveProject"
        Me.picSaveProject.Size = New System.Drawing.Size(32, 32)
        Me.picSaveProject.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picSaveProject.TabIndex = 19
        Me.picSaveProject.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picSaveProject, "Save")
        Me.picSaveProject.Visible = False
        '
        'picSelectedBar
        '
        Me.picSelectedBar.Image = CType(resources.GetObject("picSelectedBar.Image"), System.Drawing.Image)
        Me.picSelectedBar.Location = New System.Drawing.Point(8, 600)
        Me.picSelectedBar.Name = "picSelectedBar"
        Me.picSelectedBar.Size = New System.Drawing.Size(192, 1)
        Me.picSelectedBar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSelectedBar.TabIndex = 18
        Me.picSelectedBar.TabStop = False
        '
        'picNewProject
        '
        Me.picNewProject.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNewProject.Image = CType(resources.GetObject("picNewProject.Image"), System.Drawing.Image)
        Me.picNewProject.Location = New System.Drawing.Point(48, 522)
        Me.picNewProject.Name = "picNewProject"
        Me.picNewProject.Size = New System.Drawing.Size(32, 32)
        Me.picNewProject.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picNewProject.TabIndex = 16
        Me.picNewProject.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picNewProject, "New")
        Me.picNewProject.Visible = False
        '
        'picOpenProject
        '
        Me.picOpenProject.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picOpenProject.Image = CType(resources.GetObject("picOpenProject.Image"), System.Drawing.Image)
        Me.picOpenProject.Location = New System.Drawing.Point(48, 560)
        Me.picOpenProject.Name = "picOpenProject"
        Me.picOpenProject.Size = New System.Drawing.Size(32, 32)
        Me.picOpenProject.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picOpenProject.TabIndex = 15
        Me.picOpenProject.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picOpenProject, "Open")
        Me.picOpenProject.Visible = False
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label5.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(0, 614)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(216, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "JQD                                                                                   2016"
        '
        'lblCalculadora
        '
        Me.lblCalculadora.Active = True
        Me.lblCalculadora.Align = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCalculadora.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblCalculadora.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCalculadora.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.lblCalculadora.Location = New System.Drawing.Point(24, 288)
        Me.lblCalculadora.myBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblCalculadora.myFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalculadora.myForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCalculadora.myInactiveColor = System.Drawing.Color.Empty
        Me.lblCalculadora.myText = "Calculator"
        Me.lblCalculadora.Name = "lblCalculadora"
        Me.lblCalculadora.Selected = False
        Me.lblCalculadora.Size = New System.Drawing.Size(192, 32)
        Me.lblCalculadora.TabIndex = 13
        Me.lblCalculadora.Tag = "4"
        Me.lblCalculadora.Visible = False
        '
        'lblAjustes
        '
        Me.lblAjustes.Active = False
        Me.lblAjustes.Align = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAjustes.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAjustes.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblAjustes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblAjustes.Location = New System.Drawing.Point(24, 248)
        Me.lblAjustes.myBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAjustes.myFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAjustes.myForeColor = System.Drawing.Color.White
        Me.lblAjustes.myInactiveColor = System.Drawing.Color.Gray
        Me.lblAjustes.myText = "Frequency analysis"
        Me.lblAjustes.Name = "lblAjustes"
        Me.lblAjustes.Selected = False
        Me.lblAjustes.Size = New System.Drawing.Size(192, 32)
        Me.lblAjustes.TabIndex = 12
        Me.lblAjustes.Tag = "3"
        '
        'lblTesteEstatisticos
        '
        Me.lblTesteEstatisticos.Active = False
        Me.lblTesteEstatisticos.Align = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTesteEstatisticos.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTesteEstatisticos.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblTesteEstatisticos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblTesteEstatisticos.Location = New System.Drawing.Point(24, 208)
        Me.lblTesteEstatisticos.myBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTesteEstatisticos.myFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTesteEstatisticos.myForeColor = System.Drawing.Color.White
        Me.lblTesteEstatisticos.myInactiveColor = System.Drawing.Color.Gray
        Me.lblTesteEstatisticos.myText = "Hypothesis tests"
        Me.lblTesteEstatisticos.Name = "lblTesteEstatisticos"
        Me.lblTesteEstatisticos.Selected = False
        Me.lblTesteEstatisticos.Size = New System.Drawing.Size(192, 32)
        Me.lblTesteEstatisticos.TabIndex = 11
        Me.lblTesteEstatisticos.Tag = "2"
        '
        'lblDados
        '
        Me.lblDados.Active = True
        Me.lblDados.Align = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDados.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDados.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDados.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDados.Location = New System.Drawing.Point(24, 168)
        Me.lblDados.myBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDados.myFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDados.myForeColor = System.Drawing.Color.White
        Me.lblDados.myInactiveColor = System.Drawing.Color.Empty
        Me.lblDados.myText = "Descriptive analysis"
        Me.lblDados.Name = "lblDados"
        Me.lblDados.Selected = False
        Me.lblDados.Size = New System.Drawing.Size(192, 32)
        Me.lblDados.TabIndex = 10
        Me.lblDados.Tag = "1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(0, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(216, 40)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Faculty of Applied Sciences"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(216, 24)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Example State College"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Arial Black", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(216, 80)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "A L E A"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(216, 56)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(786, 1)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'pnAnaliseDescritiva
        '
        Me.pnAnaliseDescritiva.BackColor = System.Drawing.Color.White
        Me.pnAnaliseDescritiva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnAnaliseDescritiva.Controls.Add(Me.Label1)
        Me.pnAnaliseDescritiva.Controls.Add(Me.tabStats)
        Me.pnAnaliseDescritiva.Controls.Add(Me.lblAddDataSerie)
        Me.pnAnaliseDescritiva.Location = New System.Drawing.Point(220, 168)
        Me.pnAnaliseDescritiva.Name = "pnAnaliseDescritiva"
        Me.pnAnaliseDescritiva.Size = New System.Drawing.Size(776, 456)
        Me.pnAnaliseDescritiva.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sample statistics"
        Me.Label1.Visible = False
        '
        'tabStats
        '
        Me.tabStats.Controls.Add(Me.tpGraph)
        Me.tabStats.Controls.Add(Me.tpStat)
        Me.tabStats.ItemSize = New System.Drawing.Size(100, 20)
        Me.tabStats.Location = New System.Drawing.Point(11, 42)
        Me.tabStats.Name = "tabStats"
        Me.tabStats.SelectedIndex = 0
        Me.tabStats.Size = New System.Drawing.Size(752, 408)
        Me.tabStats.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabStats.TabIndex = 6
        Me.tabStats.Visible = False
        '
        'tpGraph
        '
        Me.tpGraph.Controls.Add(Me.SampleGraph1)
        Me.tpGraph.Location = New System.Drawing.Point(4, 24)
        Me.tpGraph.Name = "tpGraph"
        Me.tpGraph.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGraph.Size = New System.Drawing.Size(744, 380)
        Me.tpGraph.TabIndex = 1
        Me.tpGraph.Text = "Charts"
        Me.tpGraph.UseVisualStyleBackColor = True
        '
        'SampleGraph1
        '
        Me.SampleGraph1.BackColor = System.Drawing.Color.White
        Me.SampleGraph1.Location = New System.Drawing.Point(8, 14)
        Me.SampleGraph1.Name = "SampleGraph1"
        Me.SampleGraph1.Size = New System.Drawing.Size(728, 352)
        Me.SampleGraph1.TabIndex = 0
        '
        'tpStat
        '
        Me.tpStat.BackColor = System.Drawing.Color.Transparent
        Me.tpStat.Controls.Add(Me.StatsViewer1)
        Me.tpStat.Location = New System.Drawing.Point(4, 24)
        Me.tpStat.Name = "tpStat"
        Me.tpStat.Padding = New System.Windows.Forms.Padding(3)
        Me.tpStat.Size = New System.Drawing.Size(744, 380)
        Me.tpStat.TabIndex = 0
        Me.tpStat.Text = "Numeric values"
        Me.tpStat.UseVisualStyleBackColor = True
        '
        'StatsViewer1
        '
        Me.StatsViewer1.BackColor = System.Drawing.Color.White
        Me.StatsViewer1.Location = New System.Drawing.Point(112, 68)
        Me.StatsViewer1.Name = "StatsViewer1"
        Me.StatsViewer1.Size = New System.Drawing.Size(543, 245)
        Me.StatsViewer1.TabIndex = 0
        '
        'lblAddDataSerie
        '
        Me.lblAddDataSerie.AutoSize = True
        Me.lblAddDataSerie.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAddDataSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddDataSerie.Location = New System.Drawing.Point(230, 219)
        Me.lblAddDataSerie.Name = "lblAddDataSerie"
        Me.lblAddDataSerie.Size = New System.Drawing.Size(186, 16)
        Me.lblAddDataSerie.TabIndex = 7
        Me.lblAddDataSerie.Text = "Add a data series to start..."
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(363, 93)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox2, "The data must be provided in text file (.txt). Each line should contain a single " & _
        "numeric value.")
        '
        'cmdOpenDataFile
        '
        Me.cmdOpenDataFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOpenDataFile.Image = CType(resources.GetObject("cmdOpenDataFile.Image"), System.Drawing.Image)
        Me.cmdOpenDataFile.Location = New System.Drawing.Point(798, 93)
        Me.cmdOpenDataFile.Name = "cmdOpenDataFile"
        Me.cmdOpenDataFile.Size = New System.Drawing.Size(32, 32)
        Me.cmdOpenDataFile.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(229, 98)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 20)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Data file"
        '
        'pnAjustes
        '
        Me.pnAjustes.BackColor = System.Drawing.Color.White
        Me.pnAjustes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnAjustes.Controls.Add(Me.CtlFitDist1)
        Me.pnAjustes.Location = New System.Drawing.Point(-1000, 168)
        Me.pnAjustes.Name = "pnAjustes"
        Me.pnAjustes.Size = New System.Drawing.Size(776, 456)
        Me.pnAjustes.TabIndex = 4
        '
        'CtlFitDist1
        '
        Me.CtlFitDist1.BackColor = System.Drawing.Color.White
        Me.CtlFitDist1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlFitDist1.Location = New System.Drawing.Point(0, 0)
        Me.CtlFitDist1.Name = "CtlFitDist1"
        Me.CtlFitDist1.Size = New System.Drawing.Size(774, 454)
        Me.CtlFitDist1.TabIndex = 0
        '
        'pnTesteEstatisticos
        '
        Me.pnTesteEstatisticos.BackColor = System.Drawing.Color.White
        Me.pnTesteEstatisticos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnTesteEstatisticos.Controls.Add(Me.HypothesisTests1)
        Me.pnTesteEstatisticos.Location = New System.Drawing.Point(-1000, 168)
        Me.pnTesteEstatisticos.Name = "pnTesteEstatisticos"
        Me.pnTesteEstatisticos.Size = New System.Drawing.Size(776, 456)
        Me.pnTesteEstatisticos.TabIndex = 5
        '
        'HypothesisTests1
        '
        Me.HypothesisTests1.BackColor = System.Drawing.Color.White
        Me.HypothesisTests1.Location = New System.Drawing.Point(3, 7)
        Me.HypothesisTests1.Name = "HypothesisTests1"
        Me.HypothesisTests1.Size = New System.Drawing.Size(756, 350)
        Me.HypothesisTests1.TabIndex = 0
        '
        'pnCalculadora
        '
        Me.pnCalculadora.BackColor = System.Drawing.Color.White
        Me.pnCalculadora.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnCalculadora.Location = New System.Drawing.Point(-1000, 168)
        Me.pnCalculadora.Name = "pnCalculadora"
        Me.pnCalculadora.Size = New System.Drawing.Size(776, 456)
        Me.pnCalculadora.TabIndex = 6
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 50
        Me.ToolTip1.ReshowDelay = 100
        '
        'pnTitle
        '
        Me.pnTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTitle.Location = New System.Drawing.Point(216, 0)
        Me.pnTitle.Name = "pnTitle"
        Me.pnTitle.Size = New System.Drawing.Size(786, 56)
        Me.pnTitle.TabIndex = 174
        '
        'lblDataFile
        '
        Me.lblDataFile.AutoEllipsis = True
        Me.lblDataFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDataFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataFile.Location = New System.Drawing.Point(401, 93)
        Me.lblDataFile.Name = "lblDataFile"
        Me.lblDataFile.Size = New System.Drawing.Size(391, 32)
        Me.lblDataFile.TabIndex = 175
        Me.lblDataFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(847, 63)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(148, 100)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 176
        Me.PictureBox3.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1002, 630)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.lblDataFile)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.pnTitle)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.pnCalculadora)
        Me.Controls.Add(Me.pnTesteEstatisticos)
        Me.Controls.Add(Me.pnAjustes)
        Me.Controls.Add(Me.pnAnaliseDescritiva)
        Me.Controls.Add(Me.pnSideBar)
        Me.Controls.Add(Me.cmdOpenDataFile)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FAS-ESC"
        Me.pnSideBar.ResumeLayout(False)
        Me.pnSideBar.PerformLayout()
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picExitProgram, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSaveProject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSelectedBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNewProject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOpenProject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAnaliseDescritiva.ResumeLayout(False)
        Me.pnAnaliseDescritiva.PerformLayout()
        Me.tabStats.ResumeLayout(False)
        Me.tpGraph.ResumeLayout(False)
        Me.tpStat.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAjustes.ResumeLayout(False)
        Me.pnTesteEstatisticos.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
