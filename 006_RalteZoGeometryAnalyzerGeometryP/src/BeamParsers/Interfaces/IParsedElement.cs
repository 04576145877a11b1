/*
 * Empty interface that the cuts precollector takes as its element.
 */
namespace RalteZo.GeometryAnalyzer.GeometryParsers.BeamParsers.Interfaces
{
    public interface IParsedElement
    {
    }
}
