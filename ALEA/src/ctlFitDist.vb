' A user control that shows fitted distributions for the project's sample. It fills parameter
' labels, two grids of notable and observed quantiles with confidence intervals, goodness-of-fit
' results, a return-period graph and a plain-text report. InitialiseForm resets everything and
' builds two parallel trees of distribution and method nodes from prj.myDistributions. The table
' combos drive FillForm through VerifyForm, the goodness-of-fit tree and class-interval combo
' drive FillFormGoodnessOfFit, and RedrawGraph rebuilds the graph only on demand from the list of
' chosen distributions. Every part reads the shared prj object, the NotableRP array (used from
' index 1) and the sample in prj.myStats.Data (also read from index 1), and ExportResults copies
' text back out of labels and grids, so FillForm must have run for the current selection before a
' report is written.
Imports GammaBeta
Imports System.IO

Imports ZedGraph
Imports System.Drawing.Drawing2D

Imports DistributionMOD


''' <summary>
''' Panels and grids are hidden by parking them at a large negative Left and shown again by setting
''' Left to a small positive offset, rather than by toggling visibility.
''' </summary>
Public Class ctlFitDist


#Region "Tables methods"

    ''' <summary>
    ''' Shows one of the two result grids by moving the other off-screen; the decision reads only
    ''' rdbQuantisTable.Checked.
    ''' </summary>
    Private Sub rdbQuantisTable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbQuantisTable.CheckedChanged

        If rdbQuantisTable.Checked Then
            dgAF.Left = -2000
            dgQuantis.Left = 6
        Else
            dgAF.Left = 6
            dgQuantis.Left = -2000
        End If

    End Sub

    Private Sub rdbAF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAF.CheckedChanged

        ' Tests rdbQuantisTable rather than rdbAF, so this handler produces the same layout as the
        ' one above whichever button raised the event.
        If rdbQuantisTable.Checked Then
            dgAF.Left = -2000
            dgQuantis.Left = 6
        Else
            dgAF.Left = 6
            dgQuantis.Left = -2000
        End If


    End Sub
    ''' <summary>
    ''' Preenche objeto ctlFitdist
    ''' </summary>
    ''' <remarks>Start Property</remarks>
    Public Sub InitialiseForm()

        ' The combo lists each distribution by its Name, the same key FillForm later passes to
        ' ItemByName.
        Dim dist As DistributionMOD.IDistribution

        cboDistTable.Items.Clear()
        For Each dist In prj.myDistributions
            cboDistTable.Items.Add(dist.Name)
        Next

        ' Rebuilds both trees, clearing them first, so calling InitialiseForm again does not
        ' duplicate nodes.
        FillTvDistribution()
        rdbQuantisTable.Checked = True
        ' This index is set back to -1 further down, leaving the graph's plot position unchosen
        ' until RedrawGraph falls back to the first entry.
        cboPlotPosition.SelectedIndex = 0

        zed.GraphPane.CurveList.Clear()

        ' Clearing the four table combos raises cbo_SelectedIndexChanged, where VerifyForm fails
        ' and disables export, so FillForm never runs on a partial selection.
        cboDistTable.SelectedIndex = -1
        cboICTable.SelectedIndex = -1
        cboMethodTable.SelectedIndex = -1
        cboPlotPosition.SelectedIndex = -1
        cboPlotPosTable.SelectedIndex = -1
        cboSignificanceLevel.SelectedIndex = -1

        dgAF.Rows.Clear()
        dgQuantis.Rows.Clear()

        ' Dashes match what FillForm shows for a method or shape parameter that is not filled.
        lblParValue_POSMOM.Text = "-"
        lblParValue_SCAMOM.Text = "-"
        lblParValue_SHAMOM.Text = "-"
        lblParValue_POSMMV.Text = "-"
        lblParValue_SCAMMV.Text = "-"
        lblParValue_SHAMMV.Text = "-"
        lblParValue_POSMML.Text = "-"
        lblParValue_SCAMML.Text = "-"
        lblParValue_SHAMML.Text = "-"
        cmdExport.Enabled = False

    End Sub

    Public Sub FillForm()

        Dim dist As DistributionMOD.IDistribution
        Dim AuxStr1 As String
        Dim AuxStr2 As String
        Dim auxdouble As Double
        Dim k As Integer
        Dim NormalVariate As Double
        Dim m As Integer
        Dim Data() As Double
        Dim probPos As Double
        Dim pp As PlotPosition
        Dim nrp As Integer

        ' Runs only after VerifyForm has confirmed all four table combos have a selection; the
        ' selected text is the distribution name looked up by ItemByName.
        dist = prj.myDistributions.ItemByName(CStr(cboDistTable.SelectedItem))

        'Parameters
        If dist(IDistribution.EstimationMethod.MOM) Then
            ' Par(method) is read 1-based, with 1 shown as position, 2 as scale and 3 as shape;
            ' the shape label gets a value only when NumPar exceeds 2.
            lblParValue_POSMOM.Text = FormatNumber2(dist.Par(IDistribution.EstimationMethod.MOM)(1), False)
            lblParValue_SCAMOM.Text = FormatNumber2(dist.Par(IDistribution.EstimationMethod.MOM)(2), False)
            If dist.NumPar > 2 Then
                lblParValue_SHAMOM.Text = FormatNumber2(dist.Par(IDistribution.EstimationMethod.MOM)(3), False)
            Else
                lblParValue_SHAMOM.Text = "-"
            End If
        Else
            lblParValue_POSMOM.Text = "-"
            lblParValue_SCAMOM.Text = "-"
            lblParValue_SHAMOM.Text = "-"
        End If

        ' Same pattern for MMV and MML: each block falls back to dashes when the distribution's
        ' default indexer for that method is false.
        If dist(IDistribution.EstimationMethod.MMV) Then
            lblParValue_POSMMV.Text = FormatNumber2(dist.Par(IDistribution.EstimationMethod.MMV)(1), False)
            lblParValue_SCAMMV.Text = FormatNumber2(dist.Par(IDistribution.EstimationMethod.MMV)(2), False)
            If dist.NumPar > 2 Then
                lblParValue_SHAMMV.Text = FormatNumber2(dist.Par(IDistribution.EstimationMethod.MMV)(3), False)
            Else
                lblParValue_SHAMMV.Text = "-"
            End If
        Else
            lblParValue_POSMMV.Text = "-"
            lblParValue_SCAMMV.Text = "-"
            lblParValue_SHAMMV.Text = "-"
        End If

        If dist(IDistribution.EstimationMethod.MML) Then
            lblParValue_POSMML.Text = FormatNumber2(dist.Par(IDistribution.EstimationMethod.MML)(1), False)
            lblParValue_SCAMML.Text = FormatNumber2(dist.Par(IDistribution.EstimationMethod.MML)(2), False)
            If dist.NumPar > 2 Then
                lblParValue_SHAMML.Text = FormatNumber2(dist.Par(IDistribution.EstimationMethod.MML)(3), False)
            Else
                lblParValue_SHAMML.Text = "-"
            End If
        Else
            lblParValue_POSMML.Text = "-"
            lblParValue_SCAMML.Text = "-"
            lblParValue_SHAMML.Text = "-"
        End If

        'Confidence Interval
        auxdouble = CDbl(cboICTable.SelectedItem)
        ' The chosen level c becomes a two-sided multiplier: the inverse is taken at (100 - c) /
        ' 200, e.g. 95 gives 0.025, and Math.Abs makes the result positive so it can be subtracted
        ' and added around each quantile.
        Dim oNormal As New Normaldist(0, 1)
        NormalVariate = Math.Abs(oNormal.invcdf((100 - auxdouble) / 200))

        ' Method index 0, 1 or 2 becomes the 1-based code k passed to NotableQuantiles and
        ' ObservedQuantiles.
        k = cboMethodTable.SelectedIndex + 1

        ' The combo index is cast straight to the enum, so cboPlotPosTable must list its entries
        ' in PlotPosition order.
        pp = CType(cboPlotPosTable.SelectedIndex, PlotPosition)

        'first, fill the grid of quantiles
        nrp = NotableRP.GetUpperBound(0)
        dgQuantis.Rows.Clear()
        ' Rows.Add(count) adds nrp empty rows; because NotableRP is used from index 1, row m shows
        ' period m + 1, e.g. with upper bound 5 rows 0 to 4 show NotableRP(1) to NotableRP(5).
        dgQuantis.Rows.Add(nrp)
        For m = 0 To nrp - 1
            dgQuantis.Rows.Item(m).Cells.Item(0).Value = NotableRP(m + 1)
            ' The second index of NotableQuantiles picks the quantile (1) or its standard error
            ' (2); the interval cell is quantile minus and plus multiplier times standard error,
            ' written as {low; high}.
            dgQuantis.Rows.Item(m).Cells.Item(1).Value = FormatNumber2(dist.NotableQuantiles(k, 1, m + 1), False)
            dgQuantis.Rows.Item(m).Cells.Item(2).Value = FormatNumber2(dist.NotableQuantiles(k, 2, m + 1), False)
            AuxStr1 = FormatNumber2(dist.NotableQuantiles(k, 1, m + 1) - NormalVariate * dist.NotableQuantiles(k, 2, m + 1), False)
            AuxStr2 = FormatNumber2(dist.NotableQuantiles(k, 1, m + 1) + NormalVariate * dist.NotableQuantiles(k, 2, m + 1), False)
            dgQuantis.Rows.Item(m).Cells.Item(3).Value = "{" & AuxStr1 & "; " & AuxStr2 & "}"

        Next m

        'second, observed quantiles
        nrp = prj.myStats.n
        dgAF.Rows.Clear()
        ' One row per observation, with the sample read from Data(1) to Data(n).
        dgAF.Rows.Add(nrp)

        ' ReDim gives n + 1 slots, 0 to n.
        ReDim Data(nrp)

        For m = 1 To nrp
            Data(m) = CDbl(prj.myStats.Data(m))
        Next m
        ' Slot 0 gets negative infinity so that after the ascending sort and the reverse it lands
        ' at index n, and indices 0 to n - 1 hold the sample in descending order, e.g. 3, 7, 5
        ' become 7, 5, 3, -Infinity.
        Data(0) = Double.NegativeInfinity
        Array.Sort(Data)
        Array.Reverse(Data)

        For m = 0 To nrp - 1
            ' Rank m + 1 counts from the largest value, so rank 1 pairs with the maximum; the
            ' return-period cell is 1 / probability, e.g. 0.1 gives 10.
            probPos = EmpiricalProbability(pp, m + 1, nrp)
            dgAF.Rows.Item(m).Cells.Item(0).Value = m + 1
            dgAF.Rows.Item(m).Cells.Item(1).Value = FormatNumber2(Data(m), False)
            dgAF.Rows.Item(m).Cells.Item(2).Value = FormatNumber2(probPos, False)
            dgAF.Rows.Item(m).Cells.Item(3).Value = FormatNumber2(1 / probPos, False)
            ' ObservedQuantiles takes the plot-position index plus 1 for the fitted quantile at
            ' each rank, and the same index plus 6 for the spread used in the interval column.
            dgAF.Rows.Item(m).Cells.Item(4).Value =  _
                FormatNumber2(dist.ObservedQuantiles(k, cboPlotPosTable.SelectedIndex + 1, m + 1), False)
            AuxStr1 = FormatNumber2(dist.ObservedQuantiles(k, cboPlotPosTable.SelectedIndex + 1, m + 1) _
                - NormalVariate * dist.ObservedQuantiles(k, cboPlotPosTable.SelectedIndex + 6, m + 1), False)
            AuxStr2 = FormatNumber2(dist.ObservedQuantiles(k, cboPlotPosTable.SelectedIndex + 1, m + 1) _
                + NormalVariate * dist.ObservedQuantiles(k, cboPlotPosTable.SelectedIndex + 6, m + 1), False)
            dgAF.Rows.Item(m).Cells.Item(5).Value = "{" & AuxStr1 & "; " & AuxStr2 & "}"
        Next m

    End Sub
    ''' <summary>
    ''' Only a method node, one with a parent, can be tested: its text picks k and its parent's text
    ''' names the distribution.
    ''' </summary>
    Public Sub FillFormGoodnessOfFit()

        Dim nameDist As String
        Dim methodName As String
        Dim dist As DistributionMOD.IDistribution
        Dim k As Integer
        Dim pvalue As Double
        Dim StatTest As Double

        If tvGoodnesOfFit.SelectedNode Is Nothing Then
            Exit Sub
        End If
        If tvGoodnesOfFit.SelectedNode.Parent Is Nothing Then
            Exit Sub
        End If

        nameDist = tvGoodnesOfFit.SelectedNode.Parent.Text
        methodName = tvGoodnesOfFit.SelectedNode.Text

        dist = prj.myDistributions.ItemByName(nameDist)
        'Methods
        Select Case methodName
            ' Method node texts are only ever MOM, MMV or MML as built in FillTvDistribution, so
            ' one case always matches.
            Case "MOM"
                k = 1

            Case "MMV"
                k = 2

            Case "MML"
                k = 3

        End Select

        ''''Kolmogorov-Smirnov
        StatTest = dist.GoodnessOfFit(1, k, 1)
        ' For Kolmogorov-Smirnov the first argument is fixed at 1 and the third picks the output:
        ' 1 is the test statistic, 2 the p-value.
        pvalue = dist.GoodnessOfFit(1, k, 2)

        lblPValueKS.Text = "p-value = " & Math.Round(pvalue, 4)
        lblStatTestKS.Text = "Test statistic = " & Math.Round(StatTest, 4)

        ' The scale control takes the p-value in thousandths, e.g. 0.0734 becomes 73 after CInt
        ' rounding.
        scaleKS.pvalue = CInt(pvalue * 1000)
        scaleKS.Visible = True
        lblResultKS.Visible = True
        
        ' A p-value of exactly 0.05 falls into the reject branch; 0 or below is reported as a test
        ' that could not be run rather than a rejection.
        If pvalue > 0.05 Then
            lblResultKS.Text = "ACCEPT the hypothesis that the data were extracted from a " _
                & dist.Type.ToString & " population at a 5% significance level."
        Else
            If pvalue <= 0 Then
                lblResultKS.Text = "Could not perform the test for the distribution and/or method chosen."
            Else
                lblResultKS.Text = "REJECT the hypothesis that the data were extracted from a " _
                    & dist.Type.ToString & " population at a 5% significance level."
            End If
        End If

        ''chi-squared
        If cboTipoIntClasse.SelectedIndex >= 0 Then

            ' Chi-squared passes the class-interval type (index + 1) as the first argument and
            ' asks for outputs 3 and 4; output 5 is the number of intervals shown in brackets.
            StatTest = dist.GoodnessOfFit(cboTipoIntClasse.SelectedIndex + 1, k, 3)
            pvalue = dist.GoodnessOfFit(cboTipoIntClasse.SelectedIndex + 1, k, 4)

            lblPValueX2.Text = "p-value = " & Math.Round(pvalue, 4)
            lblStatTestX2.Text = "Test statistic = " & Math.Round(StatTest, 4)

            scaleX2.pvalue = CInt(pvalue * 1000)
            scaleX2.Visible = True

            lblNumInt.Text = "(" & CInt(dist.GoodnessOfFit(cboTipoIntClasse.SelectedIndex + 1, k, 5)) & ")"
            lblNumInt.Visible = True
            lblResultX2.Visible = True

            If pvalue > 0.05 Then
                lblResultX2.Text = "ACCEPT the hypothesis that the data were extracted from a " _
                    & dist.Type.ToString & " population at a 5% significance level."
            Else
                If pvalue <= 0 Then
                    lblResultX2.Text = "Could not perform the test for the distribution and/or method chosen."
                Else
                    lblResultX2.Text = "REJECT the hypothesis that the data were extracted from a " _
                        & dist.Type.ToString & " population at a 5% significance level."
                End If
            End If
        Else
            ' With no class-interval type chosen the chi-squared area is blanked and its scale and
            ' verdict hidden.
            lblPValueX2.Text = "p-value = -"
            lblStatTestX2.Text = "Test statictic = -"
            scaleX2.Visible = False
            lblNumInt.Visible = False
            lblResultX2.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Any of the four table combos changing refills the tables, but only once all four have a
    ''' selection.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        cboDistTable.SelectedIndexChanged, _
        cboICTable.SelectedIndexChanged, _
        cboMethodTable.SelectedIndexChanged, _
        cboPlotPosTable.SelectedIndexChanged

        If VerifyForm() Then
            Me.Cursor = Cursors.WaitCursor
            FillForm()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Export is enabled exactly when every table combo has a selection, so the button always
    ''' reflects the latest check.
    ''' </summary>
    Public Function VerifyForm() As Boolean

        If cboDistTable.SelectedIndex < 0 Or _
            cboPlotPosTable.SelectedIndex < 0 Or _
            cboICTable.SelectedIndex < 0 Or _
            cboMethodTable.SelectedIndex < 0 Then

            cmdExport.Enabled = False

            Return False
        End If
        cmdExport.Enabled = True
        Return True

    End Function
    Public Sub FillTvDistribution()
        Dim myDist As DistributionMOD.IDistribution
        Dim myNode As TreeNode
        Dim newNode As TreeNode


        ' Both trees are cleared and rebuilt in the same loop, which keeps their node order
        ' identical.
        tvDist.Nodes.Clear()
        tvGoodnesOfFit.Nodes.Clear()

        For Each myDist In prj.myDistributions

            myNode = New TreeNode
            myNode.Text = myDist.Name
            ' Node names are "nd" plus the distribution type, with method children appending _MOM,
            ' _MMV or _MML; the other handlers match on Text, not Name.
            myNode.Name = "nd" & myDist.Type.ToString

            ' A method child is added only when the distribution's default indexer for that method
            ' is true, so a distribution node can have no children.
            If myDist(IDistribution.EstimationMethod.MOM) Then
                newNode = New TreeNode
                newNode.Text = "MOM"
                newNode.Name = myNode.Name & "_MOM"
                myNode.Nodes.Add(newNode)
                newNode = Nothing
            End If
            If myDist(IDistribution.EstimationMethod.MMV) Then
                newNode = New TreeNode
                newNode.Text = "MMV"
                newNode.Name = myNode.Name & "_MMV"
                myNode.Nodes.Add(newNode)
                newNode = Nothing
            End If
            If myDist(IDistribution.EstimationMethod.MML) Then
                newNode = New TreeNode
                newNode.Text = "MML"
                newNode.Name = myNode.Name & "_MML"
                myNode.Nodes.Add(newNode)
                newNode = Nothing
            End If

            tvDist.Nodes.Add(myNode)
            ' The goodness-of-fit tree gets a clone because a TreeNode already in one TreeView
            ' cannot be added to another.
            tvGoodnesOfFit.Nodes.Add(myNode.Clone)
            myNode = Nothing

        Next

    End Sub

