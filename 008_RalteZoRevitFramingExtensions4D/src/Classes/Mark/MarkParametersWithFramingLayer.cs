/*
 * Mark parameters that also write the Framing and Framing Layer parameters to an element before
 * the base marking runs.
 */
using RalteZo.Revit.FramingExtensions4D.Classes.Utils;
using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingExtensions4D.Classes.Mark
{
    public class MarkParametersWithFramingLayer : MarkParameters
    {
        public string? Framing {  get; set; }

        public string FramingLayer { get; set; } = "";

        public MarkParametersWithFramingLayer() : base() { }

        /// <summary>
        /// Declared with new, so this runs only when called through this type; through a
        /// MarkParameters reference, only the base Apply runs.
        /// </summary>
        public new void Apply(Element element, bool applyFmWoodGrade = false)
        {
            FramingParameterUtils.SetParameterValue(element, "Framing", Framing);
            FramingParameterUtils.SetParameterValue(element, "Framing Layer", FramingLayer);
            base.Apply(element, applyFmWoodGrade);
        }
    }
}
