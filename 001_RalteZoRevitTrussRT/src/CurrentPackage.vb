' Loads the product package and its installed record once, in the shared constructor, and offers a
' licence check over both. The installed record is matched by the file location of the executing
' assembly.
Imports Ac.Products

Friend Class CurrentPackage
    Public Shared Package As Ac.Products.Package
    Public Shared InstalledPackage As InstalledPackageBase

    Shared Sub New()
        Package = Ac.Products.Package.Load()

        If Package Is Nothing Then
            Throw New System.Exception("Failed to load product information for software '" & CurrentComponentId.Id & "')")
        End If

        InstalledPackage = InstalledPackageAnalizer.GetInstalledPackage(Package, System.Reflection.Assembly.GetExecutingAssembly.Location)

        If InstalledPackage Is Nothing Then
            Throw New System.Exception("Failed to load installed product information for software '" & CurrentComponentId.Id & "')")
        End If
    End Sub

    ''' <summary>
    ''' Depends on the shared constructor having succeeded. If it threw, calling this throws a type
    ''' initialization error instead of returning False.
    ''' </summary>
    Public Shared Function CheckLicence() As Boolean
        Return Ac.Products.Licence.Manager.CheckLicence(Package, InstalledPackage, CurrentComponentId.Id)
    End Function

End Class