#End Region

    ''' <summary>
    ''' Double-clicking a method node adds "Distribution (METHOD)" to the list that RedrawGraph
    ''' parses in exactly this format; a distribution node or an entry already listed is ignored.
    ''' </summary>
    Private Sub tvDist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvDist.DoubleClick

        Dim i As Integer

        If tvDist.SelectedNode Is Nothing Then
            Exit Sub
        End If
        If tvDist.SelectedNode.Parent Is Nothing Then
            Exit Sub
        End If

        For i = 0 To lstUsedDist.Items.Count - 1
            If lstUsedDist.Items(i) = tvDist.SelectedNode.Parent.Text & " (" & tvDist.SelectedNode.Text & ")" Then
                Exit Sub
            End If
        Next

        lstUsedDist.Items.Add(tvDist.SelectedNode.Parent.Text & " (" & tvDist.SelectedNode.Text & ")")
    End Sub

    ''' <summary>
    ''' Removes the double-clicked entry; the graph changes only at the next RedrawGraph.
    ''' </summary>
    Private Sub lstUsedDist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUsedDist.DoubleClick


        If lstUsedDist.SelectedItem Is Nothing Then
            Exit Sub
        End If

        lstUsedDist.Items.RemoveAt(lstUsedDist.SelectedIndex)

    End Sub

    Private Sub cmdClearList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearList.Click

        If MessageBox.Show("Do you want to clear the list of distributions?", _
                           "ALEA", _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' The graph keeps its curves until it is redrawn.
            lstUsedDist.Items.Clear()

        End If

    End Sub

    Private Sub cmdGrapProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrapProperties.Click

        ' Brings the graph-properties panel on screen; cmdUpdateGraph_Click parks it at -1000
        ' again.
        pnGraphProperties.Left = 3

    End Sub

    Private Sub cmdUpdateGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateGraph.Click

        ' Redraws with the panel's current settings before moving the panel off-screen.
        RedrawGraph()
        pnGraphProperties.Left = -1000

    End Sub

    ''' <summary>
    ''' Builds the whole graph from scratch: observed points in black, then for each listed
    ''' distribution a fitted curve and, when chkPlotIC is checked and a level is chosen, two dashed
    ''' bounds in the same colour.
    ''' </summary>
    Public Sub RedrawGraph()

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        ' Index 0 is unused and series k takes colour k Mod 8 + 1, so the eight colours repeat
        ' from the ninth listed series on.
        Dim myColors(8) As Color

        myColors(1) = Color.Red
        myColors(2) = Color.Blue
        myColors(3) = Color.Green
        myColors(4) = Color.OrangeRed
        myColors(5) = Color.CornflowerBlue
        myColors(6) = Color.MediumOrchid
        myColors(7) = Color.SaddleBrown
        myColors(8) = Color.YellowGreen

        Dim maxRP As Double

        'Setting the maximum RP
        If NotableRP(NotableRP.GetUpperBound(0)) <= 100 Then
            ' The log X axis ends at 100 or 1000, whichever first covers the largest notable
            ' period, or at that period itself above 1000, e.g. 50 gives 100, 500 gives 1000 and
            ' 5000 gives 5000.
            maxRP = 100 'anos
        ElseIf NotableRP(NotableRP.GetUpperBound(0)) <= 1000 Then
            maxRP = 1000
        Else
            maxRP = NotableRP(NotableRP.GetUpperBound(0))
        End If

        Dim myPane As GraphPane = Me.zed.GraphPane

        ' Clearing first means repeated calls replace curves instead of stacking them.
        myPane.CurveList.Clear()

        Me.zed.BorderStyle = Windows.Forms.BorderStyle.None
        Me.zed.MasterPane.Border.IsVisible = False
        myPane.Border.IsVisible = False

        myPane.Title.IsVisible = False

        myPane.XAxis.Title.Text = "Return period (years)"
        myPane.YAxis.Title.Text = "Quantiles"
        myPane.XAxis.Scale.Max = maxRP
        myPane.XAxis.Scale.Min = 1
        myPane.XAxis.Type = AxisType.Log

        myPane.YAxis.Scale.MaxAuto = True
        ' Y starts at 0 with an automatic top; chkLogY_CheckedChanged switches the minimum back to
        ' automatic.
        myPane.YAxis.Scale.Min = 0

        myPane.Legend.Position = LegendPos.BottomFlushLeft
        myPane.Legend.IsVisible = True


        'Probability Posiutions
        Dim pp As PlotPosition
        ' InitialiseForm leaves no position chosen; the graph then takes the first, Weibull, and
        ' shows it.
        If cboPlotPosition.SelectedIndex < 0 Then cboPlotPosition.SelectedIndex = 0
        ' Cast straight to the enum, so cboPlotPosition must list positions in PlotPosition order.
        pp = CType(cboPlotPosition.SelectedIndex, PlotPosition)

        'Observed
        i = prj.myStats.n
        ' These arrays are 0-based with n entries, copied from Data(1) to Data(n).
        Dim xObserved(i - 1) As Double
        Dim yObserved(i - 1) As Double
        Dim auxDbl As Double

        For j = 1 To i
            xObserved(j - 1) = CDbl(prj.myStats.Data(j))
        Next

        ' Sorted descending so that position j has rank j + 1 from the largest; each rank's return
        ' period is 1 / empirical probability.
        Array.Sort(xObserved)
        Array.Reverse(xObserved)

        For j = 0 To i - 1
            auxDbl = EmpiricalProbability(pp, j + 1, i)
            yObserved(j) = 1 / auxDbl
        Next

        Dim plClObserved As PointPairList
        ' Argument order matters: yObserved, holding return periods, is the X list and xObserved,
        ' holding data values, is Y, matching the return-period X axis.
        plClObserved = New PointPairList(yObserved, xObserved)
        Dim liClObserved As LineItem

        Dim normal As Normaldist
        Dim NormalVariate As Double
        ' NormalVariate stays 0 unless bands are requested, and it is used only under the same
        ' condition.
        If chkPlotIC.Checked And cboSignificanceLevel.SelectedIndex > -1 Then
            normal = New Normaldist(0, 1)
            NormalVariate = Math.Abs(normal.invcdf((100 - CType(cboSignificanceLevel.SelectedItem, Double)) / 200))
        End If

        'The first serie is the observed quantiles
        liClObserved = myPane.AddCurve("Observed", plClObserved, Color.Black, SymbolType.Plus)
        ' Observed values appear as unfilled plus markers with no joining line.
        liClObserved.Line.IsVisible = False
        liClObserved.Symbol.Size = 7
        liClObserved.Symbol.Fill.IsVisible = False

        For k = 0 To lstUsedDist.Items.Count - 1

            Dim auxString As String
            Dim dist As DistributionMOD.IDistribution
            Dim estimAux As Integer

            auxString = lstUsedDist.Items(k)
            ' Entries have the form "Name (XYZ)": e.g. "Dist (MOM)" has length 10, Substring(6) is
            ' "MOM)" whose first three characters give "MOM", and the next line drops the last six
            ' characters " (MOM)" to leave "Dist".
            Dim methodName As String = auxString.Substring(auxString.Length - 4).Substring(0, 3).Trim
            auxString = auxString.Substring(0, auxString.Length - 6)
            dist = prj.myDistributions.ItemByName(auxString)

            ' Maps the method text to the same codes 1 to 3 used in FillFormGoodnessOfFit.
            Select Case methodName
                Case "MOM"
                    estimAux = 1
                Case "MMV"
                    estimAux = 2
                Case "MML"
                    estimAux = 3
            End Select

            ' The fitted curve is drawn only at the notable periods NotableRP(1) to
            ' NotableRP(upper bound) and smoothed between them.
            i = NotableRP.GetUpperBound(0)
            Dim xnotable(i - 1) As Double
            Dim ynotable(i - 1) As Double
            Dim varLow(i - 1) As Double
            Dim varHigh(i - 1) As Double

            For j = 0 To i - 1
                xnotable(j) = NotableRP(j + 1)
                ynotable(j) = dist.NotableQuantiles(estimAux, 1, j + 1)
                If chkPlotIC.Checked And cboSignificanceLevel.SelectedIndex > -1 Then
                    varLow(j) = dist.NotableQuantiles(estimAux, 1, j + 1) - NormalVariate * dist.NotableQuantiles(estimAux, 2, j + 1)
                    varHigh(j) = dist.NotableQuantiles(estimAux, 1, j + 1) + NormalVariate * dist.NotableQuantiles(estimAux, 2, j + 1)
                End If
            Next

            Dim plClNotable As PointPairList
            plClNotable = New PointPairList(xnotable, ynotable)
            Dim liClNotable As LineItem

            ' Colour depends on list position k, and both band curves below reuse it so a
            ' distribution and its bounds match.
            liClNotable = myPane.AddCurve(CStr(lstUsedDist.Items(k)), plClNotable, myColors(k Mod 8 + 1))
            liClNotable.Line.Width = 2
            liClNotable.Line.IsAntiAlias = True
            liClNotable.Line.IsSmooth = True
            liClNotable.Symbol.IsVisible = False

            If chkPlotIC.Checked And cboSignificanceLevel.SelectedIndex > -1 Then

                Dim plClLow As New PointPairList(xnotable, varLow)
                Dim plClHigh As New PointPairList(xnotable, varHigh)
                Dim liLow As LineItem
                ' The lower bound gets an empty label and the upper bound carries the legend text
                ' with the level, e.g. "Dist (MOM) (95% IC)".
                liLow = myPane.AddCurve("", plClLow, myColors(k Mod 8 + 1))
                Dim liHigh As LineItem
                liHigh = myPane.AddCurve(lstUsedDist.Items(k) & " (" & cboSignificanceLevel.SelectedItem & "% IC)", plClHigh, myColors(k Mod 8 + 1))

                liLow.Line.Width = 1
                liLow.Line.IsAntiAlias = True
                liLow.Line.Style = DashStyle.Custom
                liLow.Line.DashOn = 4
                liLow.Line.DashOff = 4
                liLow.Symbol.IsVisible = False
                liHigh.Line.Width = 1
                liHigh.Line.IsAntiAlias = True
                liHigh.Line.Style = DashStyle.Custom
                liHigh.Line.DashOn = 4
                liHigh.Line.DashOff = 4
                liHigh.Symbol.IsVisible = False

            End If

        Next k

        ' AxisChange recomputes axis ranges for the new curves before Refresh repaints.
        zed.AxisChange()
        zed.Refresh()

        ' These assignments raise CheckedChanged only when a value actually changes; e.g. if
        ' chkShowLegend was already checked the legend stays BottomFlushLeft as set above,
        ' otherwise its handler moves it to BottomCenter.
        chkShowLegend.Checked = True
        chkShowGridVert.Checked = True
        chkShowGridHoriz.Checked = True
        chkLogX.Checked = True
        chkLogY.Checked = False

    End Sub
