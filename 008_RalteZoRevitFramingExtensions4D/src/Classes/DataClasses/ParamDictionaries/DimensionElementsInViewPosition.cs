/*
 * Sides of a main element in a view that dimensions can take.
 */
namespace RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.ParamDictionaries;

public enum DimensionElementsInViewPosition { Front, Back, Sides }
