namespace RalteZo.BimCore.Enums;

// 0 means no source has been set.
public enum ParameterSource
{
    Virtual = 1
}
