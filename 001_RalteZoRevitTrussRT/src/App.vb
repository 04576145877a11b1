''' <summary>
''' The add-in's start: Revit calls OnStartup once when it loads the add-in named in the .addin manifest.
''' </summary>
Public Class App
    Implements Autodesk.Revit.UI.IExternalApplication

    Public Function OnStartup(application As Autodesk.Revit.UI.UIControlledApplication) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalApplication.OnStartup
        Menu.CreateMenu.InitializedFromRevitStartUp = True
        If CheckCurrentPackageAndSoftware.Check() Then
            Menu.CreateMenu.Create(application)
        End If
        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    Public Function OnShutdown(application As Autodesk.Revit.UI.UIControlledApplication) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalApplication.OnShutdown
        Return Autodesk.Revit.UI.Result.Succeeded
    End Function
End Class
