namespace RalteZo.Revit.FramingExtensions4D.Classes.Framing.Update;

/// <summary>Says whether an opening's curve can be framed.</summary>
public interface IOpeningCurveValidator
{
    bool IsCurveValidForFrame(Autodesk.Revit.DB.Curve c);
}
