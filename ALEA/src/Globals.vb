Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Module Globals

    ''' <summary>
    ''' Each member only chooses the alpha constant that EmpiricalProbability uses.
    ''' </summary>
    Public Enum PlotPosition As Integer
        Weibull = 0
        Gringorten = 1
        Hazen = 2
        Blom = 3
        Cunnane = 4
    End Enum

    Public prj As Proj.Project


    Public NotableRP() As Double = {0, 2, 5, 10, 25, 50, 100, 200, 500, 1000}

    ''' <summary>
    ''' Uses (i - alpha) / (n + 1 - 2*alpha). For example, with i = 1 and n = 9, Weibull gives 1/10
    ''' = 0.1 and Hazen gives 0.5/9 ≈ 0.0556. A value outside the enum leaves alpha at 0, so it
    ''' gives the same result as Weibull.
    ''' </summary>
    Function EmpiricalProbability(ByVal pp As PlotPosition, ByVal i As Integer, ByVal n As Integer) As Double
        Dim alpha As Double
        Select Case pp
            Case PlotPosition.Weibull : alpha = 0
            Case PlotPosition.Gringorten : alpha = 0.44
            Case PlotPosition.Hazen : alpha = 0.5
            Case PlotPosition.Blom : alpha = 0.375
            Case PlotPosition.Cunnane : alpha = 0.4
        End Select
        EmpiricalProbability = (i - alpha) / (n + 1 - 2 * alpha)
    End Function

    ''' <summary>
    ''' Stops at the first line that does not yield a non-negative number and throws, and in that
    ''' case prj.iData is left unchanged. A blank line also stops the read, because ReplacePV cannot
    ''' parse it.
    ''' </summary>
    Sub ReadFile(ByVal file As String)
        Dim sr As New StreamReader(file)
        Dim str As String
        ' The array starts with one element holding 0, and each value is appended after it. The
        ' data therefore sit at index 1 onward, with index 0 always 0.
        Dim a(0) As Double
        Dim dValue As Double
        Dim error_format As Boolean = False
        While sr.Peek > -1
            str = sr.ReadLine
            dValue = ReplacePV(str)
            ' A line ReplacePV could not parse arrives as negative infinity and is rejected here,
            ' as is any negative value.
            If IsCommonSingleNumber(CStr(dValue), True) Then
                ReDim Preserve a(a.GetUpperBound(0) + 1)
                a(a.GetUpperBound(0)) = dValue
            Else
                error_format = True
                Exit While
            End If
        End While
        sr.Close()
        If error_format Then
            Throw New Exception("An error occurred while reading the data file. Verify that the file contains non-numeric data.")
        End If
        ' Reached only when every line was accepted.
        prj.iData = a
    End Sub

    Function SQR(ByVal x As Double) As Double
        SQR = x * x
    End Function

    ''' <summary>
    ''' Every character that is not a digit becomes the current culture's decimal separator, so
    ''' "3.5" and "3,5" both parse under either culture. If the conversion fails, the function
    ''' returns negative infinity as a marker value instead of throwing.
    ''' </summary>
    Public Function ReplacePV(ByVal txt As String) As Double
        Dim NIF As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
        Dim SReal As String = NIF.NumberDecimalSeparator
        Dim i As Integer
        For i = 0 To txt.Length - 1
            Dim k As String = txt.Substring(i, 1)
            If InStr("0123456789", k) = 0 Then txt = txt.Replace(k, SReal)
        Next
        Dim dNumero As Double
        Try
            dNumero = CDbl(txt)
        Catch
            ReplacePV = Double.NegativeInfinity
            Exit Function
        End Try
        ReplacePV = dNumero
    End Function

    ''' <summary>
    ''' Text counts as a number only if it converts to a finite Single. Values outside Single's
    ''' range are rejected, either by a failed conversion or by the infinity check. With
    ''' MustPositive, zero still passes.
    ''' </summary>
    Public Function IsCommonSingleNumber(ByVal txt As String, Optional ByVal MustPositive As Boolean = False) As Boolean
        If Len(txt) <= 0 Then Return False
        Dim iValue As Single
        Try
            iValue = CSng(txt)
        Catch
            Return False
        End Try
        If Single.IsInfinity(iValue) Then Return False
        If Single.IsNaN(iValue) Then Return False
        If MustPositive Then If iValue < 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' CInt rounds fractional text, so the comparison with CDbl rejects it. For example, "2.5"
    ''' gives CInt = 2 but CDbl = 2.5, so the result is False. The two Integer extremes are rejected
    ''' as well.
    ''' </summary>
    Public Function IsCommonIntegerNumber(ByVal txt As String, Optional ByVal MustPositive As Boolean = False) As Boolean
        If Len(txt) <= 0 Then Return False
        Dim iValue As Integer
        Try
            iValue = CInt(txt)
        Catch
            Return False
        End Try
        If iValue = Integer.MaxValue Then Return False
        If iValue = Integer.MinValue Then Return False
        If CDbl(txt) <> iValue Then Return False
        If MustPositive Then If iValue < 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Keystroke filter: it returns 0 to discard the key, or the key code to accept it. Digits and
    ''' a single decimal separator are accepted. For example, with "," as the separator, typing ","
    ''' into "3,1" returns 0.
    ''' </summary>
    Public Function SoNumeros(ByVal Keyascii As Short, ByVal txt As String) As Short
        Dim NIF As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
        Dim SReal As String = NIF.NumberDecimalSeparator
        If Chr(Keyascii) = SReal Then
            If InStr(txt, SReal) <> 0 Then
                Return 0
            End If
        End If
        If InStr("1234567890" & SReal, Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else : SoNumeros = Keyascii
        End If
        ' Backspace (8) and Enter (13) are always let through, even though the checks above set
        ' the result to 0.
        Select Case Keyascii
            Case 8 : SoNumeros = Keyascii
            Case 13 : SoNumeros = Keyascii
        End Select
    End Function

    ''' <summary>
    ''' Same filter as SoNumeros, but it never accepts a decimal separator.
    ''' </summary>
    Public Function SoInteiros(ByVal Keyascii As Short) As Short
        If InStr("1234567890", Chr(Keyascii)) = 0 Then
            SoInteiros = 0
        Else : SoInteiros = Keyascii
        End If
        Select Case Keyascii
            Case 8 : SoInteiros = Keyascii
            Case 13 : SoInteiros = Keyascii
        End Select
    End Function

    ''' <summary>
    ''' The number of decimals shrinks as the value grows: below 10 it uses 3, below 100 it uses 2,
    ''' below 1000 it uses 1, and up to 1,000,000 it uses 0. Larger values switch to scientific
    ''' form, so 2,500,000 gives "2.50E+06". Negative values fall in the first branch.
    ''' </summary>
    Public Function FormatNumber2(ByVal d As Double, Optional ByVal IsInteger As Boolean = False) As String
        If IsInteger Then
            Return FormatNumber(d, 0)
        End If
        Dim dig As Integer
        If d < 10 Then
            dig = 3
        ElseIf (d >= 10 And d < 100) Then
            dig = 2
        ElseIf (d >= 100 And d < 1000) Then
            dig = 1
        Else
            If d > 1000000 Then
                Return Format(d, "0.00E+00")
            Else
                dig = 0
            End If
        End If
        ' Digit grouping is off, so 12345.6 gives "12346".
        Return FormatNumber(d, dig, TriState.True, TriState.False, TriState.False)
    End Function

    ''' <summary>
    ''' Always asks for a path, pre-filled with the last one. prj.Saved ends True only after the
    ''' write finishes, and False on cancel or error. A cancel returns before the confirmation
    ''' message is shown.
    ''' </summary>
    Sub Save()
        Try
            Dim bf As BinaryFormatter
            Dim saveFileDialog1 As New SaveFileDialog
            With saveFileDialog1
                .Filter = "ALE files (*.ale)|*.ale"
                If prj.ProjFile <> "" Then
                    .FileName = prj.ProjFile
                End If
                .RestoreDirectory = True
                .CheckPathExists = True
                If .ShowDialog() = DialogResult.OK Then
                    ' The chosen path is stored before writing, so it stays in ProjFile even if
                    ' serialization fails.
                    prj.ProjFile = .FileName
                    ' FileMode.Create truncates an existing file.
                    Dim stream As Stream = File.Open(.FileName, FileMode.Create)
                    bf = New BinaryFormatter
                    bf.Serialize(stream, prj)
                    stream.Close()
                    prj.Saved = True
                Else
                    prj.Saved = False
                    Exit Sub
                End If
            End With
            MessageBox.Show("Project saved.", "ALEA", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("An error occurred while saving the project  " & ControlChars.Cr & ex.ToString, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            prj.Saved = False
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save unsaved work first. The file is read into a local object, and prj is replaced
    ''' only after deserialization succeeds. A cancel or an error therefore leaves the current
    ''' project in place.
    ''' </summary>
    Sub Open()
        If prj.Saved = False Then
            If MessageBox.Show("Do you want to save the project before leaving?", "ALEA", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Save()
        End If
        Dim box As New Proj.Project
        Dim openFileDialog1 As New OpenFileDialog
        Try
            With openFileDialog1
                .Filter = "ALE files (*.ale)|*.ale"
                .CheckFileExists = True
                .CheckPathExists = True
                .RestoreDirectory = True

                If .ShowDialog() = DialogResult.OK Then
                    Using stream As Stream = File.Open(.FileName, FileMode.Open)
                        Dim bf As New BinaryFormatter
                        ' The binder must be set before Deserialize so that every type named in
                        ' the file goes through it.
                        bf.Binder = New ProjectBinder
                        box = CType(bf.Deserialize(stream), Proj.Project)
                    End Using
                    ' The stored path is taken from the file actually opened, not from the
                    ' serialized data.
                    box.ProjFile = openFileDialog1.FileName
                    MessageBox.Show("Project successfully opened", "ALEA", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    prj = box
                End If
            End With
        Catch
            MessageBox.Show("An error occurred while opening the project.", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lets a project file create only ALEA's own types and the list that holds its
    ''' distributions; any other type it names stops the load.
    ''' </summary>
    Private Class ProjectBinder
        Inherits System.Runtime.Serialization.SerializationBinder
        ''' <summary>
        ''' typeName is looked up only in the assembly that defines Proj.Project, and assemblyName
        ''' is ignored. A name not found there passes only if it is exactly ArrayList's full name.
        ''' In that case t is Nothing and If returns the ArrayList type.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim t As Type = GetType(Proj.Project).Assembly.GetType(typeName)
            If t IsNot Nothing Or typeName = GetType(ArrayList).FullName Then Return If(t, GetType(ArrayList))
            Throw New System.Runtime.Serialization.SerializationException("A project file cannot hold " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' Only offers to save; prj itself is not replaced here.
    ''' </summary>
    Sub NewPrj()
        If prj.Saved = False Then
            If MessageBox.Show("Do you want to save the project before leaving?", "ALEA", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Save()
        End If
    End Sub

    ''' <summary>
    ''' Each figure goes through FormatNumber2, so its decimals depend on its size. The count n is
    ''' shown without decimals.
    ''' </summary>
    Public Sub FillSampleStats(ByRef ctl As StatsViewer, ByVal bs As DistributionMOD.BasicStats)
        ctl.lblMin.Text = FormatNumber2(bs.Minimum)
        ctl.lblMax.Text = FormatNumber2(bs.Maximum)
        ctl.lblMean.Text = FormatNumber2(bs.Mean)
        ctl.lblMed.Text = FormatNumber2(bs.Median)
        ctl.lblDP.Text = FormatNumber2(bs.SD)
        ctl.lblVar.Text = FormatNumber2(bs.VAR)
        ctl.lblCV.Text = FormatNumber2(bs.CV)
        ctl.lblCS.Text = FormatNumber2(bs.CS)
        ctl.lblCK.Text = FormatNumber2(bs.CK)
        ctl.lblL1.Text = FormatNumber2(bs.l1)
        ctl.lblL2.Text = FormatNumber2(bs.l2)
        ctl.lblL3.Text = FormatNumber2(bs.l3)
        ctl.lblL4.Text = FormatNumber2(bs.l4)
        ctl.lblL5.Text = FormatNumber2(bs.l5)
        ctl.lblTau2.Text = FormatNumber2(bs.tau2)
        ctl.lblTau3.Text = FormatNumber2(bs.tau3)
        ctl.lblTau4.Text = FormatNumber2(bs.tau4)
        ctl.lblN.Text = FormatNumber2(bs.n, True)
    End Sub

    ''' <summary>
    ''' pv and tstatv are shared by all four tests, so each block reads them before the next test
    ''' call overwrites them. A hypothesis is reported as not rejected when its p-value exceeds
    ''' 0.025.
    ''' </summary>
    Public Sub FillHypothesisTests(ByRef ctl As HypothesisTests)
        Dim pv As Double, tstatv As Double
        StatTests.Randomness(prj.myStats.Data, pv, tstatv)
        ctl.lblPValueAleatoriedade.Text = "p-value = " & Math.Round(pv, 4)
        ctl.lblStatTestAleatoriedade.Text = "Test statistic = " & Math.Round(tstatv, 4)
        ' The scale gets the p-value in thousandths. For example, 0.0314 becomes CInt(31.4) = 31.
        ctl.scaleAleatoriedade.pvalue = CInt(pv * 1000)
        If pv > 0.025 Then
            ctl.lblResultAleatoriedade.Text = "DO NOT REJECT the hypothesis that observed data have been sampled at random from the population (significance level = 5%)"
        Else
            ctl.lblResultAleatoriedade.Text = "REJECT the hypothesis that observed data have been sampled at random from the population (significance level = 5%)"
        End If
        ' Unlike the other three tests, this one also receives the sample mean.
        StatTests.Independence(prj.myStats.Data, prj.myStats.Mean, pv, tstatv)
        ctl.lblPValueIndependencia.Text = "p-value = " & Math.Round(pv, 4)
        ctl.lblStatTestIndependencia.Text = "Test statistic = " & Math.Round(tstatv, 4)
        ctl.scaleIndependencia.pvalue = CInt(pv * 1000)
        If pv > 0.025 Then
            ctl.lblResultIndependencia.Text = "DO NOT REJECT the hypothesis that observed sample data are independent (significance level = 5%)"
        Else
            ctl.lblResultIndependencia.Text = "REJECT the hypothesis that observed sample data are independent (significance level = 5%)"
        End If

        StatTests.Homogeneity(prj.myStats.Data, pv, tstatv)
        ctl.lblPValueHomogeneidade.Text = "p-value = " & Math.Round(pv, 4)
        ctl.lblStatTestHomogeneidade.Text = "Test statistic = " & Math.Round(tstatv, 4)
        ctl.scaleHomogeneidade.pvalue = CInt(pv * 1000)
        If pv > 0.025 Then
            ctl.lblResultHomogeneidade.Text = "DO NOT REJECT the hypothesis that observed sample data are homogeneous (significance level = 5%)"
        Else
            ctl.lblResultHomogeneidade.Text = "REJECT the hypothesis that observed sample data are homogeneous (significance level = 5%)"
        End If
        StatTests.Stationarity(prj.myStats.Data, pv, tstatv)
        ctl.lblPValueEstacionariedade.Text = "p-value = " & Math.Round(pv, 4)
        ctl.lblStatTesteEstacionariedade.Text = "Test statistic = " & Math.Round(tstatv, 4)
        ctl.scaleEstacionariedade.pvalue = CInt(pv * 1000)
        If pv > 0.025 Then
            ctl.lblResultEstacionariedade.Text = "DO NOT REJECT the hypothesis that observed sample data are stationary (significance level = 5%)"
        Else
            ctl.lblResultEstacionariedade.Text = "REJECT the hypothesis that observed sample data are stationary (significance level = 5%)"
        End If
    End Sub
End Module
