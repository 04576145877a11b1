/*
 * Holds a Revit family symbol together with a power and a length value, and can format all three
 * as one semicolon-separated text line.
 */
namespace RalteZo.Revit.Extentions.Calculate.Heating
{
    public class RadiatorSymbolInfo
    {
        public Autodesk.Revit.DB.FamilySymbol symbol;
        public double Power;
        public double Length;
        public RadiatorSymbolInfo(Autodesk.Revit.DB.FamilySymbol symbol, double Power, double Length)
        {
            this.symbol = symbol;
            this.Power = Power;
            this.Length = Length;
        }
        /// <summary>
        /// Reads symbol.Id, so symbol must not be null here; Power and Length are formatted with
        /// the current culture.
        /// </summary>
        public override string ToString()
        {
            return "symbolId=" + symbol.Id + ";Power=" + Power.ToString() + ";Length=" + Length.ToString();
        }
    }
}
