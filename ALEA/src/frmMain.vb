' Main window of the program. A sidebar of labels picks one of four panels by sliding it on
' screen, and toolbar pictures create, open, save or close the project held in prj. Opening a text
' data file passes it to ReadFile, fills the sample graph, statistics viewer and hypothesis tests
' from prj.myStats, and enables the tests and fits entries. After that it recalculates the project
' and reinitialises the fitting control. The title panel paints its own shadowed heading.
Imports System.Windows.Forms
Imports ZedGraph
Imports Histograma
Imports System.Drawing.Drawing2D

Public Class frmMain

    ''' <summary>
    ''' Tag of the last clicked sidebar label, read by AjustPN; only 1 to 4 move any panel, and any
    ''' other value leaves the panels where they are.
    ''' </summary>
    Private pnSel As Integer

#Region "Main Propotypes"
    <STAThread()> _
    Public Shared Sub Main()
        ' Runs the default form instance, which My.Forms creates on first access, so the
        ' constructor below runs here.
        System.Windows.Forms.Application.Run(My.Forms.frmMain)
    End Sub

    Public Sub New()
        ' Visual styles are enabled before InitializeComponent so the controls created there are
        ' drawn with them.
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.DoEvents()
        InitializeComponent()
    End Sub
#End Region

#Region "SideBar Routines"
    Private Sub lblSideBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDados.ControlClick, lblTesteEstatisticos.ControlClick, lblCalculadora.ControlClick, lblAjustes.ControlClick
        ' CInt throws unless the label's Tag converts to an integer. The clicked label keeps its
        ' own state, while every other AlphaLabel in pnSideBar is deselected.
        pnSel = CInt(CType(sender, AlphaLabel).Tag)
        For Each sControl As Control In pnSideBar.Controls
            If TypeOf sControl Is AlphaLabel Then
                If CType(sControl, AlphaLabel).Name <> CType(sender, AlphaLabel).Name Then
                    CType(sControl, AlphaLabel).Selected = False
                End If
            End If
        Next
        Call AjustPN()
    End Sub

    ''' <summary>
    ''' Panels are never hidden. The chosen one sits at x = 220 and the other three move to x =
    ''' -1000, off the form. For example, pnSel = 3 brings pnAjustes to 220.
    ''' </summary>
    Private Sub AjustPN()
        Select Case pnSel
            Case 1
                pnAnaliseDescritiva.Left = 220
                pnTesteEstatisticos.Left = -1000
                pnAjustes.Left = -1000
                pnCalculadora.Left = -1000
            Case 2
                pnAnaliseDescritiva.Left = -1000
                pnTesteEstatisticos.Left = 220
                pnAjustes.Left = -1000
                pnCalculadora.Left = -1000
            Case 3
                pnAnaliseDescritiva.Left = -1000
                pnTesteEstatisticos.Left = -1000
                pnAjustes.Left = 220
                pnCalculadora.Left = -1000
            Case 4
                pnAnaliseDescritiva.Left = -1000
                pnTesteEstatisticos.Left = -1000
                pnAjustes.Left = -1000
                pnCalculadora.Left = 220
        End Select
    End Sub
#End Region

