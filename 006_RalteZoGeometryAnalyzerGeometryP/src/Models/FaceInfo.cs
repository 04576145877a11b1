/*
 * Empty model type passed in lists to the cuts precollector.
 */
namespace RalteZo.GeometryAnalyzer.Models
{
    public class FaceInfo
    {
    }
}
