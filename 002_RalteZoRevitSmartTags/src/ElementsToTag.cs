/*
 * Bundles one view, the elements or linked elements to tag there, and their tagging settings.
 */
using System.Collections.Generic;
using Autodesk.Revit.DB;
using RalteZo.Revit.FramingDimensioning.BusinessLogic.Factories.Helpers;
using RalteZo.Revit.FramingExtensions4D.Classes.WorkShop.SmartTags;

namespace RalteZo.Revit.SmartTags;

class ElementsToTag
{
    /// <summary>
    /// Nothing is validated here, so each property stays null until it is set.
    /// </summary>
    public View View { get; set; }

    public List<ElementOrLinkedElement> ElementsComb { get; set; }


    public TaggingConfiguration TagConfig { get; set; }
}
