<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SampleGraph
    Inherits System.Windows.Forms.UserControl

    'SampleGraph overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rdbDadosAcum As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDadosRel As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSerieFreqAbs As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSerieFreqRel As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSerieDens As System.Windows.Forms.RadioButton
    Friend WithEvents cmdRefreshUserHisto As System.Windows.Forms.Button
    Friend WithEvents txtUserNumInterval As System.Windows.Forms.TextBox
    Friend WithEvents cboTipoIntClasse As System.Windows.Forms.ComboBox
    Friend WithEvents pnHisto As System.Windows.Forms.Panel
    Friend WithEvents pnSerie As System.Windows.Forms.Panel
    Friend WithEvents rdbDadosBrutos As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDadosAdim As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rdbCurvaQuantis As System.Windows.Forms.RadioButton
    Friend WithEvents rdbQQPlot As System.Windows.Forms.RadioButton
    Friend WithEvents cboPlotPos As System.Windows.Forms.ComboBox
    Friend WithEvents rdbHistograma As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSerie As System.Windows.Forms.RadioButton
    Friend WithEvents zed As ZedGraph.ZedGraphControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblPersonalInt As System.Windows.Forms.Label
    Friend WithEvents lblNumInt As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SampleGraph))
        Me.pnHisto = New System.Windows.Forms.Panel()
        Me.lblNumInt = New System.Windows.Forms.Label()
        Me.lblPersonalInt = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.rdbDadosAcum = New System.Windows.Forms.RadioButton()
        Me.rdbDadosRel = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rdbSerieFreqAbs = New System.Windows.Forms.RadioButton()
        Me.rdbSerieFreqRel = New System.Windows.Forms.RadioButton()
        Me.rdbSerieDens = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdRefreshUserHisto = New System.Windows.Forms.Button()
        Me.txtUserNumInterval = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboTipoIntClasse = New System.Windows.Forms.ComboBox()
        Me.pnSerie = New System.Windows.Forms.Panel()
        Me.cboPlotPos = New System.Windows.Forms.ComboBox()
        Me.rdbQQPlot = New System.Windows.Forms.RadioButton()
        Me.rdbCurvaQuantis = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rdbDadosAdim = New System.Windows.Forms.RadioButton()
        Me.rdbDadosBrutos = New System.Windows.Forms.RadioButton()
        Me.rdbHistograma = New System.Windows.Forms.RadioButton()
        Me.rdbSerie = New System.Windows.Forms.RadioButton()
        Me.zed = New ZedGraph.ZedGraphControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnHisto.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnSerie.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnHisto
        '
        Me.pnHisto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnHisto.Controls.Add(Me.lblNumInt)
        Me.pnHisto.Controls.Add(Me.lblPersonalInt)
        Me.pnHisto.Controls.Add(Me.Panel3)
        Me.pnHisto.Controls.Add(Me.Label3)
        Me.pnHisto.Controls.Add(Me.Panel2)
        Me.pnHisto.Controls.Add(Me.Label2)
        Me.pnHisto.Controls.Add(Me.cmdRefreshUserHisto)
        Me.pnHisto.Controls.Add(Me.txtUserNumInterval)
        Me.pnHisto.Controls.Add(Me.Label1)
        Me.pnHisto.Controls.Add(Me.cboTipoIntClasse)
        Me.pnHisto.Location = New System.Drawing.Point(0, 72)
        Me.pnHisto.Name = "pnHisto"
        Me.pnHisto.Size = New System.Drawing.Size(217, 272)
        Me.pnHisto.TabIndex = 0
        '
        'lblNumInt
        '
        Me.lblNumInt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblNumInt.Location = New System.Drawing.Point(120, 8)
        Me.lblNumInt.Name = "lblNumInt"
        Me.lblNumInt.Size = New System.Drawing.Size(80, 16)
        Me.lblNumInt.TabIndex = 16
        Me.lblNumInt.Text = "(x)"
        '
        'lblPersonalInt
        '
        Me.lblPersonalInt.Enabled = False
        Me.lblPersonalInt.Location = New System.Drawing.Point(16, 64)
        Me.lblPersonalInt.Name = "lblPersonalInt"
        Me.lblPersonalInt.Size = New System.Drawing.Size(80, 16)
        Me.lblPersonalInt.TabIndex = 15
        Me.lblPersonalInt.Text = "Custom"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.rdbDadosAcum)
        Me.Panel3.Controls.Add(Me.rdbDadosRel)
        Me.Panel3.Location = New System.Drawing.Point(0, 216)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(216, 56)
        Me.Panel3.TabIndex = 13
        '
        'rdbDadosAcum
        '
        Me.rdbDadosAcum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbDadosAcum.Location = New System.Drawing.Point(14, 32)
        Me.rdbDadosAcum.Name = "rdbDadosAcum"
        Me.rdbDadosAcum.Size = New System.Drawing.Size(192, 16)
        Me.rdbDadosAcum.TabIndex = 5
        Me.rdbDadosAcum.Text = "Cumulative"
        '
        'rdbDadosRel
        '
        Me.rdbDadosRel.Checked = True
        Me.rdbDadosRel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbDadosRel.Location = New System.Drawing.Point(14, 8)
        Me.rdbDadosRel.Name = "rdbDadosRel"
        Me.rdbDadosRel.Size = New System.Drawing.Size(192, 16)
        Me.rdbDadosRel.TabIndex = 4
        Me.rdbDadosRel.TabStop = True
        Me.rdbDadosRel.Text = "Relative"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Data"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rdbSerieFreqAbs)
        Me.Panel2.Controls.Add(Me.rdbSerieFreqRel)
        Me.Panel2.Controls.Add(Me.rdbSerieDens)
        Me.Panel2.Location = New System.Drawing.Point(0, 112)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(216, 80)
        Me.Panel2.TabIndex = 11
        '
        'rdbSerieFreqAbs
        '
        Me.rdbSerieFreqAbs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbSerieFreqAbs.Location = New System.Drawing.Point(14, 56)
        Me.rdbSerieFreqAbs.Name = "rdbSerieFreqAbs"
        Me.rdbSerieFreqAbs.Size = New System.Drawing.Size(192, 16)
        Me.rdbSerieFreqAbs.TabIndex = 6
        Me.rdbSerieFreqAbs.Text = "Absolute frequency"
        '
        'rdbSerieFreqRel
        '
        Me.rdbSerieFreqRel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbSerieFreqRel.Location = New System.Drawing.Point(14, 32)
        Me.rdbSerieFreqRel.Name = "rdbSerieFreqRel"
        Me.rdbSerieFreqRel.Size = New System.Drawing.Size(192, 16)
        Me.rdbSerieFreqRel.TabIndex = 5
        Me.rdbSerieFreqRel.Text = "Relative frequency"
        '
        'rdbSerieDens
        '
        Me.rdbSerieDens.Checked = True
        Me.rdbSerieDens.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbSerieDens.Location = New System.Drawing.Point(14, 8)
        Me.rdbSerieDens.Name = "rdbSerieDens"
        Me.rdbSerieDens.Size = New System.Drawing.Size(192, 16)
        Me.rdbSerieDens.TabIndex = 4
        Me.rdbSerieDens.TabStop = True
        Me.rdbSerieDens.Text = "Density"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Series"
        '
        'cmdRefreshUserHisto
        '
        Me.cmdRefreshUserHisto.Enabled = False
        Me.cmdRefreshUserHisto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRefreshUserHisto.Image = CType(resources.GetObject("cmdRefreshUserHisto.Image"), System.Drawing.Image)
        Me.cmdRefreshUserHisto.Location = New System.Drawing.Point(182, 62)
        Me.cmdRefreshUserHisto.Name = "cmdRefreshUserHisto"
        Me.cmdRefreshUserHisto.Size = New System.Drawing.Size(20, 20)
        Me.cmdRefreshUserHisto.TabIndex = 9
        '
        'txtUserNumInterval
        '
        Me.txtUserNumInterval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserNumInterval.Enabled = False
        Me.txtUserNumInterval.Location = New System.Drawing.Point(120, 62)
        Me.txtUserNumInterval.Name = "txtUserNumInterval"
        Me.txtUserNumInterval.Size = New System.Drawing.Size(56, 20)
        Me.txtUserNumInterval.TabIndex = 8
        Me.txtUserNumInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Class intervals"
        '
        'cboTipoIntClasse
        '
        Me.cboTipoIntClasse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoIntClasse.Items.AddRange(New Object() {"Sturges (1926)", "Scott (1979)", "Freedman (1981)", "Knuth (2006)", "Shimazaki and Shinomoto (2007)", "Custom"})
        Me.cboTipoIntClasse.Location = New System.Drawing.Point(12, 32)
        Me.cboTipoIntClasse.Name = "cboTipoIntClasse"
        Me.cboTipoIntClasse.Size = New System.Drawing.Size(192, 21)
        Me.cboTipoIntClasse.TabIndex = 14
        '
        'pnSerie
        '
        Me.pnSerie.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnSerie.Controls.Add(Me.cboPlotPos)
        Me.pnSerie.Controls.Add(Me.rdbQQPlot)
        Me.pnSerie.Controls.Add(Me.rdbCurvaQuantis)
        Me.pnSerie.Controls.Add(Me.Label4)
        Me.pnSerie.Controls.Add(Me.rdbDadosAdim)
        Me.pnSerie.Controls.Add(Me.rdbDadosBrutos)
        Me.pnSerie.Location = New System.Drawing.Point(-1000, 72)
        Me.pnSerie.Name = "pnSerie"
        Me.pnSerie.Size = New System.Drawing.Size(217, 272)
        Me.pnSerie.TabIndex = 1
        '
        'cboPlotPos
        '
        Me.cboPlotPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlotPos.Items.AddRange(New Object() {"Weibull", "Gringorten", "Hazen", "Blom", "Cunnane"})
        Me.cboPlotPos.Location = New System.Drawing.Point(56, 108)
        Me.cboPlotPos.Name = "cboPlotPos"
        Me.cboPlotPos.Size = New System.Drawing.Size(144, 21)
        Me.cboPlotPos.TabIndex = 5
        '
        'rdbQQPlot
        '
        Me.rdbQQPlot.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbQQPlot.Location = New System.Drawing.Point(8, 60)
        Me.rdbQQPlot.Name = "rdbQQPlot"
        Me.rdbQQPlot.Size = New System.Drawing.Size(192, 16)
        Me.rdbQQPlot.TabIndex = 4
        Me.rdbQQPlot.Text = "Quantile x Quantile (Normal)"
        '
        'rdbCurvaQuantis
        '
        Me.rdbCurvaQuantis.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbCurvaQuantis.Location = New System.Drawing.Point(8, 84)
        Me.rdbCurvaQuantis.Name = "rdbCurvaQuantis"
        Me.rdbCurvaQuantis.Size = New System.Drawing.Size(192, 16)
        Me.rdbCurvaQuantis.TabIndex = 3
        Me.rdbCurvaQuantis.Text = "Empirical quantiles"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(19, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "pp"
        '
        'rdbDadosAdim
        '
        Me.rdbDadosAdim.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbDadosAdim.Location = New System.Drawing.Point(8, 36)
        Me.rdbDadosAdim.Name = "rdbDadosAdim"
        Me.rdbDadosAdim.Size = New System.Drawing.Size(200, 16)
        Me.rdbDadosAdim.TabIndex = 1
        Me.rdbDadosAdim.Text = "Dimensionless data (x-m)/s"
        '
        'rdbDadosBrutos
        '
        Me.rdbDadosBrutos.Checked = True
        Me.rdbDadosBrutos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbDadosBrutos.Location = New System.Drawing.Point(8, 12)
        Me.rdbDadosBrutos.Name = "rdbDadosBrutos"
        Me.rdbDadosBrutos.Size = New System.Drawing.Size(192, 16)
        Me.rdbDadosBrutos.TabIndex = 0
        Me.rdbDadosBrutos.TabStop = True
        Me.rdbDadosBrutos.Text = "Raw data"
        '
        'rdbHistograma
        '
        Me.rdbHistograma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbHistograma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbHistograma.Location = New System.Drawing.Point(47, 40)
        Me.rdbHistograma.Name = "rdbHistograma"
        Me.rdbHistograma.Size = New System.Drawing.Size(120, 24)
        Me.rdbHistograma.TabIndex = 2
        Me.rdbHistograma.Text = "Histogram"
        '
        'rdbSerie
        '
        Me.rdbSerie.Checked = True
        Me.rdbSerie.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbSerie.Location = New System.Drawing.Point(47, 6)
        Me.rdbSerie.Name = "rdbSerie"
        Me.rdbSerie.Size = New System.Drawing.Size(120, 28)
        Me.rdbSerie.TabIndex = 3
        Me.rdbSerie.TabStop = True
        Me.rdbSerie.Text = "Time-series plot"
        '
        'zed
        '
        Me.zed.Location = New System.Drawing.Point(216, 0)
        Me.zed.Name = "zed"
        Me.zed.ScrollGrace = 0R
        Me.zed.ScrollMaxX = 0R
        Me.zed.ScrollMaxY = 0R
        Me.zed.ScrollMaxY2 = 0R
        Me.zed.ScrollMinX = 0R
        Me.zed.ScrollMinY = 0R
        Me.zed.ScrollMinY2 = 0R
        Me.zed.Size = New System.Drawing.Size(504, 344)
        Me.zed.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rdbHistograma)
        Me.Panel1.Controls.Add(Me.rdbSerie)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(217, 73)
        Me.Panel1.TabIndex = 5
        '
        'SampleGraph
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnHisto)
        Me.Controls.Add(Me.pnSerie)
        Me.Controls.Add(Me.zed)
        Me.Name = "SampleGraph"
        Me.Size = New System.Drawing.Size(728, 352)
        Me.pnHisto.ResumeLayout(False)
        Me.pnHisto.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnSerie.ResumeLayout(False)
        Me.pnSerie.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
