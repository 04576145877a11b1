/*
 * Two tab providers for additional opening offsets, one for inner and one for outer sheathing.
 * Both share the AdditionalOpeningOffsetTab tag and the SheathingLayout image folder. Each sets
 * its caption from a localization key with an empty second argument and then builds its default
 * images.
 */
using RalteZo.Revit.FramingExtensions4D.Classes;
using RalteZo.Revit.FramingExtensions4D.Classes.Utils;

namespace RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.VM.Tabs.Layout;

public class AdditionalOpeningOffsetInnerTabProvider : MouseMoveChangeImageTabBase
{
    public AdditionalOpeningOffsetInnerTabProvider()
    {
        TAG = "AdditionalOpeningOffsetTab";
        DisplayName = FramingLocalizationUtils.GetString("globalCaptionInnerSheating", "");
        BaseImagePath = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\Images\\Tabs\\SheathingLayout\\";
        BaseImageName = "Sheathing_LayoutTree_Tab1";
        SetDefaultImages();
    }

    public void RefreshTabImages(SheathingConfigurationVM settings)
    {
        
    }
}

/// <summary>
/// Differs from the inner variant only in its caption key and in the Sheathing_LayoutTree_Tab2
/// stem, so the two tabs can be told apart by their text and pictures but not by their tag.
/// </summary>
public class AdditionalOpeningOffsetOutterTabProvider : MouseMoveChangeImageTabBase
{
    public AdditionalOpeningOffsetOutterTabProvider()
    {
        TAG = "AdditionalOpeningOffsetTab";
        DisplayName = FramingLocalizationUtils.GetString("globalCaptionOuterSheating", "");
        BaseImagePath = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\Images\\Tabs\\SheathingLayout\\";
        BaseImageName = "Sheathing_LayoutTree_Tab2";
        SetDefaultImages();
    }

    public void RefreshTabImages(SheathingConfigurationVM settings)
    {
        
    }
}
