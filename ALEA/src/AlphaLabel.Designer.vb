<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlphaLabel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AlphaLabel))
        Me.Label1 = New System.Windows.Forms.Label
        Me.picSelectedBar = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 96)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'picSelectedBar
        '
        Me.picSelectedBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picSelectedBar.Image = CType(resources.GetObject("picSelectedBar.Image"), System.Drawing.Image)
        Me.picSelectedBar.Location = New System.Drawing.Point(0, 95)
        Me.picSelectedBar.Name = "picSelectedBar"
        Me.picSelectedBar.Size = New System.Drawing.Size(240, 1)
        Me.picSelectedBar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSelectedBar.TabIndex = 4
        Me.picSelectedBar.TabStop = False
        '
        'AlphaLabel
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.picSelectedBar, Me.Label1})
        Me.Name = "AlphaLabel"
        Me.Size = New System.Drawing.Size(240, 96)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picSelectedBar As System.Windows.Forms.PictureBox

End Class
