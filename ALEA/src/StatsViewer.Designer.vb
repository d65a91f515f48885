<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatsViewer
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblN = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblMax = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblMean = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblMed = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblDP = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblVar = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblCV = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblCS = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblCK = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblL1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblL2 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblL3 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblL4 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblL5 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblTau2 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblTau3 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblTau4 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblN)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblMin)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblMax)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblMean)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lblMed)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblDP)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.lblVar)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.lblCV)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.lblCS)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.lblCK)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(265, 238)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Conventional statistics"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.lblL1)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.lblL2)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.lblL3)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.lblL4)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.lblL5)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.lblTau2)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.lblTau3)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.lblTau4)
        Me.GroupBox2.Location = New System.Drawing.Point(275, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(265, 238)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "L statistics"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 18)
        Me.Label1.Text = "Sample size"
        '
        'lblN
        '
        Me.lblN.Location = New System.Drawing.Point(170, 22)
        Me.lblN.Name = "lblN"
        Me.lblN.Size = New System.Drawing.Size(85, 18)
        Me.lblN.Text = "-"
        Me.lblN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 18)
        Me.Label2.Text = "Minimum"
        '
        'lblMin
        '
        Me.lblMin.Location = New System.Drawing.Point(170, 43)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(85, 18)
        Me.lblMin.Text = "-"
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 18)
        Me.Label3.Text = "Maximum"
        '
        'lblMax
        '
        Me.lblMax.Location = New System.Drawing.Point(170, 64)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(85, 18)
        Me.lblMax.Text = "-"
        Me.lblMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(160, 18)
        Me.Label4.Text = "Mean"
        '
        'lblMean
        '
        Me.lblMean.Location = New System.Drawing.Point(170, 85)
        Me.lblMean.Name = "lblMean"
        Me.lblMean.Size = New System.Drawing.Size(85, 18)
        Me.lblMean.Text = "-"
        Me.lblMean.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 18)
        Me.Label5.Text = "Median"
        '
        'lblMed
        '
        Me.lblMed.Location = New System.Drawing.Point(170, 106)
        Me.lblMed.Name = "lblMed"
        Me.lblMed.Size = New System.Drawing.Size(85, 18)
        Me.lblMed.Text = "-"
        Me.lblMed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 127)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 18)
        Me.Label6.Text = "Standard deviation"
        '
        'lblDP
        '
        Me.lblDP.Location = New System.Drawing.Point(170, 127)
        Me.lblDP.Name = "lblDP"
        Me.lblDP.Size = New System.Drawing.Size(85, 18)
        Me.lblDP.Text = "-"
        Me.lblDP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 148)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 18)
        Me.Label7.Text = "Variance"
        '
        'lblVar
        '
        Me.lblVar.Location = New System.Drawing.Point(170, 148)
        Me.lblVar.Name = "lblVar"
        Me.lblVar.Size = New System.Drawing.Size(85, 18)
        Me.lblVar.Text = "-"
        Me.lblVar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 169)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 18)
        Me.Label8.Text = "Coefficient of variation"
        '
        'lblCV
        '
        Me.lblCV.Location = New System.Drawing.Point(170, 169)
        Me.lblCV.Name = "lblCV"
        Me.lblCV.Size = New System.Drawing.Size(85, 18)
        Me.lblCV.Text = "-"
        Me.lblCV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 190)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 18)
        Me.Label9.Text = "Coefficient of skewness"
        '
        'lblCS
        '
        Me.lblCS.Location = New System.Drawing.Point(170, 190)
        Me.lblCS.Name = "lblCS"
        Me.lblCS.Size = New System.Drawing.Size(85, 18)
        Me.lblCS.Text = "-"
        Me.lblCS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 211)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(160, 18)
        Me.Label10.Text = "Coefficient of kurtosis"
        '
        'lblCK
        '
        Me.lblCK.Location = New System.Drawing.Point(170, 211)
        Me.lblCK.Name = "lblCK"
        Me.lblCK.Size = New System.Drawing.Size(85, 18)
        Me.lblCK.Text = "-"
        Me.lblCK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(160, 18)
        Me.Label11.Text = "1st order"
        '
        'lblL1
        '
        Me.lblL1.Location = New System.Drawing.Point(170, 22)
        Me.lblL1.Name = "lblL1"
        Me.lblL1.Size = New System.Drawing.Size(85, 18)
        Me.lblL1.Text = "-"
        Me.lblL1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(160, 18)
        Me.Label12.Text = "2nd order"
        '
        'lblL2
        '
        Me.lblL2.Location = New System.Drawing.Point(170, 43)
        Me.lblL2.Name = "lblL2"
        Me.lblL2.Size = New System.Drawing.Size(85, 18)
        Me.lblL2.Text = "-"
        Me.lblL2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(160, 18)
        Me.Label13.Text = "3th order"
        '
        'lblL3
        '
        Me.lblL3.Location = New System.Drawing.Point(170, 64)
        Me.lblL3.Name = "lblL3"
        Me.lblL3.Size = New System.Drawing.Size(85, 18)
        Me.lblL3.Text = "-"
        Me.lblL3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 85)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(160, 18)
        Me.Label14.Text = "4th order"
        '
        'lblL4
        '
        Me.lblL4.Location = New System.Drawing.Point(170, 85)
        Me.lblL4.Name = "lblL4"
        Me.lblL4.Size = New System.Drawing.Size(85, 18)
        Me.lblL4.Text = "-"
        Me.lblL4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 106)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(160, 18)
        Me.Label15.Text = "5th order"
        '
        'lblL5
        '
        Me.lblL5.Location = New System.Drawing.Point(170, 106)
        Me.lblL5.Name = "lblL5"
        Me.lblL5.Size = New System.Drawing.Size(85, 18)
        Me.lblL5.Text = "-"
        Me.lblL5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 127)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(160, 18)
        Me.Label16.Text = "L-CV"
        '
        'lblTau2
        '
        Me.lblTau2.Location = New System.Drawing.Point(170, 127)
        Me.lblTau2.Name = "lblTau2"
        Me.lblTau2.Size = New System.Drawing.Size(85, 18)
        Me.lblTau2.Text = "-"
        Me.lblTau2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 148)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(160, 18)
        Me.Label17.Text = "L-Skewness"
        '
        'lblTau3
        '
        Me.lblTau3.Location = New System.Drawing.Point(170, 148)
        Me.lblTau3.Name = "lblTau3"
        Me.lblTau3.Size = New System.Drawing.Size(85, 18)
        Me.lblTau3.Text = "-"
        Me.lblTau3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 169)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(160, 18)
        Me.Label18.Text = "L-Kurtosis"
        '
        'lblTau4
        '
        Me.lblTau4.Location = New System.Drawing.Point(170, 169)
        Me.lblTau4.Name = "lblTau4"
        Me.lblTau4.Size = New System.Drawing.Size(85, 18)
        Me.lblTau4.Text = "-"
        Me.lblTau4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatsViewer
        '
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "StatsViewer"
        Me.Size = New System.Drawing.Size(543, 245)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblN As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMean As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblMed As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblDP As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblVar As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblCV As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblCS As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblCK As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblL1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblL2 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblL3 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblL4 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblL5 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblTau2 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblTau3 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblTau4 As System.Windows.Forms.Label

End Class
