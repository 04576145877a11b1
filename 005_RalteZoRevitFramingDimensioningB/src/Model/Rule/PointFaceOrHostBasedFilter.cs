/*
 * Choices for which elements a rule takes: all, face-based, or hosted.
 */
namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;

public enum PointFaceOrHostBasedFilter
{
    All,
    OnlyFaceBased,
    OnlyHosted
}
