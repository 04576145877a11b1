/*
 * Extends the top cripple settings with a start offset and a flag for placing top cripples by a
 * virtual header, and can be built from an existing settings object.
 */
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.Opening.OpeningModel.Configurations;
using RalteZo.Utilities;
using Autodesk.Revit.UI;

namespace RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.OpeningModel.JoinedOpening
{
    public class JoinedCrippleSettings: Opening.OpeningModel.Configurations.TopCrippleSettings
    {  
        public double StartOffset { get; set; }
        public bool TopCripplesPlacingByVirtualHeader { get; set; }
        public JoinedCrippleSettings()
        {
            
        }

        public JoinedCrippleSettings(TopCrippleSettings settings)
        {
            // Reflection copies the given settings' values onto this instance; StartOffset and
            // TopCripplesPlacingByVirtualHeader stay at 0 and false unless that copy sets them.
            ReflectionUtils.CopyBaseClassValuesToDerivedClass(settings,this);
        }
    }
}
