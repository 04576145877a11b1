using System.IO;

namespace Ac.Mui;

public static class MuiExceptionHandler
{
    /// <summary>
    /// Appends the exception, with its message and stack trace, to Ac\Exceptions.log in the user's
    /// local application data; never throws.
    /// </summary>
    public static void HandleException(Exception exception)
    {
        try
        {
            var folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Ac");
            Directory.CreateDirectory(folder);
            File.AppendAllText(Path.Combine(folder, "Exceptions.log"), $"{DateTime.Now:yyyy-MM-dd HH:mm:ss} {exception}{Environment.NewLine}{Environment.NewLine}");
        }
        catch
        {
        }
    }
}
