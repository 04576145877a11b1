''' <summary>
''' Holds the fixed identifier string used to look up this component.
''' </summary>
Friend Class CurrentComponentId
    Public Shared Id As String = "B06B25E6-D503-4705-92BC-2C5E55D7851A"
End Class
