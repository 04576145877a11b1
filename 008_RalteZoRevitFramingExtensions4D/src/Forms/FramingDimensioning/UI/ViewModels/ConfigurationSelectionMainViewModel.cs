/*
 * Dialog view model with only the close and notify behaviour of its base.
 */
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Base;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.ViewModels;

public class ConfigurationSelectionMainViewModel : ViewModelBaseForDetails
{
}
