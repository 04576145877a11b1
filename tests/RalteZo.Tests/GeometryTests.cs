/*
 * Tests LineComparer on lines in the z = 0 plane, and CutsPrecollectorEmpty. Two lines compare
 * equal, with equal hash codes, when start matches start and end matches end, so Distinct and
 * HashSet keep just one of them.
 */
using Autodesk.Revit.DB;
using RalteZo.Geometry;
using RalteZo.GeometryAnalyzer.GeometryParsers.CutParsing.Cuts;
using RalteZo.GeometryAnalyzer.Models;
using Xunit;

namespace RalteZo.Tests;

public class GeometryTests
{
    /// <summary>
    /// Line.CreateBound throws when the two points coincide, so every call here passes distinct
    /// points.
    /// </summary>
    private static Line L(double x1, double y1, double x2, double y2) => Line.CreateBound(new XYZ(x1, y1, 0), new XYZ(x2, y2, 0));

    [Fact]
    public void LineComparerKeepsOneOfLinesWithSameEndPoints()
    {
        var comparer = new LineComparer();
        var a = L(0, 0, 1, 1);
        var b = L(0, 0, 1, 1);

        Assert.True(comparer.Equals(a, b));
        Assert.Equal(comparer.GetHashCode(a), comparer.GetHashCode(b));
        Assert.Single(new[] { a, b }.Distinct(comparer));
        Assert.Single(new HashSet<Line>(new[] { a, b }, comparer));
        Assert.False(comparer.Equals(a, L(0, 0, 2, 1)));
    }

    [Fact]
    public void LineComparerTreatsNullsAndReversedLines()
    {
        var comparer = new LineComparer();
        var a = L(0, 0, 1, 1);

        Assert.True(comparer.Equals(null, null));
        Assert.False(comparer.Equals(a, null));
        Assert.False(comparer.Equals(null, a));
        Assert.False(comparer.Equals(a, L(1, 1, 0, 0)));
    }

    [Fact]
    public void CutsPrecollectorEmptyReturnsItsOwnCuts()
    {
        var collector = new CutsPrecollectorEmpty();
        collector.Cuts.Add(new CutInfo());

        // Assert.Same checks identity, so the returned list is the Cuts object itself, even with a
        // null first argument.
        Assert.Same(collector.Cuts, collector.CollectPossibleCuts(null, [new FaceInfo()]));
    }
}
