' Finds this add-in's component and its installed counterpart in the loaded package, using
' CurrentComponentId.Id, once per process. Any missing piece throws from the shared constructor.
' Under .NET type-initializer rules, the first use of the class fails and every later use fails
' too.
Imports Ac.Products

Friend Class CurrentComponent
    Public Shared Component As Ac.Products.Component = Nothing
    Public Shared InstalledComponent As Ac.Products.InstalledComponent = Nothing

    Shared Sub New()
        ' Reading CurrentPackage here runs its shared constructor first, so package failures show
        ' up as a failure to initialize this class.
        If CurrentPackage.Package Is Nothing Then
            Throw New System.Exception("Failed to load product information for software '" & CurrentComponentId.Id & "')")
        End If

        Component = CurrentPackage.Package.Components.GetComponent(CurrentComponentId.Id)

        If Component Is Nothing Then
            Throw New System.Exception("Software '" & CurrentComponentId.Id & "' not found in product '" & CurrentPackage.Package.Definition.Id & "')")
        End If

        If CurrentPackage.InstalledPackage Is Nothing Then
            Throw New System.Exception("Failed to load installed product information for software '" & CurrentComponentId.Id & "')")
        End If

        InstalledComponent = CurrentPackage.InstalledPackage.InstalledComponents.GetInstalledComponent(CurrentComponentId.Id)

        If InstalledComponent Is Nothing Then
            Throw New System.Exception("Installed Software '" & CurrentComponentId.Id & "' not found in product '" & CurrentPackage.InstalledPackage.Id & "')")
        End If

    End Sub
End Class
