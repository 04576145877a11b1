/*
 * Implements ICutsPrecollector without inspecting any geometry and hands back whatever the Cuts
 * property holds.
 */
using RalteZo.GeometryAnalyzer.GeometryParsers.BeamParsers.Interfaces;
using RalteZo.GeometryAnalyzer.Models;
using System.Collections.Generic;

namespace RalteZo.GeometryAnalyzer.GeometryParsers.CutParsing.Cuts
{
    public class CutsPrecollectorEmpty : ICutsPrecollector
    {
        public List<CutInfo> Cuts { get; set; } = new List<CutInfo>();

        public List<CutInfo> CollectPossibleCuts(IParsedElement parsedElement, List<FaceInfo> allFacesCur)
        {
            // Both arguments are ignored; each call returns the same list instance, which is empty
            // by default.
            return Cuts;
        }
    }
}
