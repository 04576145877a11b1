/*
 * Three regression kinds with explicit values 0, 1 and 2.
 */
namespace RalteZo.Utilities.Regression
{
    public enum RegressionType
    {
        Linear = 0,
        Logarithmic = 1,
        Power = 2
    }
}
