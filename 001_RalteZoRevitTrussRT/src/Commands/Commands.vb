' The command classes that the ribbon names. What each command does is not part of this code.
Namespace Commands

''' <summary>
''' None of these classes has members here. A ribbon button reaches one through its full type name,
''' for example Commands.About, together with the location of the add-in assembly. Renaming a class,
''' or moving it out of this namespace or assembly, leaves the button pointing at a type that cannot
''' be found.
''' </summary>
Public Class About : End Class
Public Class AutoCopyOnlyTwoTruss : End Class
Public Class AutoCopyTruss : End Class
Public Class CalculateScrews : End Class
Public Class CalculateTrussVolume : End Class
Public Class CopeTruss : End Class
Public Class CopyTruss : End Class
Public Class CreateAssembly : End Class
Public Class CreatePiggybackTruss : End Class
Public Class CreateSectionView : End Class
Public Class CreateTags : End Class
Public Class CreateTagsWebs : End Class
Public Class CreateTrussFromProfile : End Class
Public Class CutTrussEndsB : End Class
Public Class DeleteTrussesByGrid : End Class
Public Class DisAssembleAssembly : End Class
Public Class EHelpWeb : End Class
Public Class ExportTrussToCNCHowick : End Class
Public Class FrameTwoBeamsB : End Class
Public Class FrameTwoBeamsByPickLine : End Class
Public Class GenerateTrussesB : End Class
Public Class Insert3DGridAutomatically : End Class
Public Class Insert3DGridB : End Class
Public Class InsertTruss : End Class
Public Class InsertValleyGridB : End Class
Public Class LoadFloorTrussTypes : End Class
Public Class LoadTrussTypes : End Class
Public Class Modify3DGridB : End Class
Public Class ModifyFloorTrussTypes : End Class
Public Class ModifyTrussReplaceWithNew : End Class
Public Class ModifyTrussTypes : End Class
Public Class OpenSmartDimensionsMenu : End Class
Public Class OpenSmartTaggingMenu : End Class
Public Class ReplaceTrussWithTrussTypeFromOtherTrussType : End Class
Public Class ReplaceTrussWithTrussTypeFromProject : End Class
Public Class SelectIdenticalTrussInSameGroup : End Class
Public Class SelectTrussesByTruss : End Class
Public Class SelectTrussesByTrussGroup : End Class
Public Class SetFloorTrussPossition : End Class
Public Class SortStrFramingStartToEnd : End Class
Public Class SortTrussElementsById : End Class
Public Class SortTrussElementsByMark : End Class
Public Class SortTrusses : End Class
Public Class TrimExtendTruss : End Class
Public Class TrussDatabaseManager : End Class
Public Class TrussDesignSettings : End Class
Public Class TrussMemberMarkConfiguration : End Class
Public Class TrussSystemConfiguration : End Class
Public Class UpdateAssembly : End Class
Public Class UpdateGridFromRoofB : End Class
Public Class UpdateMultiPanelTruss : End Class
Public Class UpdateTrussConnections : End Class
Public Class WorkshopConfig : End Class
Public Class cSelectChords : End Class

''' <summary>The update command; CreateMenu sets where the update is found.</summary>
Public Class cUpdate
    Public Shared UpdateUrl As String = ""
End Class

End Namespace
