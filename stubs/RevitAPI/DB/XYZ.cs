// Stand-in for Revit's API (not Revit): a point or vector with the members the project calls.
namespace Autodesk.Revit.DB;

public class XYZ
{
    public XYZ(double x, double y, double z)
    {
        X = x;
        Y = y;
        Z = z;
    }

    public double X { get; }
    public double Y { get; }
    public double Z { get; }

    public static XYZ Zero { get; } = new XYZ(0, 0, 0);

    public bool IsAlmostEqualTo(XYZ source) => IsAlmostEqualTo(source, 1e-9);

    public bool IsAlmostEqualTo(XYZ source, double tolerance) =>
        Math.Abs(X - source.X) <= tolerance && Math.Abs(Y - source.Y) <= tolerance && Math.Abs(Z - source.Z) <= tolerance;

    public double DistanceTo(XYZ source) => (this - source).GetLength();

    public double GetLength() => Math.Sqrt(X * X + Y * Y + Z * Z);

    public XYZ Normalize()
    {
        var length = GetLength();
        return length == 0 ? Zero : new XYZ(X / length, Y / length, Z / length);
    }

    public double DotProduct(XYZ source) => X * source.X + Y * source.Y + Z * source.Z;

    public static XYZ operator +(XYZ left, XYZ right) => new XYZ(left.X + right.X, left.Y + right.Y, left.Z + right.Z);

    public static XYZ operator -(XYZ left, XYZ right) => new XYZ(left.X - right.X, left.Y - right.Y, left.Z - right.Z);

    public static XYZ operator *(XYZ left, double value) => new XYZ(left.X * value, left.Y * value, left.Z * value);

    public override string ToString() =>
        string.Format(System.Globalization.CultureInfo.InvariantCulture, "({0:F9}, {1:F9}, {2:F9})", X, Y, Z);
}
