<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HypothesisTests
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HypothesisTests))
        Me.lblAleatoriedade = New System.Windows.Forms.Label()
        Me.pnBase = New System.Windows.Forms.Panel()
        Me.picMinus = New System.Windows.Forms.PictureBox()
        Me.picPlus = New System.Windows.Forms.PictureBox()
        Me.pnEstacionariedade = New System.Windows.Forms.Panel()
        Me.lblResultEstacionariedade = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblStatTesteEstacionariedade = New System.Windows.Forms.Label()
        Me.scaleEstacionariedade = New HypothesisTestsScale()
        Me.lblPValueEstacionariedade = New System.Windows.Forms.Label()
        Me.lblEstacionariedade = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnHomogeneidade = New System.Windows.Forms.Panel()
        Me.lblResultHomogeneidade = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblStatTestHomogeneidade = New System.Windows.Forms.Label()
        Me.scaleHomogeneidade = New HypothesisTestsScale()
        Me.lblPValueHomogeneidade = New System.Windows.Forms.Label()
        Me.lblHomogeneidade = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnIndependencia = New System.Windows.Forms.Panel()
        Me.lblResultIndependencia = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblStatTestIndependencia = New System.Windows.Forms.Label()
        Me.scaleIndependencia = New HypothesisTestsScale()
        Me.lblPValueIndependencia = New System.Windows.Forms.Label()
        Me.lblIndependencia = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnAleatoriedade = New System.Windows.Forms.Panel()
        Me.lblResultAleatoriedade = New System.Windows.Forms.Label()
        Me.picSelectedBar = New System.Windows.Forms.PictureBox()
        Me.lblStatTestAleatoriedade = New System.Windows.Forms.Label()
        Me.scaleAleatoriedade = New HypothesisTestsScale()
        Me.lblPValueAleatoriedade = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnBase.SuspendLayout
        CType(Me.picMinus,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.picPlus,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnEstacionariedade.SuspendLayout
        CType(Me.PictureBox3,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnHomogeneidade.SuspendLayout
        CType(Me.PictureBox2,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnIndependencia.SuspendLayout
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnAleatoriedade.SuspendLayout
        CType(Me.picSelectedBar,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'lblAleatoriedade
        '
        Me.lblAleatoriedade.AutoSize = true
        Me.lblAleatoriedade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblAleatoriedade.Image = CType(resources.GetObject("lblAleatoriedade.Image"),System.Drawing.Image)
        Me.lblAleatoriedade.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAleatoriedade.Location = New System.Drawing.Point(1, 4)
        Me.lblAleatoriedade.Name = "lblAleatoriedade"
        Me.lblAleatoriedade.Size = New System.Drawing.Size(184, 16)
        Me.lblAleatoriedade.TabIndex = 0
        Me.lblAleatoriedade.Text = "   Randomness (NERC, 1975):"
        Me.lblAleatoriedade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnBase
        '
        Me.pnBase.Controls.Add(Me.picMinus)
        Me.pnBase.Controls.Add(Me.picPlus)
        Me.pnBase.Controls.Add(Me.pnEstacionariedade)
        Me.pnBase.Controls.Add(Me.pnHomogeneidade)
        Me.pnBase.Controls.Add(Me.pnIndependencia)
        Me.pnBase.Controls.Add(Me.pnAleatoriedade)
        Me.pnBase.Location = New System.Drawing.Point(0, 0)
        Me.pnBase.Name = "pnBase"
        Me.pnBase.Size = New System.Drawing.Size(766, 402)
        Me.pnBase.TabIndex = 5
        '
        'picMinus
        '
        Me.picMinus.Image = CType(resources.GetObject("picMinus.Image"),System.Drawing.Image)
        Me.picMinus.Location = New System.Drawing.Point(-1000, 0)
        Me.picMinus.Name = "picMinus"
        Me.picMinus.Size = New System.Drawing.Size(61, 31)
        Me.picMinus.TabIndex = 5
        Me.picMinus.TabStop = false
        Me.picMinus.Visible = false
        '
        'picPlus
        '
        Me.picPlus.Image = CType(resources.GetObject("picPlus.Image"),System.Drawing.Image)
        Me.picPlus.Location = New System.Drawing.Point(-1000, 0)
        Me.picPlus.Name = "picPlus"
        Me.picPlus.Size = New System.Drawing.Size(43, 29)
        Me.picPlus.TabIndex = 4
        Me.picPlus.TabStop = false
        Me.picPlus.Visible = false
        '
        'pnEstacionariedade
        '
        Me.pnEstacionariedade.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnEstacionariedade.BackColor = System.Drawing.Color.White
        Me.pnEstacionariedade.Controls.Add(Me.lblResultEstacionariedade)
        Me.pnEstacionariedade.Controls.Add(Me.PictureBox3)
        Me.pnEstacionariedade.Controls.Add(Me.lblStatTesteEstacionariedade)
        Me.pnEstacionariedade.Controls.Add(Me.scaleEstacionariedade)
        Me.pnEstacionariedade.Controls.Add(Me.lblPValueEstacionariedade)
        Me.pnEstacionariedade.Controls.Add(Me.lblEstacionariedade)
        Me.pnEstacionariedade.Controls.Add(Me.Panel1)
        Me.pnEstacionariedade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnEstacionariedade.Location = New System.Drawing.Point(0, 75)
        Me.pnEstacionariedade.Name = "pnEstacionariedade"
        Me.pnEstacionariedade.Size = New System.Drawing.Size(766, 25)
        Me.pnEstacionariedade.TabIndex = 3
        Me.pnEstacionariedade.Tag = "0"
        '
        'lblResultEstacionariedade
        '
        Me.lblResultEstacionariedade.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblResultEstacionariedade.ForeColor = System.Drawing.Color.Black
        Me.lblResultEstacionariedade.Location = New System.Drawing.Point(464, 25)
        Me.lblResultEstacionariedade.Name = "lblResultEstacionariedade"
        Me.lblResultEstacionariedade.Size = New System.Drawing.Size(267, 50)
        Me.lblResultEstacionariedade.TabIndex = 11
        Me.lblResultEstacionariedade.Text = "REJECT the hypothesis that observed data have been sampled at random from the popula"& _ 
    "tion (significance level = 5%)"
        '
        'PictureBox3
        '
        Me.PictureBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"),System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(5, 24)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(761, 1)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 7
        Me.PictureBox3.TabStop = false
        '
        'lblStatTesteEstacionariedade
        '
        Me.lblStatTesteEstacionariedade.Location = New System.Drawing.Point(35, 46)
        Me.lblStatTesteEstacionariedade.Name = "lblStatTesteEstacionariedade"
        Me.lblStatTesteEstacionariedade.Size = New System.Drawing.Size(175, 20)
        Me.lblStatTesteEstacionariedade.TabIndex = 6
        Me.lblStatTesteEstacionariedade.Text = "Test statistic = -"
        Me.lblStatTesteEstacionariedade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'scaleEstacionariedade
        '
        Me.scaleEstacionariedade.Location = New System.Drawing.Point(238, 25)
        Me.scaleEstacionariedade.Name = "scaleEstacionariedade"
        Me.scaleEstacionariedade.pvalue = 75
        Me.scaleEstacionariedade.Size = New System.Drawing.Size(155, 50)
        Me.scaleEstacionariedade.TabIndex = 4
        Me.scaleEstacionariedade.Visible = false
        '
        'lblPValueEstacionariedade
        '
        Me.lblPValueEstacionariedade.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblPValueEstacionariedade.Location = New System.Drawing.Point(355, 5)
        Me.lblPValueEstacionariedade.Name = "lblPValueEstacionariedade"
        Me.lblPValueEstacionariedade.Size = New System.Drawing.Size(175, 14)
        Me.lblPValueEstacionariedade.TabIndex = 5
        Me.lblPValueEstacionariedade.Text = "p-value = -"
        Me.lblPValueEstacionariedade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEstacionariedade
        '
        Me.lblEstacionariedade.AutoSize = true
        Me.lblEstacionariedade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblEstacionariedade.Image = CType(resources.GetObject("lblEstacionariedade.Image"),System.Drawing.Image)
        Me.lblEstacionariedade.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEstacionariedade.Location = New System.Drawing.Point(1, 4)
        Me.lblEstacionariedade.Name = "lblEstacionariedade"
        Me.lblEstacionariedade.Size = New System.Drawing.Size(184, 16)
        Me.lblEstacionariedade.TabIndex = 0
        Me.lblEstacionariedade.Text = "   Stationarity (Spearman test):"
        Me.lblEstacionariedade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(5, 25)
        Me.Panel1.TabIndex = 8
        '
        'pnHomogeneidade
        '
        Me.pnHomogeneidade.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnHomogeneidade.BackColor = System.Drawing.Color.White
        Me.pnHomogeneidade.Controls.Add(Me.lblResultHomogeneidade)
        Me.pnHomogeneidade.Controls.Add(Me.PictureBox2)
        Me.pnHomogeneidade.Controls.Add(Me.lblStatTestHomogeneidade)
        Me.pnHomogeneidade.Controls.Add(Me.scaleHomogeneidade)
        Me.pnHomogeneidade.Controls.Add(Me.lblPValueHomogeneidade)
        Me.pnHomogeneidade.Controls.Add(Me.lblHomogeneidade)
        Me.pnHomogeneidade.Controls.Add(Me.Panel2)
        Me.pnHomogeneidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnHomogeneidade.Location = New System.Drawing.Point(0, 50)
        Me.pnHomogeneidade.Name = "pnHomogeneidade"
        Me.pnHomogeneidade.Size = New System.Drawing.Size(766, 25)
        Me.pnHomogeneidade.TabIndex = 2
        Me.pnHomogeneidade.Tag = "0"
        '
        'lblResultHomogeneidade
        '
        Me.lblResultHomogeneidade.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblResultHomogeneidade.ForeColor = System.Drawing.Color.Black
        Me.lblResultHomogeneidade.Location = New System.Drawing.Point(464, 25)
        Me.lblResultHomogeneidade.Name = "lblResultHomogeneidade"
        Me.lblResultHomogeneidade.Size = New System.Drawing.Size(267, 50)
        Me.lblResultHomogeneidade.TabIndex = 11
        Me.lblResultHomogeneidade.Text = "REJECT the hypothesis that observed data have been sampled at random from the popula"& _ 
    "tion (significance level = 5%)"
        '
        'PictureBox2
        '
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"),System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(5, 24)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(761, 1)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 7
        Me.PictureBox2.TabStop = false
        '
        'lblStatTestHomogeneidade
        '
        Me.lblStatTestHomogeneidade.Location = New System.Drawing.Point(35, 46)
        Me.lblStatTestHomogeneidade.Name = "lblStatTestHomogeneidade"
        Me.lblStatTestHomogeneidade.Size = New System.Drawing.Size(175, 20)
        Me.lblStatTestHomogeneidade.TabIndex = 6
        Me.lblStatTestHomogeneidade.Text = "Test statistic = -"
        Me.lblStatTestHomogeneidade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'scaleHomogeneidade
        '
        Me.scaleHomogeneidade.Location = New System.Drawing.Point(238, 25)
        Me.scaleHomogeneidade.Name = "scaleHomogeneidade"
        Me.scaleHomogeneidade.pvalue = 75
        Me.scaleHomogeneidade.Size = New System.Drawing.Size(155, 50)
        Me.scaleHomogeneidade.TabIndex = 4
        Me.scaleHomogeneidade.Visible = false
        '
        'lblPValueHomogeneidade
        '
        Me.lblPValueHomogeneidade.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblPValueHomogeneidade.Location = New System.Drawing.Point(355, 5)
        Me.lblPValueHomogeneidade.Name = "lblPValueHomogeneidade"
        Me.lblPValueHomogeneidade.Size = New System.Drawing.Size(175, 14)
        Me.lblPValueHomogeneidade.TabIndex = 5
        Me.lblPValueHomogeneidade.Text = "p-value = -"
        Me.lblPValueHomogeneidade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHomogeneidade
        '
        Me.lblHomogeneidade.AutoSize = true
        Me.lblHomogeneidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblHomogeneidade.Image = CType(resources.GetObject("lblHomogeneidade.Image"),System.Drawing.Image)
        Me.lblHomogeneidade.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHomogeneidade.Location = New System.Drawing.Point(1, 4)
        Me.lblHomogeneidade.Name = "lblHomogeneidade"
        Me.lblHomogeneidade.Size = New System.Drawing.Size(241, 16)
        Me.lblHomogeneidade.TabIndex = 0
        Me.lblHomogeneidade.Text = "   Homogeneity (Mann e Whitney, 1947):"
        Me.lblHomogeneidade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(5, 25)
        Me.Panel2.TabIndex = 9
        '
        'pnIndependencia
        '
        Me.pnIndependencia.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnIndependencia.BackColor = System.Drawing.Color.White
        Me.pnIndependencia.Controls.Add(Me.lblResultIndependencia)
        Me.pnIndependencia.Controls.Add(Me.PictureBox1)
        Me.pnIndependencia.Controls.Add(Me.lblStatTestIndependencia)
        Me.pnIndependencia.Controls.Add(Me.scaleIndependencia)
        Me.pnIndependencia.Controls.Add(Me.lblPValueIndependencia)
        Me.pnIndependencia.Controls.Add(Me.lblIndependencia)
        Me.pnIndependencia.Controls.Add(Me.Panel3)
        Me.pnIndependencia.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnIndependencia.Location = New System.Drawing.Point(0, 25)
        Me.pnIndependencia.Name = "pnIndependencia"
        Me.pnIndependencia.Size = New System.Drawing.Size(766, 25)
        Me.pnIndependencia.TabIndex = 1
        Me.pnIndependencia.Tag = "0"
        '
        'lblResultIndependencia
        '
        Me.lblResultIndependencia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblResultIndependencia.ForeColor = System.Drawing.Color.Black
        Me.lblResultIndependencia.Location = New System.Drawing.Point(464, 25)
        Me.lblResultIndependencia.Name = "lblResultIndependencia"
        Me.lblResultIndependencia.Size = New System.Drawing.Size(267, 50)
        Me.lblResultIndependencia.TabIndex = 11
        Me.lblResultIndependencia.Text = "REJECT the hypothesis that observed data have been sampled at random from the popula"& _ 
    "tion (significance level = 5%)"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"),System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(5, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(761, 1)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = false
        '
        'lblStatTestIndependencia
        '
        Me.lblStatTestIndependencia.Location = New System.Drawing.Point(35, 46)
        Me.lblStatTestIndependencia.Name = "lblStatTestIndependencia"
        Me.lblStatTestIndependencia.Size = New System.Drawing.Size(175, 20)
        Me.lblStatTestIndependencia.TabIndex = 6
        Me.lblStatTestIndependencia.Text = "Test statistic = -"
        Me.lblStatTestIndependencia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'scaleIndependencia
        '
        Me.scaleIndependencia.Location = New System.Drawing.Point(238, 25)
        Me.scaleIndependencia.Name = "scaleIndependencia"
        Me.scaleIndependencia.pvalue = 75
        Me.scaleIndependencia.Size = New System.Drawing.Size(155, 50)
        Me.scaleIndependencia.TabIndex = 4
        Me.scaleIndependencia.Visible = false
        '
        'lblPValueIndependencia
        '
        Me.lblPValueIndependencia.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblPValueIndependencia.Location = New System.Drawing.Point(355, 5)
        Me.lblPValueIndependencia.Name = "lblPValueIndependencia"
        Me.lblPValueIndependencia.Size = New System.Drawing.Size(175, 14)
        Me.lblPValueIndependencia.TabIndex = 5
        Me.lblPValueIndependencia.Text = "p-value = -"
        Me.lblPValueIndependencia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIndependencia
        '
        Me.lblIndependencia.AutoSize = true
        Me.lblIndependencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblIndependencia.Image = CType(resources.GetObject("lblIndependencia.Image"),System.Drawing.Image)
        Me.lblIndependencia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIndependencia.Location = New System.Drawing.Point(1, 4)
        Me.lblIndependencia.Name = "lblIndependencia"
        Me.lblIndependencia.Size = New System.Drawing.Size(254, 16)
        Me.lblIndependencia.TabIndex = 0
        Me.lblIndependencia.Text = "   Independence (Wald e Wolfowitz, 1943):"
        Me.lblIndependencia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(5, 25)
        Me.Panel3.TabIndex = 9
        '
        'pnAleatoriedade
        '
        Me.pnAleatoriedade.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnAleatoriedade.BackColor = System.Drawing.Color.White
        Me.pnAleatoriedade.Controls.Add(Me.lblResultAleatoriedade)
        Me.pnAleatoriedade.Controls.Add(Me.picSelectedBar)
        Me.pnAleatoriedade.Controls.Add(Me.lblStatTestAleatoriedade)
        Me.pnAleatoriedade.Controls.Add(Me.scaleAleatoriedade)
        Me.pnAleatoriedade.Controls.Add(Me.lblPValueAleatoriedade)
        Me.pnAleatoriedade.Controls.Add(Me.lblAleatoriedade)
        Me.pnAleatoriedade.Controls.Add(Me.Panel4)
        Me.pnAleatoriedade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnAleatoriedade.Location = New System.Drawing.Point(0, 0)
        Me.pnAleatoriedade.Name = "pnAleatoriedade"
        Me.pnAleatoriedade.Size = New System.Drawing.Size(766, 25)
        Me.pnAleatoriedade.TabIndex = 0
        Me.pnAleatoriedade.Tag = "0"
        '
        'lblResultAleatoriedade
        '
        Me.lblResultAleatoriedade.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblResultAleatoriedade.ForeColor = System.Drawing.Color.Black
        Me.lblResultAleatoriedade.Location = New System.Drawing.Point(464, 25)
        Me.lblResultAleatoriedade.Name = "lblResultAleatoriedade"
        Me.lblResultAleatoriedade.Size = New System.Drawing.Size(267, 50)
        Me.lblResultAleatoriedade.TabIndex = 10
        Me.lblResultAleatoriedade.Text = "REJECT the hypothesis that observed data have been sampled at random from the popula"& _ 
    "tion (significance level = 5%)"
        '
        'picSelectedBar
        '
        Me.picSelectedBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picSelectedBar.Image = CType(resources.GetObject("picSelectedBar.Image"),System.Drawing.Image)
        Me.picSelectedBar.Location = New System.Drawing.Point(5, 24)
        Me.picSelectedBar.Name = "picSelectedBar"
        Me.picSelectedBar.Size = New System.Drawing.Size(761, 1)
        Me.picSelectedBar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSelectedBar.TabIndex = 7
        Me.picSelectedBar.TabStop = false
        '
        'lblStatTestAleatoriedade
        '
        Me.lblStatTestAleatoriedade.Location = New System.Drawing.Point(35, 46)
        Me.lblStatTestAleatoriedade.Name = "lblStatTestAleatoriedade"
        Me.lblStatTestAleatoriedade.Size = New System.Drawing.Size(175, 20)
        Me.lblStatTestAleatoriedade.TabIndex = 6
        Me.lblStatTestAleatoriedade.Text = "Test statistic = -"
        Me.lblStatTestAleatoriedade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'scaleAleatoriedade
        '
        Me.scaleAleatoriedade.Location = New System.Drawing.Point(238, 25)
        Me.scaleAleatoriedade.Name = "scaleAleatoriedade"
        Me.scaleAleatoriedade.pvalue = 75
        Me.scaleAleatoriedade.Size = New System.Drawing.Size(155, 50)
        Me.scaleAleatoriedade.TabIndex = 4
        Me.scaleAleatoriedade.Visible = false
        '
        'lblPValueAleatoriedade
        '
        Me.lblPValueAleatoriedade.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblPValueAleatoriedade.Location = New System.Drawing.Point(355, 5)
        Me.lblPValueAleatoriedade.Name = "lblPValueAleatoriedade"
        Me.lblPValueAleatoriedade.Size = New System.Drawing.Size(175, 14)
        Me.lblPValueAleatoriedade.TabIndex = 5
        Me.lblPValueAleatoriedade.Text = "p-value = -"
        Me.lblPValueAleatoriedade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(5, 25)
        Me.Panel4.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"),System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(0, 418)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(766, 28)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "          Click the test for details"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HypothesisTests
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnBase)
        Me.Name = "HypothesisTests"
        Me.Size = New System.Drawing.Size(766, 446)
        Me.pnBase.ResumeLayout(false)
        CType(Me.picMinus,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.picPlus,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnEstacionariedade.ResumeLayout(false)
        Me.pnEstacionariedade.PerformLayout
        CType(Me.PictureBox3,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnHomogeneidade.ResumeLayout(false)
        Me.pnHomogeneidade.PerformLayout
        CType(Me.PictureBox2,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnIndependencia.ResumeLayout(false)
        Me.pnIndependencia.PerformLayout
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnAleatoriedade.ResumeLayout(false)
        Me.pnAleatoriedade.PerformLayout
        CType(Me.picSelectedBar,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents lblAleatoriedade As System.Windows.Forms.Label
    Friend WithEvents scaleAleatoriedade As HypothesisTestsScale
    Friend WithEvents pnBase As System.Windows.Forms.Panel
    Friend WithEvents pnAleatoriedade As System.Windows.Forms.Panel
    Friend WithEvents lblPValueAleatoriedade As System.Windows.Forms.Label
    Friend WithEvents pnEstacionariedade As System.Windows.Forms.Panel
    Friend WithEvents lblStatTesteEstacionariedade As System.Windows.Forms.Label
    Friend WithEvents scaleEstacionariedade As HypothesisTestsScale
    Friend WithEvents lblPValueEstacionariedade As System.Windows.Forms.Label
    Friend WithEvents lblEstacionariedade As System.Windows.Forms.Label
    Friend WithEvents pnHomogeneidade As System.Windows.Forms.Panel
    Friend WithEvents lblStatTestHomogeneidade As System.Windows.Forms.Label
    Friend WithEvents scaleHomogeneidade As HypothesisTestsScale
    Friend WithEvents lblPValueHomogeneidade As System.Windows.Forms.Label
    Friend WithEvents lblHomogeneidade As System.Windows.Forms.Label
    Friend WithEvents pnIndependencia As System.Windows.Forms.Panel
    Friend WithEvents lblStatTestIndependencia As System.Windows.Forms.Label
    Friend WithEvents scaleIndependencia As HypothesisTestsScale
    Friend WithEvents lblPValueIndependencia As System.Windows.Forms.Label
    Friend WithEvents lblIndependencia As System.Windows.Forms.Label
    Friend WithEvents lblStatTestAleatoriedade As System.Windows.Forms.Label
    Friend WithEvents picMinus As System.Windows.Forms.PictureBox
    Friend WithEvents picPlus As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents picSelectedBar As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblResultAleatoriedade As System.Windows.Forms.Label
    Friend WithEvents lblResultEstacionariedade As System.Windows.Forms.Label
    Friend WithEvents lblResultHomogeneidade As System.Windows.Forms.Label
    Friend WithEvents lblResultIndependencia As System.Windows.Forms.Label

End Class
