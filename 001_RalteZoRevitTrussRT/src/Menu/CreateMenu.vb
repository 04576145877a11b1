' Builds the add-in's ribbon panel at start-up by filling four drop-down buttons with commands.
' Each command points at a class in this assembly by its full type name. The finished panel goes
' to MenuCreator under the tab named by the component's RibbonTabName parameter. Because Create
' reads CurrentComponent and CurrentPackage, their shared constructors run during it. A version
' check runs only when InitializedFromRevitStartUp is True. When that check reports an update, the
' Configurations button gets an overlay image and an extra update command.
Imports Ac.Revit.Menu
Imports RalteZo.Revit.Extentions
Imports RalteZo.Revit.TrussRT.Commands
Imports RalteZo.Truss.AssemblyTT

Namespace Menu

Friend Class CreateMenu

    ''' <summary>
    ''' Read only by Create. While it is False, Create skips the version check, so no update badge
    ''' or update command appears.
    ''' </summary>
    Public Shared InitializedFromRevitStartUp As Boolean = False

    ''' <summary>
    ''' Draws RecommendedUpdate32 onto the button's current large image and assigns a new Bitmap of
    ''' the result back, so the caller must set LargeImage first. With update False nothing happens.
    ''' Any exception is swallowed, so a failed overlay never stops the menu from being built.
    ''' </summary>
    Shared Function SetUpdateIfNeeded(ByVal mainButton As DropDownButton, ByVal update As Boolean)
        If (update) Then
            Dim bmp As System.Drawing.Image = Nothing
            Try
                bmp = mainButton.LargeImage
                Utilities.ImageUtils.AddUpdateImage(bmp, My.Resources.Resources.RecommendedUpdate32)
                ' New Bitmap(bmp) gives the button a fresh image object built from the overlaid
                ' picture.
                mainButton.LargeImage = New System.Drawing.Bitmap(bmp)
            Catch ex As System.Exception
            End Try
        End If
    End Function

    ''' <summary>
    ''' Builds the whole panel in memory and hands it to MenuCreator only at the very end. An
    ''' exception anywhere in the Try is logged by the exception handler, and the add-in then shows
    ''' no panel.
    ''' </summary>
    Public Shared Sub Create(application As Autodesk.Revit.UI.UIControlledApplication)
        ' Create goes on only for product values 0, 1 and 3. Any other value returns before the
        ' Try, so nothing is logged and no panel is added.
        If application.ControlledApplication.Product <> 0 And application.ControlledApplication.Product <> 1 And application.ControlledApplication.Product <> 3 Then

            Return
        End If

        Try
            ' initialization of components
            Ac.Mui.Localization.Language = Utilities.AppDomainUtils.ConfigAppDomain.GetDesiredLanguage("en")
            Ac.Mui.Mui.CultureName = Utilities.AppDomainUtils.ConfigAppDomain.GetDesiredLanguage("en")

            ' Forced to False here and read again further down, where it decides whether the
            ' screw-count command is added.
            GLOBAL_SETTINGS.IS_METAL = False

            ' Commands that set Enabled = Not IsEvaluation are disabled only when this flag is
            ' True, and in Create it is False.
            Dim IsEvaluation As Boolean = False


            ''' creating main ribbon components
            Dim assemblyPath = Reflection.Assembly.GetExecutingAssembly().Location

            ' This is the first access to CurrentComponent inside Create, so the package and
            ' component shared constructors run here if they have not run already. The panel id
            ' and title come from the component definition.
            Dim panel As Ac.Revit.Menu.Panel = New Ac.Revit.Menu.Panel(CurrentComponent.Component.Definition.Id, CurrentComponent.Component.DisplayName)

            ' Stays False unless the start-up version check below reports an update. It controls
            ' both the badge on Configurations and the extra update command at the end.
            Dim IsUpdateAvailable As Boolean = False

            If InitializedFromRevitStartUp Then
                Dim updateUrl As String = ""
                Dim appShortName As String = ""
                Try
                    ' A failing lookup is swallowed and leaves appShortName as the empty string,
                    ' so the version check still runs.
                    appShortName = CurrentComponent.Component.Parameters.GetValue("AppShortName")
                Catch ex As System.Exception
                End Try
                ' The check gets the package id plus minor, major and build numbers. The major
                ' number comes from the definition and the other two from the package itself.
                ' updateUrl goes in as an argument and is then copied to the shared
                ' cUpdate.UpdateUrl.
                IsUpdateAvailable = Extentions.AppVerCheckUtils.VersionCheck.IsUpdateRequiredForCurrentBuild(appShortName, updateUrl, CurrentPackage.Package.Definition.Id, CurrentPackage.Package.VersionMinor, CurrentPackage.Package.Definition.VersionMajor, CurrentPackage.Package.VersionBuild)
                Commands.cUpdate.UpdateUrl = updateUrl
            End If

            ' Each drop-down id is the component id plus a fixed suffix, which keeps the four ids
            ' distinct and tied to this component.
            Dim mainButton = New Ac.Revit.Menu.DropDownButton(CurrentComponent.Component.Definition.Id & "Main", "Shop Drawings")
            Dim config = New Ac.Revit.Menu.DropDownButton(CurrentComponent.Component.Definition.Id & "Configurations", "Configurations")
            Dim trussSystems = New Ac.Revit.Menu.DropDownButton(CurrentComponent.Component.Definition.Id & "TrussSystems", "Truss Systems")
            Dim trusses = New Ac.Revit.Menu.DropDownButton(CurrentComponent.Component.Definition.Id & "Trusses", "Trusses")

            mainButton.LargeImage = My.Resources.Resources.Workshop
            config.LargeImage = My.Resources.Resources.Configuration
            trussSystems.LargeImage = My.Resources.Resources.TrussSystems
            trusses.LargeImage = My.Resources.Resources.Trusses

            'Updating if needed
            SetUpdateIfNeeded(config, IsUpdateAvailable)

            ' The drop-downs go into the panel in this order and are filled afterwards. That works
            ' because the panel holds these same button objects and nothing reaches the ribbon
            ' until MenuCreator.Create runs.
            panel.Items.Add(config)
            panel.Items.Add(trussSystems)
            panel.Items.Add(trusses)
            panel.Items.Add(mainButton)

            ' Every command uses its class's full type name both as its id and as the class to
            ' run, so each class listed once gives a distinct id.
            config.Items.Add(New Ac.Revit.Menu.Command(GetType(LoadTrussTypes).FullName, "Load Roof Truss Types", assemblyPath, GetType(LoadTrussTypes).FullName, My.Resources.Resources.icon_16x16_Transparent))

            ' Kept in a variable only so its Enabled flag can be set before it is added.
            Dim cmdLoadTFT = New Ac.Revit.Menu.Command(GetType(LoadFloorTrussTypes).FullName, "Load Floor Truss Types", assemblyPath, GetType(LoadFloorTrussTypes).FullName, My.Resources.Resources.icon_16x16_Transparent)

            cmdLoadTFT.Enabled = Not IsEvaluation
            config.Items.Add(cmdLoadTFT)

            config.Items.Add(New Ac.Revit.Menu.Command(GetType(TrussDatabaseManager).FullName, "Truss Database Manager", assemblyPath, GetType(TrussDatabaseManager).FullName, My.Resources.Resources.icon_16x16_Transparent))


            config.Items.Add(New Ac.Revit.Menu.Command(GetType(TrussSystemConfiguration).FullName, "Roof Truss System Configuration", assemblyPath, GetType(TrussSystemConfiguration).FullName, My.Resources.Resources.icon_16x16_Transparent))
            config.Items.Add(New Ac.Revit.Menu.Command(GetType(TrussDesignSettings).FullName, "Roof Truss Design Settings", assemblyPath, GetType(TrussDesignSettings).FullName, My.Resources.Resources.icon_16x16_Transparent))

            ' Separators inside a drop-down split it into groups and run no command.
            config.Items.Add(New Ac.Revit.Menu.Separator())

            config.Items.Add(New Ac.Revit.Menu.Command(GetType(TrussMemberMarkConfiguration).FullName, "Element Mark Configuration", assemblyPath, GetType(TrussMemberMarkConfiguration).FullName, My.Resources.Resources.icon_16x16_Transparent))

            config.Items.Add(New Ac.Revit.Menu.Separator())

            config.Items.Add(New Ac.Revit.Menu.Command(GetType(ModifyTrussTypes).FullName, "Modify Roof Truss Type Parameters", assemblyPath, GetType(ModifyTrussTypes).FullName, My.Resources.Resources.icon_16x16_Transparent))
            config.Items.Add(New Ac.Revit.Menu.Command(GetType(ModifyFloorTrussTypes).FullName, "Modify Floor Truss Type Parameters", assemblyPath, GetType(ModifyFloorTrussTypes).FullName, My.Resources.Resources.icon_16x16_Transparent))
            ' Truss Systems list: grid commands first, then generation and deletion by grid, then
            ' selection commands between separators, then copying. The shared copy command is
            ' appended later.
            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(Insert3DGridAutomatically).FullName, "Insert Truss System Grid by one Roof Line", assemblyPath, GetType(Insert3DGridAutomatically).FullName, My.Resources.Resources.icon_16x16_InsertGrid))
            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(Insert3DGridB).FullName, "Insert Truss System Grid by Roof Lines", assemblyPath, GetType(Insert3DGridB).FullName, My.Resources.Resources.icon_16x16_InsertGrid))
            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(Modify3DGridB).FullName, "Modify Truss System Grid", assemblyPath, GetType(Modify3DGridB).FullName, My.Resources.Resources.icon_16x16_ModifyGrid))
            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(UpdateGridFromRoofB).FullName, "Update Truss System Grid from Roof", assemblyPath, GetType(UpdateGridFromRoofB).FullName, My.Resources.Resources.icon_16x16_UpdateFromRoof))
            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(InsertValleyGridB).FullName, "Insert Valley Set Grid", assemblyPath, GetType(InsertValleyGridB).FullName, My.Resources.Resources.icon_16x16_InsertGrid))

            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(GenerateTrussesB).FullName, "Generate Trusses", assemblyPath, GetType(GenerateTrussesB).FullName, My.Resources.Resources.icon_16x16_GenerateTrusses))
            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(DeleteTrussesByGrid).FullName, "Delete Trusses by Grid", assemblyPath, GetType(DeleteTrussesByGrid).FullName, My.Resources.Resources.icon_16x16_DeleteTrussesByGrid))

            trussSystems.Items.Add(New Ac.Revit.Menu.Separator())
            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(SelectTrussesByTrussGroup).FullName, "Select Trusses from the Same Group", assemblyPath, GetType(SelectTrussesByTrussGroup).FullName, My.Resources.Resources.icon_16x16_SelectTrussesByGroup))
            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(SelectIdenticalTrussInSameGroup).FullName, "Select Identical Trusses from the Same Group", assemblyPath, GetType(SelectIdenticalTrussInSameGroup).FullName, My.Resources.Resources.icon_16x16_SelectTrussesByGroup))
            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(SelectTrussesByTruss).FullName, "Select Trusses from the Same Grid", assemblyPath, GetType(SelectTrussesByTruss).FullName, My.Resources.Resources.icon_16x16_SelectTrussesByTruss))
            trussSystems.Items.Add(New Ac.Revit.Menu.Separator())

            trussSystems.Items.Add(New Ac.Revit.Menu.Command(GetType(AutoCopyTruss).FullName, "AutoCopy Two Trusses", assemblyPath, GetType(AutoCopyTruss).FullName, My.Resources.Resources.icon_16x16_AutoCopyTruss))

            ' Trusses list: single-truss insertion first, then groups split by separators for type
            ' creation, replacement, trimming, updating, copying, cutting, floor openings,
            ' selection and framing.
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(InsertTruss).FullName, "Insert Roof/Floor Truss by Selected Model Line", assemblyPath, GetType(InsertTruss).FullName, My.Resources.Resources.icon_16x16_InsertTruss))

            trusses.Items.Add(New Ac.Revit.Menu.Separator())
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(CreateSectionView).FullName, "Create Section View From Model Line", assemblyPath, GetType(CreateSectionView).FullName, My.Resources.Resources.icon_16x16_SectionView))
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(CreateTrussFromProfile).FullName, "Create Roof Truss Type from Model Lines", assemblyPath, GetType(CreateTrussFromProfile).FullName, My.Resources.Resources.icon_16x16_InsertTruss))
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(CreatePiggybackTruss).FullName, "Create PiggyBack Roof Truss Type from Model Lines", assemblyPath, GetType(CreatePiggybackTruss).FullName, My.Resources.Resources.icon_16x16_InsertTruss))
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(ModifyTrussReplaceWithNew).FullName, "Modify Roof Truss Type", assemblyPath, GetType(ModifyTrussReplaceWithNew).FullName, My.Resources.Resources.icon_16x16_ChangeUpdateTruss))

            trusses.Items.Add(New Ac.Revit.Menu.Separator())
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(ReplaceTrussWithTrussTypeFromProject).FullName, "Replace Roof/Floor Truss form Database", assemblyPath, GetType(ReplaceTrussWithTrussTypeFromProject).FullName, My.Resources.Resources.icon_16x16_ChangeUpdateTruss))
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(ReplaceTrussWithTrussTypeFromOtherTrussType).FullName, "Replace Roof/Floor Truss form the Model", assemblyPath, GetType(ReplaceTrussWithTrussTypeFromOtherTrussType).FullName, My.Resources.Resources.icon_16x16_ChangeUpdateTruss))


            trusses.Items.Add(New Ac.Revit.Menu.Separator())
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(TrimExtendTruss).FullName, "Trimm\Extend Truss", assemblyPath, GetType(TrimExtendTruss).FullName, My.Resources.Resources.icon_16x16_CopeTrussElements))

            trusses.Items.Add(New Ac.Revit.Menu.Separator())
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(UpdateMultiPanelTruss).FullName, "Update Roof/Floor Truss", assemblyPath, GetType(UpdateMultiPanelTruss).FullName, My.Resources.Resources.icon_16x16_ChangeUpdateTruss))


            ' One Command object goes into both Truss Systems and Trusses, so the same entry with
            ' the same id appears in both lists.
            Dim cmdCopyAuto = New Ac.Revit.Menu.Command(GetType(CopyTruss).FullName, "Copy/Array/AutoArray Roof/Floor Truss", assemblyPath, GetType(CopyTruss).FullName, My.Resources.Resources.icon_16x16_AutoCopyTruss)
            trussSystems.Items.Add(cmdCopyAuto)
            trusses.Items.Add(cmdCopyAuto)

            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(AutoCopyOnlyTwoTruss).FullName, "AutoCopy Two Roof/Floor Trusses", assemblyPath, GetType(AutoCopyOnlyTwoTruss).FullName, My.Resources.Resources.icon_16x16_AutoCopyTruss))

            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(CutTrussEndsB).FullName, "Modify Truss Ends", assemblyPath, GetType(CutTrussEndsB).FullName, My.Resources.Resources.icon_16x16_ModifyTrussEnds))
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(UpdateTrussConnections).FullName, "Update Truss Roof/Floor Connections", assemblyPath, GetType(UpdateTrussConnections).FullName, My.Resources.Resources.icon_16x16_UpdateTrussConnections))

            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(CopeTruss).FullName, "Cut/Cope Roof/Floor Truss Members", assemblyPath, GetType(CopeTruss).FullName, My.Resources.Resources.icon_16x16_CopeTrussElements))
            trusses.Items.Add(New Ac.Revit.Menu.Separator())

            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(SetFloorTrussPossition).FullName, "Set Floor Truss Opening Position", assemblyPath, GetType(SetFloorTrussPossition).FullName, My.Resources.Resources.icon_16x16_FloorOpeningPosition))
            trusses.Items.Add(New Ac.Revit.Menu.Separator())

            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(cSelectChords).FullName, "Select Roof Truss Webs and Chords", assemblyPath, GetType(cSelectChords).FullName, My.Resources.Resources.icon_16x16_SelectTrussesByTruss))

            trusses.Items.Add(New Ac.Revit.Menu.Separator())
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(FrameTwoBeamsB).FullName, "Frame Two Beams", assemblyPath, GetType(FrameTwoBeamsB).FullName, My.Resources.Resources.icon_16x16_FrameTwoBeams))
            trusses.Items.Add(New Ac.Revit.Menu.Command(GetType(FrameTwoBeamsByPickLine).FullName, "Frame Two Beams by Pick Line", assemblyPath, GetType(FrameTwoBeamsByPickLine).FullName, My.Resources.Resources.icon_16x16_FrameTwoBeams))

            ' Shop Drawings list: volume and sorting commands, then, between separators,
            ' shop-drawing configuration, assembly, dimensioning, tagging and CNC export.
            mainButton.Items.Add(New Ac.Revit.Menu.Command(GetType(CalculateTrussVolume).FullName, "Calculate Truss Volume", assemblyPath, GetType(CalculateTrussVolume).FullName, My.Resources.Resources.CalculateVolume))
            mainButton.Items.Add(New Ac.Revit.Menu.Command(GetType(SortTrusses).FullName, "Sort Trusses", assemblyPath, GetType(SortTrusses).FullName, My.Resources.Resources.Sort))
            mainButton.Items.Add(New Ac.Revit.Menu.Command(GetType(SortTrussElementsById).FullName, "Sort Structural Framing by ID", assemblyPath, GetType(SortTrussElementsById).FullName, My.Resources.Resources.Sort))
            mainButton.Items.Add(New Ac.Revit.Menu.Command(GetType(SortTrussElementsByMark).FullName, "Sort Structural Framing by Mark", assemblyPath, GetType(SortTrussElementsByMark).FullName, My.Resources.Resources.Sort))
            mainButton.Items.Add(New Ac.Revit.Menu.Command(GetType(SortStrFramingStartToEnd).FullName, "Sort Structural Framing from Start to End", assemblyPath, GetType(SortStrFramingStartToEnd).FullName, My.Resources.Resources.Sort))

            If GLOBAL_SETTINGS.IS_METAL Then
                mainButton.Items.Add(New Ac.Revit.Menu.Command(GetType(CalculateScrews).FullName, "Calculate Number of Screws", assemblyPath, GetType(CalculateScrews).FullName, My.Resources.Resources.icon_16x16_FrameTwoBeams))
            End If


            mainButton.Items.Add(New Ac.Revit.Menu.Separator())
            ' The shop-drawing, assembly and Smart Dimensions commands follow the Enabled = Not
            ' IsEvaluation pattern. Smart Tagging and the tag commands do not set Enabled.
            Dim cmdWorkConfig = New Ac.Revit.Menu.Command(GetType(WorkshopConfig).FullName, "Shop Drawing Configuration", assemblyPath, GetType(WorkshopConfig).FullName, My.Resources.Resources.WorkshopConfig)
            cmdWorkConfig.Enabled = Not IsEvaluation
            mainButton.Items.Add(cmdWorkConfig)

            Dim cmdCreateAsm = New Ac.Revit.Menu.Command(GetType(CreateAssembly).FullName, "Create Assembly from Truss", assemblyPath, GetType(CreateAssembly).FullName, My.Resources.Resources.CreaqteAssembly)
            cmdCreateAsm.Enabled = Not IsEvaluation
            mainButton.Items.Add(cmdCreateAsm)
            Dim cmdUpdateAsm = New Ac.Revit.Menu.Command(GetType(UpdateAssembly).FullName, "Update Truss Assembly", assemblyPath, GetType(UpdateAssembly).FullName, My.Resources.Resources.UpdateAssembly)
            mainButton.Items.Add(cmdUpdateAsm)
            ' Enabled is set after Add here, but the drop-down holds this same object, so the
            ' setting still changes the entry it holds.
            cmdUpdateAsm.Enabled = Not IsEvaluation

            Dim disasembleAsm = New Ac.Revit.Menu.Command(GetType(DisAssembleAssembly).FullName, "Disassemble Assembly", assemblyPath, GetType(DisAssembleAssembly).FullName, My.Resources.Resources.icon_16x16_DisassembleAssembly)
            disasembleAsm.Enabled = Not IsEvaluation
            mainButton.Items.Add(disasembleAsm)

            mainButton.Items.Add(New Ac.Revit.Menu.Separator())
            Dim cmdSmartDem = New Ac.Revit.Menu.Command(GetType(OpenSmartDimensionsMenu).FullName, "Smart Dimensions", assemblyPath, GetType(OpenSmartDimensionsMenu).FullName, My.Resources.Resources.icon_16x16_SmartDimensions)
            cmdSmartDem.Enabled = Not IsEvaluation
            mainButton.Items.Add(cmdSmartDem)

            mainButton.Items.Add(New Ac.Revit.Menu.Separator())
            Dim cmdSmartTag = New Ac.Revit.Menu.Command(GetType(OpenSmartTaggingMenu).FullName, "Smart Tagging", assemblyPath, GetType(OpenSmartTaggingMenu).FullName, My.Resources.Resources.icon_16x16_SmartTagging)

            mainButton.Items.Add(cmdSmartTag)
            mainButton.Items.Add(New Ac.Revit.Menu.Separator())
            mainButton.Items.Add(New Ac.Revit.Menu.Command(GetType(CreateTags).FullName, "Tags Trusses", assemblyPath, GetType(CreateTags).FullName, My.Resources.Resources.Tag2))
            mainButton.Items.Add(New Ac.Revit.Menu.Command(GetType(CreateTagsWebs).FullName, "Tag Selected Truss Webs", assemblyPath, GetType(CreateTagsWebs).FullName, My.Resources.Resources.Tag1))
            mainButton.Items.Add(New Ac.Revit.Menu.Separator())

            mainButton.Items.Add(New Ac.Revit.Menu.Command(GetType(ExportTrussToCNCHowick).FullName, "Export to CNC", assemblyPath, GetType(ExportTrussToCNCHowick).FullName, My.Resources.Resources.icon_16x16_FrameTwoBeams))


            ' The Configurations list is completed last, after the other three. Help and About
            ' therefore sit at its end below a separator, with the update command after them when
            ' present.
            config.Items.Add(New Ac.Revit.Menu.Separator())
            config.Items.Add(New Ac.Revit.Menu.Command(GetType(EHelpWeb).FullName, "E-Help (Web)", assemblyPath, GetType(EHelpWeb).FullName, My.Resources.Resources.icon_16x16_Help))
            ' The label joins 'About ' with the component's display name, so it follows whatever
            ' name the package gives the component.
            config.Items.Add(New Ac.Revit.Menu.Command(GetType(About).FullName, "About " & CurrentComponent.Component.DisplayName, assemblyPath, GetType(About).FullName, My.Resources.Resources.icon_16x16_about1))

            If (IsUpdateAvailable) Then
                ' Added only when the start-up check found an update. Its label comes from
                ' GetUpdateFunctionName, given the package's component count and display name, and
                ' it runs cUpdate, whose UpdateUrl was set earlier.
                config.Items.Add(New Ac.Revit.Menu.Command(GetType(Commands.cUpdate).FullName, Extentions.AppVerCheckUtils.VersionCheck.GetUpdateFunctionName(CurrentPackage.Package.Components.Count, CurrentPackage.Package.DisplayName), assemblyPath, GetType(Commands.cUpdate).FullName, My.Resources.Resources.RecommendedUpdate))
            End If

            ' Unlike AppShortName, this lookup has no Try of its own, so a failure here ends in
            ' the outer Catch and the whole panel is dropped.
            Dim tabName As String = CurrentComponent.Component.Parameters.GetValue("RibbonTabName")
            '' creating ribbon items
            MenuCreator.Create(application, panel, tabName)

        Catch ex As System.Exception
            Ac.Mui.MuiExceptionHandler.HandleException(ex)
        End Try

    End Sub


End Class

End Namespace