#Region "Graph properties"

    Private Sub chkShowLegend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowLegend.CheckedChanged
        ' Each graph-property handler changes only pane settings and then calls AxisChange and
        ' Refresh, leaving curves intact.
        Dim myPane As GraphPane = Me.zed.GraphPane

        If chkShowLegend.Checked Then
            myPane.Legend.Position = LegendPos.BottomCenter
            myPane.Legend.IsVisible = True
        Else
            myPane.Legend.IsVisible = False
        End If

        zed.AxisChange()
        zed.Refresh()

    End Sub

    Private Sub chkShowGridHoriz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowGridHoriz.CheckedChanged
        Dim myPane As GraphPane = Me.zed.GraphPane

        If chkShowGridHoriz.Checked Then
            myPane.YAxis.MajorGrid.IsVisible = True
            myPane.YAxis.MajorGrid.Color = Color.Gainsboro
            myPane.YAxis.MajorGrid.DashOn = 0
        Else
            myPane.YAxis.MajorGrid.IsVisible = False
        End If

        zed.AxisChange()
        zed.Refresh()

    End Sub

    Private Sub chkShowGridVert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowGridVert.CheckedChanged
        Dim myPane As GraphPane = Me.zed.GraphPane

        If chkShowGridVert.Checked Then
            myPane.XAxis.MajorGrid.IsVisible = True
            myPane.XAxis.MajorGrid.Color = Color.Silver
            myPane.XAxis.MajorGrid.DashOn = 0

            myPane.XAxis.MinorGrid.IsVisible = True
            myPane.XAxis.MinorGrid.Color = Color.Gainsboro
            myPane.XAxis.MinorGrid.DashOn = 0
        Else
            myPane.XAxis.MajorGrid.IsVisible = False
            myPane.XAxis.MinorGrid.IsVisible = False
        End If

        zed.AxisChange()
        zed.Refresh()

    End Sub

    Private Sub chkPlotIC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPlotIC.CheckedChanged
        ' RedrawGraph still checks both chkPlotIC and a level selection, so disabling the combo is
        ' only a visual cue.
        cboSignificanceLevel.Enabled = chkPlotIC.Checked
    End Sub

    Private Sub chkLogX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLogX.CheckedChanged

        Dim myPane As GraphPane = Me.zed.GraphPane

        ' Uses the same maximum rule as RedrawGraph; a log axis needs a positive minimum, hence 1
        ' here and 0 in the linear branch.
        If chkLogX.Checked Then

            Dim maxRP As Double

            'Setting the maximum RP
            If NotableRP(NotableRP.GetUpperBound(0)) <= 100 Then
                maxRP = 100 'anos
            ElseIf NotableRP(NotableRP.GetUpperBound(0)) <= 1000 Then
                maxRP = 1000
            Else
                maxRP = NotableRP(NotableRP.GetUpperBound(0))
            End If

            myPane.XAxis.Scale.Max = maxRP
            myPane.XAxis.Scale.Min = 1
            myPane.XAxis.Type = AxisType.Log
        Else

            myPane.XAxis.Scale.MaxAuto = True
            myPane.XAxis.Scale.Min = 0
            myPane.XAxis.Type = AxisType.Linear

        End If

        zed.AxisChange()
        zed.Refresh()

    End Sub

    Private Sub chkLogY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLogY.CheckedChanged

        Dim myPane As GraphPane = Me.zed.GraphPane

        ' Both Y limits return to automatic because RedrawGraph fixed the minimum at 0, which a
        ' log axis cannot show.
        myPane.YAxis.Scale.MaxAuto = True
        myPane.YAxis.Scale.MinAuto = True
        If chkLogY.Checked Then
            myPane.YAxis.Type = AxisType.Log
        Else
            myPane.YAxis.Type = AxisType.Linear
        End If

        zed.AxisChange()
        zed.Refresh()


    End Sub

