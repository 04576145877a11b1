/*
 * Tab provider for special layout settings. It fixes the tag and a localized caption with a
 * fallback text. It also reuses the SheathingLayout folder and the Sheathing_LayoutTree_Tab2 stem,
 * so its pictures are the same as those of the outer sheathing layout tab.
 */
using RalteZo.Revit.FramingExtensions4D.Classes.Utils;

namespace RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.VM.Tabs.Shared;

/// <summary>
/// Predstavlja tab za podesavanje podeljenih ploca
/// </summary>
public class SplitSettingsTabProvider : MouseMoveChangeImageTabBase
{
    public SplitSettingsTabProvider()
    {
        TAG = "SplitSettingsTab";
        DisplayName = FramingLocalizationUtils.GetString("globalCaptionSpecialLayout", "Special Layout");
        BaseImagePath = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\Images\\Tabs\\SheathingLayout\\";
        BaseImageName = "Sheathing_LayoutTree_Tab2";
        SetDefaultImages();
    }

    public void RefreshTabImages(SheathingConfigurationVM settings)
    {
        
    }
}
