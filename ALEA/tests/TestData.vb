<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The data files beside the tests, and a new project in Globals.prj as frmMain makes it on load.
''' </summary>
Module TestData

    Function DataFile(ByVal name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", name)
    End Function

    Sub LoadProject(ByVal name As String)
        prj = New Proj.Project
        ReadFile(DataFile(name))
    End Sub

End Module
