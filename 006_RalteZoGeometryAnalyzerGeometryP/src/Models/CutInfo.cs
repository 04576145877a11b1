/*
 * Empty model type that cuts precollectors return in their lists.
 */
namespace RalteZo.GeometryAnalyzer.Models
{
    public class CutInfo
    {
    }
}
