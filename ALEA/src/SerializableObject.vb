''' <summary>
''' Base class of the objects that are saved to a project file.
''' </summary>
<Serializable()> _
Public Class SerializableObject

    Public Sub New()
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    End Sub

End Class
