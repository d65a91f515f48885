''' <summary>
''' Shows the sample statistics of the loaded series; Globals.FillSampleStats writes the value labels.
''' </summary>
Public Class StatsViewer

End Class
