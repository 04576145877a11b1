namespace RalteZo.Utilities;

public static class InputOutputUtilities
{
    public static bool DirectoryExists(string path) => Directory.Exists(path);

    public static void CreateDirectory(string path) => Directory.CreateDirectory(path);

    public static void DeleteFile(string path) => File.Delete(path);

    /// <summary>Copies the file over the target, which gets the source's creation and last-write times.</summary>
    public static void CopyFile(string source, string target)
    {
        File.Copy(source, target, true);
        File.SetCreationTime(target, File.GetCreationTime(source));
        File.SetLastWriteTime(target, File.GetLastWriteTime(source));
    }
}
