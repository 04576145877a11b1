namespace RalteZo.CommonControls.UI;

// 0 means no level has been chosen.
public enum UserProficiencyLevel
{
    Expert = 1
}
