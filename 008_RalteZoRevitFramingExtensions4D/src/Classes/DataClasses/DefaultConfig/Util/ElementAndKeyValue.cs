/*
 * Pairs a Revit Element with a KeyValue, set through the primary constructor and held in public
 * fields that can be reassigned.
 */
using Autodesk.Revit.DB;
using RalteZo.ElementExtentions.StorageClasses;

namespace RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.Util;

public class ElementAndKeyValue(Element element, KeyValue keyValue)
{
    public Element Element = element;
    public KeyValue KeyValue = keyValue;
}
