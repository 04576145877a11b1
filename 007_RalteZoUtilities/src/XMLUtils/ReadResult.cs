/*
 * Two-value read outcome; default(ReadResult) is Success, the zero value.
 */
namespace RalteZo.Utilities.XMLUtils
{
    public enum ReadResult
    {
        Success,
        Failed
    }
}
