namespace RalteZo.Utilities;

public static class StringUtils
{
    private static readonly char[] InvalidNameChars = "\"<>|:*?".ToCharArray();

    /// <summary>Replaces the characters that a file name may not hold by '_' in the name part; the folders are kept.</summary>
    public static string PrepareFileName(string fileName)
    {
        int start = fileName.LastIndexOfAny(['\\', '/']) + 1;
        char[] chars = fileName.ToCharArray();
        for (int i = start; i < chars.Length; i++)
            if (chars[i] < ' ' || Array.IndexOf(InvalidNameChars, chars[i]) >= 0)
                chars[i] = '_';
        return new string(chars);
    }
}
