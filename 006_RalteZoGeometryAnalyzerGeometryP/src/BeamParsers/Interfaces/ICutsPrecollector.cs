/*
 * Contract for gathering the possible cuts of a parsed element from a list of faces.
 */
using RalteZo.GeometryAnalyzer.Models;
using System.Collections.Generic;

namespace RalteZo.GeometryAnalyzer.GeometryParsers.BeamParsers.Interfaces
{
    public interface ICutsPrecollector
    {
        List<CutInfo> CollectPossibleCuts(IParsedElement parsedElement, List<FaceInfo> allFacesCur);
    }
}