#Region "Main Project Routines"
    Private Sub InitializeProgram()
        ' Replaces whatever project prj held; called on load and again by New Project.
        prj = New Proj.Project
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitializeProgram()
    End Sub

    Private Sub cmdOpenDataFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenDataFile.Click
        With OpenFileDialog1
            .Filter = "txt files (*.txt)|*.txt"
            .RestoreDirectory = True
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    ' ReadFile runs first, because the graph, viewer and tests below all read
                    ' prj.myStats. An exception from any step goes to the Catch, which disables
                    ' the tests and fits entries again.
                    Call ReadFile(.FileName)
                    lblDataFile.Text = .FileName
                    prj.ProjFile = .FileName
                    SampleGraph1.SetSerie(prj.myStats.Data)
                    FillSampleStats(StatsViewer1, prj.myStats)
                    FillHypothesisTests(HypothesisTests1)

                    tabStats.Visible = True
                    Label1.Visible = True
                    lblTesteEstatisticos.Active = True
                    lblAjustes.Active = True

                    ' Both the success and failure branches click lblDados, so the sidebar ends on
                    ' the data entry either way.
                    lblDados.PerformClick()

                    System.Windows.Forms.MessageBox.Show("Data successfully loaded.", "ALEA", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    tabStats.Visible = False
                    Label1.Visible = False
                    lblTesteEstatisticos.Active = False
                    lblAjustes.Active = False

                    lblDados.PerformClick()

                    ' ex.ToString shows the exception type, message and stack trace, not just the
                    ' message.
                    System.Windows.Forms.MessageBox.Show(ex.ToString, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    lblDataFile.Text = ""
                    Exit Sub
                End Try
            Else
                ' A cancelled dialog leaves the project as it is, so no fit is dropped for want of
                ' data.
                Exit Sub
            End If
        End With
        ' Reached only after a successful load.
        Me.Cursor = Cursors.WaitCursor
        ' Recalculation and form setup run only after the data loaded, under a wait cursor.
        prj.RecalcAll()
        CtlFitDist1.InitialiseForm()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub picSaveProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picSaveProject.Click
        Call Save()
    End Sub

    Private Sub picOpenProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picOpenProject.Click
        Call Open()
    End Sub

    Private Sub picExitProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picExitProgram.Click
        ' End stops the program at once without raising the forms' closing events.
        If System.Windows.Forms.MessageBox.Show("Do you really want to exit?", "ALEA", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then End
    End Sub

    Private Sub picNewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNewProject.Click
        ' Saving is offered only when prj.Saved is False. Whatever is answered, the current
        ' project is then discarded.
        If prj.Saved = False Then
            If MessageBox.Show("Do you want to save the project before leaving?", "ALEA", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Call Save()
            End If
        End If
        prj = Nothing
        Call InitializeProgram()
    End Sub

    Private Sub picHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picHelp.Click
        Dim myForm As New frmAbout
        myForm.ShowDialog()
    End Sub

    Private Sub pnTitle_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pnTitle.Paint

        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic

        ' Use the mySB brush to fill the background with a solid color 
        Dim mySB As New SolidBrush(Color.White)
        ' The fill uses the form's client size, which is at least as large as the title panel.
        e.Graphics.FillRectangle(mySB, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height)

        Dim myFont As New FontFamily("Arial Black")
        Dim myFormat As New StringFormat()

        Dim myString As String = "Flood Frequency Analysis of Annual Hydrological Events"

        'Create a GraphicsPath object and add the Unicode string to it.
        Dim myPath As New GraphicsPath()
        ' Style 0 is regular and 18 is the em size, with the text starting at point (10, 10) of
        ' the panel.
        myPath.AddString(myString, myFont, _
              0, _
              18, _
              New Point(10, 10), _
              myFormat)

        ' Outline the text drawn with the myPath GraphicsPath object with translucent black to
        ' create a shadow effect and place the text behind solid text.
        Dim i As Integer
        ' Pens of width 1 to 5, each at alpha 60, stroke the same outline. The thinner strokes
        ' overlap near the glyph edge and darken it, fading outward to a soft shadow.
        For i = 1 To 5
            Dim myPen As New Pen(Color.FromArgb(60, 0, 0, 0), i)
            myPen.LineJoin = LineJoin.Round
            e.Graphics.DrawPath(myPen, myPath)
            myPen.Dispose()
        Next i
        Dim myBrush As New SolidBrush(Color.White)
        ' The white fill covers the inner half of every stroke, so only the outer shadow stays
        ' visible around the text.
        e.Graphics.FillPath(myBrush, myPath)
        mySB.Dispose() : myFont.Dispose() : myFormat.Dispose() : myPath.Dispose() : myBrush.Dispose()

    End Sub

#End Region

    'Data description

#Region "Data Description"
    Private Sub tabStats_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tabStats.SelectedIndexChanged
        ' Index 1 is the graph tab. The series is set there only if SampleGraph1 has not loaded it
        ' yet.
        If tabStats.SelectedIndex = 1 Then
            If SampleGraph1.Loaded = False Then
                SampleGraph1.SetSerie(prj.myStats.Data)
            End If
        End If
    End Sub

    Private Sub lblAddDataSerie_Click(sender As System.Object, e As System.EventArgs) Handles lblAddDataSerie.Click
        ' Reuses the open-data-file handler, so the same load and error path applies.
        Call cmdOpenDataFile.PerformClick()
    End Sub

    Private Sub lblAddDataSerie_MouseEnter(sender As Object, e As System.EventArgs) Handles lblAddDataSerie.MouseEnter
        ' Each hover creates a new font; the replaced one is disposed to release its GDI handle.
        ' Entering adds an underline and blue colour, and leaving restores bold black.
        Dim oldFont As Font = lblAddDataSerie.Font
        lblAddDataSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        oldFont.Dispose()
        lblAddDataSerie.ForeColor = Color.Blue
    End Sub

    Private Sub lblAddDataSerie_MouseLeave(sender As Object, e As System.EventArgs) Handles lblAddDataSerie.MouseLeave
        Dim oldFont As Font = lblAddDataSerie.Font
        lblAddDataSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        oldFont.Dispose()
        lblAddDataSerie.ForeColor = Color.Black
    End Sub

#End Region

End Class
