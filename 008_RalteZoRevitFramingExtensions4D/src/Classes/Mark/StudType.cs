/*
 * Roles a framing stud can take; INVALID comes first, so it is the default value.
 */
namespace RalteZo.Revit.FramingExtensions4D.Classes.Mark;

public enum StudType
{
    INVALID,
    TopStud,
    BottomStud,
    VerticalStud,
    NoggingStud,
    HeaderStud,
    TopSupportHeaderStud,
    KingStud,
    TrimmerStud,
    TopTrimmerStud,
    BottomTrimmerStud,
    SillStud,
    TopCrippleStud,
    BottomCripleStud,
    WallEndFEnd
}
