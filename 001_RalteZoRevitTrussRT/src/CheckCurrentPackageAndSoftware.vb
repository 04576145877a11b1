''' <summary>
''' Checks that the product information loads by reading four Id values and discarding them. Reading
''' them runs the shared constructors of CurrentPackage and then CurrentComponent. Any failure shows
''' an error box, goes to the exception handler and returns False.
''' </summary>
Class CheckCurrentPackageAndSoftware

    Public Shared Function Check() As Boolean
        Try
            Dim packageId = CurrentPackage.Package.Definition.Id
            Dim installedPackageID = CurrentPackage.InstalledPackage.Id
            Dim componentID = CurrentComponent.Component.Definition.Id
            Dim installedComponentID = CurrentComponent.InstalledComponent.Id
            Return True
        Catch ex As Exception
            Ac.Gui.GuiMessageBox.ShowError("Unable to load product information." & vbCrLf &
                                        "Please try to reinstall this product.", "Error")

            Ac.Mui.MuiExceptionHandler.HandleException(ex)
            Return False
        End Try


    End Function

End Class
