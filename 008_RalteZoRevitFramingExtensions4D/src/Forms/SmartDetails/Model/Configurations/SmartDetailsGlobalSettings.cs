using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.Model.Configurations;

/// <summary>Which of the detail tools is running.</summary>
public enum SmartDetailsToolType
{
    SmartDetails,
    PointDetails
}

public static class SmartDetailsGlobalSettings
{
    public static SmartDetailsToolType SmartDetailsToolType = SmartDetailsToolType.SmartDetails;

    public static bool IsSmartDetails(this SmartDetailsToolType toolType) => toolType == SmartDetailsToolType.SmartDetails;
}

/// <summary>The document that the detail settings work on.</summary>
public static class DetailSettings
{
    public static Document doc;
}
