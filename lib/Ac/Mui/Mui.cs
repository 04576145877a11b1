namespace Ac.Mui;

public static class Mui
{
    /// <summary>The culture name ("en", "de", ...) of the user interface.</summary>
    public static string CultureName { get; set; } = "en";
}
