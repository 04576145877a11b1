/*
 * Pairs of opposite view directions, with INVALID for none of them.
 */
namespace RalteZo.Revit.FramingExtensions4D.Classes.WorkShop;

public enum ViewTypeAbstarct
{
    FrontBack,
    LeftRight,
    TopBottom,
    INVALID
}
