/*
 * Three copy modes, PropertyName, PropertyMatchAttribute and PropertyNameAndMathAttribute,
 * numbered 0 to 2 by default.
 */
namespace RalteZo.Utilities
{
    public enum CopyPropertiesMode
    {
        PropertyName,
        PropertyMatchAttribute,
        PropertyNameAndMathAttribute
    }
}
