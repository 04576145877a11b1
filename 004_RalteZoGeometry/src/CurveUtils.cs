using Autodesk.Revit.DB;

namespace RalteZo.Geometry
{
    /// <summary>
    /// Utilidades para trabajar con instancias de la clase <see cref="Curve"/>.
    /// </summary>
    public static class CurveUtils
    {
        /// <summary>
        /// Devuelve el punto final indicado (0 inicio, 1 fin) de la curva.
        /// </summary>
        public static XYZ GetEndPoint(Curve curve, int index)
        {
            return curve.GetEndPoint(index);
        }
    }
}
