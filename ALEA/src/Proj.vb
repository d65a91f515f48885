' Holds one analysis project: a 1-based data series, basic statistics for the data and for its
' natural logs, and a collection of eight distribution types added in a fixed order. Setting the
' data fills both statistics objects, clears the saved flag and raises DataChanged. RecalcAll then
' fits each distribution to the plain statistics and drops every distribution whose fit throws or
' reports Below_0 or Below_i. The ProjName, outFile and iData setters clear Saved.
Imports DistributionMOD
Module Proj

    <Serializable()> _
    Public Class Project
        Inherits SerializableObject
        Private _projName As String
        Private _outFile As String
        Private _saved As Boolean
        Private _projFile As String
        Public myStats As DistributionMOD.BasicStats
        Public myLogStats As DistributionMOD.BasicStats
        Public myDistributions As DistributionMOD.DistributionCollection
        Public Sub New()
            _outFile = ""
            _saved = False
            _projFile = ""
            myStats = New DistributionMOD.BasicStats
            myLogStats = New DistributionMOD.BasicStats
            myDistributions = New DistributionMOD.DistributionCollection
            Me.myDistributions.Add(DistributionMOD.IDistribution.TypeDist.EXP)
            Me.myDistributions.Add(DistributionMOD.IDistribution.TypeDist.GAM)
            Me.myDistributions.Add(DistributionMOD.IDistribution.TypeDist.GEV)
            Me.myDistributions.Add(DistributionMOD.IDistribution.TypeDist.GUM)
            Me.myDistributions.Add(DistributionMOD.IDistribution.TypeDist.LN2)
            Me.myDistributions.Add(DistributionMOD.IDistribution.TypeDist.LN3)
            Me.myDistributions.Add(DistributionMOD.IDistribution.TypeDist.LP3)
            Me.myDistributions.Add(DistributionMOD.IDistribution.TypeDist.PE3)
        End Sub
        ''' <summary>
        ''' Deserialization constructor; it only passes info and context to the base class, so the
        ''' field defaults from the public constructor are not applied here.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Event DataChanged()
        Public Property iData() As System.Array
            Get
                Return Me.myStats.Data
            End Get
            Set(ByVal value As System.Array)
                Dim i As Integer
                ' The copy starts at index 1, so element 0 of both arrays stays 0. For example, a
                ' value with upper bound 3 gives four-element arrays with elements 1 to 3 filled.
                ' Math.Log returns negative infinity for 0 and NaN for negative values.
                Dim uL As Integer = value.GetUpperBound(0)
                Dim logData(uL) As Double
                Dim tmpdta(uL) As Double
                For i = 1 To uL
                    tmpdta(i) = value(i)
                    logData(i) = Math.Log(tmpdta(i))
                Next
                ' The statistics are updated before DataChanged is raised, so handlers read the
                ' new data.
                Me.Saved = False
                Me.myStats.Data = tmpdta
                Me.myLogStats.Data = logData
                RaiseEvent DataChanged()
            End Set
        End Property
        Public Property ProjName() As String
            Get
                Return _projName

            End Get
            Set(ByVal Value As String)
                _projName = Value
                Me.Saved = False
            End Set
        End Property
        Public Property outFile() As String
            Get
                Return _outFile
            End Get
            Set(ByVal Value As String)
                ' An existing file at the new path is deleted as soon as the path is assigned.
                ' Both branches store the path.
                If System.IO.File.Exists(Value) Then
                    _outFile = Value
                    System.IO.File.Delete(Value)
                Else
                    _outFile = Value
                End If
                Me.Saved = False
                RaiseEvent DataChanged()
            End Set
        End Property
        ''' <summary>
        ''' No code in this class sets Saved to True.
        ''' </summary>
        Public Property Saved() As Boolean
            Get
                Return _saved
            End Get
            Set(ByVal value As Boolean)
                _saved = value
            End Set
        End Property
        Public Property ProjFile() As String
            Get
                Return Me._projFile
            End Get
            Set(ByVal Value As String)
                ' Unlike the other setters, this one leaves Saved unchanged.
                Me._projFile = Value
            End Set
        End Property

        Public Sub WriteOutPut()
        End Sub
        ''' <summary>
        ''' Returns the left padding that centres txt in a width of size, reserving 2 characters.
        ''' For size 20 and a length of 6, (20-6-2)/2 gives 6. A negative result becomes 0, and a
        ''' Nothing txt throws inside Try, which also returns 0.
        ''' </summary>
        Private Function GetIniCenter(ByVal txt As String, ByVal size As Integer) As Integer
            Try
                Dim ret As Integer = Int((size - txt.Length - 2) / 2)
                If ret > 0 Then
                    Return ret
                Else
                    Return 0
                End If
            Catch
                Return 0
            End Try
        End Function
        Public Sub RecalcAll()
            ' Slot 0 is never filled; the IDs of failed distributions are stored from index 1.
            Dim errList(0) As String
            For Each dst As DistributionMOD.IDistribution In Me.myDistributions
                Try
                    dst.PerformCalc(Me.myStats)
                    If dst.Below_0 = False And dst.Below_i = False Then
                    Else
                        ReDim Preserve errList(errList.GetUpperBound(0) + 1)
                        errList(errList.GetUpperBound(0)) = dst.ID
                    End If
                Catch ex As Exception
                    ReDim Preserve errList(errList.GetUpperBound(0) + 1)
                    errList(errList.GetUpperBound(0)) = dst.ID
                End Try

            Next
            ' Removal waits until after the For Each loop, so the collection is not changed while
            ' it is being enumerated.
            If errList.GetUpperBound(0) >= 1 Then
                For k As Integer = 1 To errList.GetUpperBound(0)
                    Me.myDistributions.Remove(errList(k))
                Next
            End If
        End Sub
    End Class

End Module
