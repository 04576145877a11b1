/*
 * Two-value validation outcome; default(ValidationResult) is Success, the zero value.
 */
namespace RalteZo.Utilities.XMLUtils
{
    public enum ValidationResult
    {
        Success,
        Failed
    }
}
