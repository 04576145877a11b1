/*
 * Writes the mark, and on request the wood grade, onto the element's parameters named "Mark" and
 * "Wood Grade".
 */
using Autodesk.Revit.DB;
using RalteZo.Revit.FramingExtensions4D.Classes.Utils;

namespace RalteZo.Revit.FramingExtensions4D.Classes.Mark;

/// <summary>The mark values written onto a framing element.</summary>
public class MarkParameters
{
    public string? Mark { get; set; }
    public string? WoodGrade { get; set; }

    public void Apply(Element element, bool applyFmWoodGrade = false)
    {
        FramingParameterUtils.SetParameterValue(element, "Mark", Mark);
        // By default only the mark is written; the wood grade is skipped.
        if (applyFmWoodGrade)
            FramingParameterUtils.SetParameterValue(element, "Wood Grade", WoodGrade);
    }
}
