namespace RalteZo.Utilities.FileUtils;

public static class FileNameUtils
{
    /// <summary>The name of a temporary file beside the file.</summary>
    public static string GetFileTempName(string path) => path + ".tmp";
}
