''' <summary>
''' Runs App.OnStartup against a ribbon-recording UIControlledApplication and checks what CreateMenu
''' builds from the current component: the tab, the panel, the order and text of the four
''' pull-downs, the product gate, the update entry and its address, reuse of an existing tab, the
''' update badge, and the licence check. Start is the shared entry for startup. Entries flattens a
''' pull-down into strings so whole menus compare as arrays. Each test builds its own application,
''' except the tab test, which starts twice on one. The update test also sets process-wide AppDomain
''' data and must clear it.
''' </summary>
Public Class Part001Tests

    Private Shared Function Start(product As ProductType, Optional application As UIControlledApplication = Nothing) As UIControlledApplication
        ' Product information that fails to load would open the modal error box: fail here instead.
        Assert.NotNull(CurrentComponent.Component)
        ' Passing an existing application reuses its ribbon state, which lets a second startup
        ' meet a tab the first one created.
        application = If(application, New UIControlledApplication(New ControlledApplication With {.Product = product}))
        ' OnStartup returns Succeeded even when the product check fails, so callers test the
        ' ribbon itself rather than this result.
        Assert.Equal(Result.Succeeded, New App().OnStartup(application))
        Return application
    End Function

    ' A pull-down's entries as the host prints them: "-" for a separator, "!" after a disabled command.
    Private Shared Function Entries(pulldown As RibbonItem) As String()
        ' A separator comes back as Nothing, so a Truss Systems menu whose 13th and 14th entries
        ' are an item and the copy command prints as a plain string array.
        Return CType(pulldown, PulldownButton).GetItems().Select(Function(i) If(i Is Nothing, "-", i.ItemText & If(i.Enabled, "", "!"))).ToArray()
    End Function

    <Fact>
    Public Sub StartupBuildsTheRibbonFromTheComponent()
        Dim application = Start(ProductType.Revit)
        Dim component = CurrentComponent.Component
        Dim tab = Assert.Single(application.RibbonTabNames)
        Assert.Equal(component.Parameters.GetValue("RibbonTabName"), tab)
        Dim panel = Assert.Single(application.GetRibbonPanels(tab))
        Assert.Equal(component.DisplayName, panel.Title)
        Dim items = panel.GetItems()
        Assert.Equal({"Configurations", "Truss Systems", "Trusses", "Shop Drawings"}, items.Select(Function(i) i.ItemText))
        Assert.All(items, Sub(i) Assert.NotNull(CType(i, PulldownButton).LargeImage))

        ' Thirteen entries with About at index 12; the update test relies on that count when it
        ' skips 12 and expects About followed by Update.
        Assert.Equal({"Load Roof Truss Types", "Load Floor Truss Types", "Truss Database Manager", "Roof Truss System Configuration",
                      "Roof Truss Design Settings", "-", "Element Mark Configuration", "-", "Modify Roof Truss Type Parameters",
                      "Modify Floor Truss Type Parameters", "-", "E-Help (Web)", "About " & component.DisplayName}, Entries(items(0)))
        Const copy = "Copy/Array/AutoArray Roof/Floor Truss"
        Assert.Equal({"AutoCopy Two Trusses", copy}, Entries(items(1)).Skip(12))
        Assert.Contains(copy, Entries(items(2)))
        Dim shop = Entries(items(3))
        Assert.Equal({"Calculate Truss Volume", "Export to CNC"}, {shop.First(), shop.Last()})
        Assert.DoesNotContain("Calculate Number of Screws", shop)
        ' The count of entries matching any of the four names must be exactly 4, so each name is
        ' expected once.
        Assert.Equal(4, shop.Count(Function(e) e = "Shop Drawing Configuration" OrElse e = "Create Assembly from Truss" OrElse e = "Update Truss Assembly" OrElse e = "Disassemble Assembly"))
        Assert.DoesNotContain(items.SelectMany(Function(i) Entries(i)), Function(e) e.EndsWith("!"))

        ' The ribbon finds the command by class full name plus the add-in assembly's path, not by
        ' its display text.
        Dim about = CType(CType(items(0), PulldownButton).GetItems().Last(), PushButton)
        Assert.Equal(GetType(Commands.About).FullName, about.ClassName)
        Assert.Equal(GetType(App).Assembly.Location, about.AssemblyName)
    End Sub

    <Theory>
    <InlineData(ProductType.Architecture, True)>
    <InlineData(ProductType.MEP, False)>
    <InlineData(ProductType.Structure, True)>
    <InlineData(ProductType.LT, False)>
    Public Sub OnlyAcceptedProductsGetAPanel(product As ProductType, panel As Boolean)
        ' Architecture and Structure get a tab while MEP and LT get none, yet Start still sees
        ' Succeeded for all four.
        Assert.Equal(panel, Start(product).RibbonTabNames.Any())
    End Sub

    <Fact>
    Public Sub ANewerPublishedBuildAddsTheUpdateCommandAfterAbout()
        Dim key = RalteZo.Revit.Extentions.AppVerCheckUtils.VersionCheck.VersionInfoUrlDomainKey
        Dim file = IO.Path.GetTempFileName()
        ' One line with package id, version and address; 99.0.0 is meant to be newer than the
        ' running build so the update entry appears.
        IO.File.WriteAllText(file, CurrentPackage.Package.Definition.Id & " 99.0.0 https://example.invalid/truss-99" & vbLf)
        Try
            AppDomain.CurrentDomain.SetData(key, New Uri(file).AbsoluteUri)
            Dim application = Start(ProductType.Revit)
            Dim config = application.GetRibbonPanels(Assert.Single(application.RibbonTabNames)).Single().GetItems().First()
            Assert.Equal({"About " & CurrentComponent.Component.DisplayName, "Update"}, Entries(config).Skip(12))
            Assert.Equal("https://example.invalid/truss-99", Commands.cUpdate.UpdateUrl)
        Finally
            AppDomain.CurrentDomain.SetData(key, Nothing)
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub AnAddInOnATabThatExistsAddsItsPanelThere()
        Dim application = Start(ProductType.Revit)
        Start(ProductType.Revit, application)
        ' The second startup finds the tab already present, so there is still one tab but now two
        ' panels.
        Assert.Equal(2, application.GetRibbonPanels(Assert.Single(application.RibbonTabNames)).Count)
    End Sub

    <Fact>
    Public Sub SetUpdateIfNeededDrawsTheBadgeOnlyWhenAsked()
        Dim button = New Ac.Revit.Menu.DropDownButton("id", "text") With {.LargeImage = New Bitmap(32, 32)}
        Dim image = button.LargeImage
        Menu.CreateMenu.SetUpdateIfNeeded(button, False)
        Assert.Same(image, button.LargeImage)

        Menu.CreateMenu.SetUpdateIfNeeded(button, True)
        Assert.NotSame(image, button.LargeImage)
        Dim badged = CType(button.LargeImage, Bitmap)
        ' Scans all 1024 pixels as (p Mod 32, p \ 32); for example p = 33 is (1, 1). At least one
        ' non-transparent pixel must exist.
        Assert.Contains(Enumerable.Range(0, 32 * 32), Function(p) badged.GetPixel(p Mod 32, p \ 32).A > 0)

        Dim empty = New Ac.Revit.Menu.DropDownButton("id", "text")
        Menu.CreateMenu.SetUpdateIfNeeded(empty, True)
        ' With no image to badge, SetUpdateIfNeeded leaves the button's image Nothing instead of
        ' creating one.
        Assert.Null(empty.LargeImage)
    End Sub

    <Fact>
    Public Sub CheckLicenceRefuses()
        Assert.False(CurrentPackage.CheckLicence())
    End Sub

End Class
