using Autodesk.Revit.DB;

namespace RalteZo.Geometry
{
    /// <summary>
    /// Utilidades para trabajar con instancias de la clase <see cref="Line"/>.
    /// </summary>
    public static class LineUtils
    {
        /// <summary>
        /// Comprueba si dos líneas tienen las mismas coordenadas en sus puntos
        /// finales, en el mismo orden. Dos nulos son iguales; un nulo y una
        /// línea no lo son.
        /// </summary>
        public static bool AreLinesEqual(Line? x, Line? y)
        {
            if (ReferenceEquals(x, y))
                return true;
            if (x is null || y is null)
                return false;

            return CurveUtils.GetEndPoint(x, 0).IsAlmostEqualTo(CurveUtils.GetEndPoint(y, 0)) &&
                   CurveUtils.GetEndPoint(x, 1).IsAlmostEqualTo(CurveUtils.GetEndPoint(y, 1));
        }
    }
}
