using Autodesk.Revit.DB;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;

namespace RalteZo.Geometry
{
    /// <summary>
    /// Implementa la interefaz <see cref="IEqualityComparer{Line}"/> para 
    /// comparar dos instancias de la clase <see cref="Line"/> en función de
    /// sus coordendas y no de sus referencias.
    /// </summary>
    /// <seealso cref="LineUtils.AreLinesEqual(Line, Line)"/>
    public class LineComparer : IEqualityComparer<Line>
    {
        /// <summary>
        /// Comprueba si tienen las mismas coordenadas las dos instancias de
        /// la clase <see cref="Line"/>
        /// </summary>
        public bool Equals(Line? x, Line? y)
        {
            return LineUtils.AreLinesEqual(x, y);
        }

        /// <summary>
        /// Calcula el código de dispersión de la instancia de la clase
        /// <see cref="Line"/>
        /// </summary>
        public int GetHashCode(Line obj)
        {
            try
            {
                return (CurveUtils.GetEndPoint(obj, 0).ToString() +
                  CurveUtils.GetEndPoint(obj, 1).ToString()).GetHashCode();
            }
            catch
            {
            }
            return obj.GetHashCode();
        }
    }
}