#End Region

#Region "Export results"
    ''' <summary>
    ''' Returns the leading spaces that centre txt in lineSize columns with two columns held back,
    ''' e.g. lineSize 72 and a 10-character title give Int((72 - 10 - 2) / 2) = 30; a text too long,
    ''' or an exception such as from a Nothing txt, gives 0.
    ''' </summary>
    Private Function GetIniCenter(ByVal txt As String, ByVal lineSize As Integer) As Integer

        'texto que se pretende centrar nunha linha 
        '          [        XXXXXX       ]

        Try
            Dim nCh As Integer = Int((lineSize - txt.Length - 2) / 2)

            If nCh > 0 Then
                GetIniCenter = nCh
            Else
                GetIniCenter = 0
            End If

        Catch
            GetIniCenter = 0
        End Try

    End Function
    Public Sub ExportResults(ByVal outFile As String)

        ' Sized for the fixed lines plus one per notable period and one per observation, with
        ' spare slots; unused slots, index 0 among them, stay Nothing and come out as blank lines.
        Dim ListToExport(60 + NotableRP.GetUpperBound(0) + prj.myStats.n) As String
        Dim separator As String = "------------------------------------------------------------------------"
        ' All headings are centred on the width of the separator line.
        Dim lineSize As Integer = separator.Length
        Dim i As Integer
        Dim j As Integer

        ListToExport(1) = Space(GetIniCenter("- ALEA 2012 -", lineSize)) & "- ALEA 2012 -"
        ListToExport(2) = "File generated on: " & DateTime.Now.ToLongDateString & " - " & DateTime.Now.ToLongTimeString
        ListToExport(3) = separator
        ListToExport(4) = ""
        ListToExport(5) = "Data file: " & prj.ProjFile
        ListToExport(6) = ""
        ListToExport(7) = Space(GetIniCenter("SAMPLE STATISTICS", lineSize)) & "SAMPLE STATISTICS"
        ListToExport(8) = separator
        ListToExport(9) = ""
        ListToExport(10) = "Conventional statistics"

        ' Both arrays are used from index 1: entries 1 to 10 go under conventional statistics and
        ' 11 to 18 under L statistics.
        Dim statNames(18) As String
        Dim statValues(18) As String

        statNames(1) = "Sample size"
        statNames(2) = "Minimum"
        statNames(3) = "Maximum"
        statNames(4) = "Mean"
        statNames(5) = "Median"
        statNames(6) = "Standard deviation"
        statNames(7) = "Variance"
        statNames(8) = "Coefficient of variation"
        statNames(9) = "Coefficient of skewness"
        statNames(10) = "Coefficient of kurtosis"
        statNames(11) = "1st order"
        statNames(12) = "2nd order"
        statNames(13) = "3th order"
        statNames(14) = "4th order"
        statNames(15) = "5th order"
        statNames(16) = "L-CV"
        statNames(17) = "L-Skewness"
        statNames(18) = "L-Kurtosis"

        statValues(1) = FormatNumber2(prj.myStats.n, True)
        statValues(2) = FormatNumber2(prj.myStats.Minimum, False)
        statValues(3) = FormatNumber2(prj.myStats.Maximum, False)
        statValues(4) = FormatNumber2(prj.myStats.Mean, False)
        statValues(5) = FormatNumber2(prj.myStats.Median, False)
        statValues(6) = FormatNumber2(prj.myStats.SD, False)
        statValues(7) = FormatNumber2(prj.myStats.VAR, False)
        statValues(8) = FormatNumber2(prj.myStats.CV, False)
        statValues(9) = FormatNumber2(prj.myStats.CS, False)
        statValues(10) = FormatNumber2(prj.myStats.CK, False)
        statValues(11) = FormatNumber2(prj.myStats.l1, False)
        statValues(12) = FormatNumber2(prj.myStats.l2, False)
        statValues(13) = FormatNumber2(prj.myStats.l3, False)
        statValues(14) = FormatNumber2(prj.myStats.l4, False)
        statValues(15) = FormatNumber2(prj.myStats.l5, False)
        statValues(16) = FormatNumber2(prj.myStats.tau2, False)
        statValues(17) = FormatNumber2(prj.myStats.tau3, False)
        statValues(18) = FormatNumber2(prj.myStats.tau4, False)

        ' Report lines continue from 11 after the fixed header lines, and j tracks the current
        ' line through to the end.
        j = 11
        For i = 1 To 10
            ListToExport(j) = String.Format("{0,-30}{1,5}{2,15}", statNames(i), "", statValues(i))
            j = j + 1
        Next

        j = j + 1
        ListToExport(j) = ""
        j = j + 1
        ListToExport(j) = "L statistics"
        j = j + 1
        For i = 11 To 18
            ListToExport(j) = String.Format("{0,-30}{1,5}{2,15}", statNames(i), "", statValues(i))
            j = j + 1
        Next

        ListToExport(j) = ""
        j = j + 1
        ListToExport(j) = Space(GetIniCenter("PARAMETERS", lineSize)) & "PARAMETERS"
        j = j + 1
        ListToExport(j) = separator
        j = j + 1
        ListToExport(j) = ""
        j = j + 1
        ListToExport(j) = String.Format("{0,-15}{1,10}{2,10}{3,10}", "Method", "Position", "Scale", "Shape")
        j = j + 1
        ' Parameter values are copied from the labels, so they show whatever FillForm last
        ' displayed, dashes included.
        ListToExport(j) = String.Format("{0,-15}{1,10}{2,10}{3,10}", "MOM", lblParValue_POSMOM.Text, lblParValue_SCAMOM.Text, lblParValue_SHAMOM.Text)
        j = j + 1
        ListToExport(j) = String.Format("{0,-15}{1,10}{2,10}{3,10}", "MML", lblParValue_POSMMV.Text, lblParValue_SCAMMV.Text, lblParValue_SHAMMV.Text)
        j = j + 1
        ListToExport(j) = String.Format("{0,-15}{1,10}{2,10}{3,10}", "L-m", lblParValue_POSMML.Text, lblParValue_SCAMML.Text, lblParValue_SHAMML.Text)
        j = j + 1
        ListToExport(j) = ""
        j = j + 1
        ListToExport(j) = Space(GetIniCenter("OBSERVED AND ESTIMATED QUANTILES", lineSize)) & "OBSERVED AND ESTIMATED QUANTILES"
        j = j + 1
        ListToExport(j) = separator
        j = j + 1
        ListToExport(j) = ""
        j = j + 1
        ListToExport(j) = String.Format("{0,-15}{1,-10}", "Distribution: ", cboDistTable.SelectedItem)
        j = j + 1
        ListToExport(j) = String.Format("{0,-15}{1,-10}", "Method: ", cboMethodTable.SelectedItem)
        j = j + 1
        ListToExport(j) = String.Format("{0,-15}{1,-10}", "Plotting positions: ", cboPlotPosTable.SelectedItem)
        j = j + 1
        ListToExport(j) = ""
        j = j + 1
        ListToExport(j) = "Notable quantiles"
        j = j + 1
        ListToExport(j) = ""
        j = j + 1
        ListToExport(j) = String.Format("{0,10}{1,10}{2,15}{3,20}", "T (years)", "Quantile", "Standard error", "CI (" & cboICTable.SelectedItem & "%)")

        ' These rows are read back from the grids FillForm filled, so their counts must still
        ' match NotableRP's upper bound and prj.myStats.n or the row access fails.
        For i = 0 To NotableRP.GetUpperBound(0) - 1
            j = j + 1
            ListToExport(j) = String.Format("{0,10}{1,10}{2,15}{3,20}", _
                dgQuantis.Rows.Item(i).Cells.Item(0).Value, _
                dgQuantis.Rows.Item(i).Cells.Item(1).Value, _
                dgQuantis.Rows.Item(i).Cells.Item(2).Value, _
                dgQuantis.Rows.Item(i).Cells.Item(3).Value)
        Next

        j = j + 1
        ListToExport(j) = ""
        j = j + 1
        ListToExport(j) = "Frequency analysis"
        j = j + 1
        ListToExport(j) = ""
        j = j + 1
        ListToExport(j) = String.Format("{0,10}{1,10}{2,15}{3,15}{4,15},{5,15}", "m", "Qobs", "Plot pos.", "T (years)", "Qdist", "CI (" & cboICTable.SelectedItem & "%)")
        For i = 0 To prj.myStats.n - 1
            j = j + 1
            ListToExport(j) = String.Format("{0,10}{1,10}{2,15}{3,15}{4,15},{5,15}", _
                dgAF.Rows.Item(i).Cells.Item(0).Value, _
                dgAF.Rows.Item(i).Cells.Item(1).Value, _
                dgAF.Rows.Item(i).Cells.Item(2).Value, _
                dgAF.Rows.Item(i).Cells.Item(3).Value, _
                dgAF.Rows.Item(i).Cells.Item(4).Value, _
                dgAF.Rows.Item(i).Cells.Item(5).Value)
        Next

        ' The file is written in one call at the end, so an exception while building the lines
        ' happens before the file is opened.
        File.WriteAllLines(outFile, ListToExport)


    End Sub

    ''' <summary>
    ''' Any failure in ExportResults, including a write error, is shown with the full exception text
    ''' and no success message.
    ''' </summary>
    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click

        Dim fd As New SaveFileDialog()

        With fd
            .Filter = "txt files (*.txt)|*.txt"
            .RestoreDirectory = True

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    ExportResults(.FileName)
                    MessageBox.Show("Report generated.", "ALEA", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show(ex.ToString, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End If
        End With

    End Sub

#End Region


    Private Sub cboTipoIntClasse_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTipoIntClasse.SelectedIndexChanged
        ' Reruns the whole goodness-of-fit display for the selected node; with no method node
        ' selected it returns without changes.
        FillFormGoodnessOfFit()
    End Sub


    Private Sub tvGoodnesOfFit_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvGoodnesOfFit.AfterSelect

        If tvGoodnesOfFit.SelectedNode Is Nothing Then
            Exit Sub
        End If
        If tvGoodnesOfFit.SelectedNode.Parent Is Nothing Then
            ' Selecting a distribution node jumps to its first method, which raises AfterSelect
            ' again, so FillFormGoodnessOfFit runs twice. A distribution with no valid method has
            ' no method child, and there is nothing to test.
            If tvGoodnesOfFit.SelectedNode.Nodes.Count = 0 Then Exit Sub
            tvGoodnesOfFit.SelectedNode = tvGoodnesOfFit.SelectedNode.Nodes(0)
        End If

        FillFormGoodnessOfFit()

    End Sub

End Class
