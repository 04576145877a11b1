/*
 * Tests for ApplicationData's static helpers, which build folder and file names under the per-user
 * application data root, create folders on the way, resolve clashes with existing files by
 * FileExistsAction, read and write XML, check write permission and edit Revit library paths.
 * AppData and Temp come from Part007Test, and the tests treat them as folders that start each test
 * empty. The defaults are a RalteZo product folder with a Tools subfolder, and AppDomain values
 * set through ConfigAppDomain can replace them. Within each test, later asserts depend on files
 * and folders written by earlier steps, so the steps must stay in order.
 */
using Autodesk.Revit.ApplicationServices;
using Autodesk.Revit.UI;
using RalteZo.Utilities.AppDomainUtils;
using Xunit;
using static RalteZo.Utilities.AppDomainUtils.ApplicationData;

namespace RalteZo.Tests.Part007;

/// <summary>
/// Serialized by XmlSerializer under the root element Item; Other has a different root, so reading
/// its file as Item fails.
/// </summary>
public class Item
{
    public string Name { get; set; }
}

public class Other;

public class ApplicationDataTests : Part007Test
{
    [Fact]
    public void PathsLieInTheProductFoldersWhichAreCreated()
    {
        string tools = Path.Combine(AppData, "RalteZo", "Tools");
        Assert.Equal(Path.Combine(AppData, "RalteZo"), GetApplicationData());
        Assert.Equal("RalteZo", GetToolNameFolderName());
        Assert.Equal(tools, GetApplicationDataAndToolFolder());
        Assert.Equal(Path.Combine(AppData, "T4R", "Tool 1"), GetApplicationDataAndToolFolder("T4R", "Tool 1"));
        Assert.Equal(Path.Combine(AppData, "A", "B"), GetFolderPath("A", "B"));
        // GetApplicationDataAndToolFolder creates the folder only when its bool argument is true.
        Assert.False(Directory.Exists(GetApplicationDataAndToolFolder("Tool")));
        Assert.True(Directory.Exists(GetApplicationDataAndToolFolder("Tool", true)));
        // GetFolderInApplicationDataAndToolFolder creates the folder that it returns.
        Assert.Equal(Path.Combine(tools, "F"), GetFolderInApplicationDataAndToolFolder("F"));
        Assert.True(Directory.Exists(Path.Combine(tools, "F")));
        // The backslash makes S a subfolder, which is created, and the colon in the name becomes
        // an underscore, giving Tools/S/a_b.xml.
        Assert.Equal(tools + "/S/a_b.xml", Unix(GetFileName("S\\a:b.xml", false)));
        Assert.True(Directory.Exists(Path.Combine(tools, "S")));
        // GetFileNameInToolsFolder places the file in the product folder RalteZo, one level above
        // Tools.
        Assert.Equal(AppData + "/RalteZo/t.xml", Unix(GetFileNameInToolsFolder("t.xml", false)));

        // GetFileNameInUserLocal puts its subfolders and file under Temp/data, and with Delete it
        // removes a file already at that path.
        string local = Temp + "/data/L/M/f.txt";
        Assert.Equal(local, Unix(GetFileNameInUserLocal("L\\M", "f.txt", FileExistsAction.None)));
        File.WriteAllText(local, "");
        GetFileNameInUserLocal("L\\M", "f.txt", FileExistsAction.Delete);
        Assert.False(File.Exists(local));
        // GetFolderNameInFolder and GetFileNameInFolder resolve against the folder passed in and
        // create the folders they name.
        Assert.Equal(Temp + "/X/Y", Unix(GetFolderNameInFolder("X\\Y", Temp, FileExistsAction.None)));
        Assert.True(Directory.Exists(Temp + "/X/Y"));
        Assert.Equal(Temp + "/G/S/f.txt", Unix(GetFileNameInFolder("S\\f.txt", Temp + "/G", FileExistsAction.None)));
        Assert.True(Directory.Exists(Temp + "/G/S"));
    }

    /// <summary>
    /// Each case starts with both f.xml and f1.xml present. None returns f.xml and leaves it.
    /// Delete and DeleteOrAddIndex return f.xml after removing it. AddIndex skips f1, which is
    /// taken, and returns f2.xml.
    /// </summary>
    [Theory]
    [InlineData(FileExistsAction.None, "f.xml", true)]
    [InlineData(FileExistsAction.Delete, "f.xml", false)]
    [InlineData(FileExistsAction.DeleteOrAddIndex, "f.xml", false)]
    [InlineData(FileExistsAction.AddIndex, "f2.xml", true)]
    public void AnExistingFileIsKeptDeletedOrGivenTheNextFreeIndex(FileExistsAction action, string expected, bool kept)
    {
        string folder = Path.Combine(Temp, "G");
        // The indexed name stays in the file name's own subfolder.
        foreach (string sub in new[] { "", "S" })
        foreach (var (dir, get) in new (string, Func<string>)[]
        {
            (Path.Combine(AppData, "RalteZo", "Tools", sub), () => GetFileName(Path.Combine(sub, "f.xml"), action)),
            (Path.Combine(AppData, "RalteZo", sub), () => GetFileNameInToolsFolder(Path.Combine(sub, "f.xml"), action)),
            (Path.Combine(folder, sub), () => GetFileNameInFolder(Path.Combine(sub, "f.xml"), folder, action)),
            (Path.Combine(folder, sub), () => GetFullPath(folder, Path.Combine(sub, "f.xml"), action)),
        })
        {
            Directory.CreateDirectory(dir);
            File.WriteAllText(Path.Combine(dir, "f.xml"), "");
            File.WriteAllText(Path.Combine(dir, "f1.xml"), "");
            Assert.Equal(Path.Combine(dir, expected), Unix(get()));
            Assert.Equal(kept, File.Exists(Path.Combine(dir, "f.xml")));
        }
    }

    /// <summary>
    /// Product P replaces RalteZo. For file names, the Static folder replaces the sub product when
    /// that is CLT or OAK, or when it or the CLT value is DOCUMENTATION. For example, S with
    /// DOCUMENTATION gives P/Static/f.xml, while the tool folder stays P/S.
    /// </summary>
    [Theory]
    [InlineData("S", "", "S")]
    [InlineData("CLT", "", "Static")]
    [InlineData("OAK", "", "Static")]
    [InlineData("DOCUMENTATION", "", "Static")]
    [InlineData("S", "DOCUMENTATION", "Static")]
    public void AppDomainValuesOverrideTheProductFolders(string subProduct, string subProductClt, string folder)
    {
        ConfigAppDomain.SetValue("ApplicationData_ProductG73", "P");
        ConfigAppDomain.SetValue("ApplicationData_SubProductG73", subProduct);
        ConfigAppDomain.SetValue("ApplicationData_SubProductG73CLT", subProductClt);
        ConfigAppDomain.SetValue("ApplicationData_SubProductG73StaticFolder", "Static");
        Assert.Equal($"{AppData}/P/{folder}/f.xml", Unix(GetFileName("f.xml", false)));
        Assert.Equal(Path.Combine(AppData, "P", subProduct), GetApplicationDataAndToolFolder());
        Assert.Equal(folder == "Static", ConfigAppDomain.IsWoodFramingCltOrSmartDocumentation());
        Assert.Equal(subProduct is "CLT" or "OAK", ConfigAppDomain.IsWoodFramingClt());
        Assert.Equal(subProduct == "DOCUMENTATION" || subProductClt == "DOCUMENTATION", ConfigAppDomain.IsSmartDocumentation());

        // The _HACK value overrides both the Static folder and the sub product, so both calls now
        // resolve to P/H.
        ConfigAppDomain.SetValue("ApplicationData_SubProductG73_HACK", "H");
        Assert.Equal(AppData + "/P/H/f.xml", Unix(GetFileName("f.xml", false)));
        Assert.Equal(Path.Combine(AppData, "P", "H"), GetApplicationDataAndToolFolder());
    }

    [Fact]
    public void XmlFilesAreWrittenReadRenamedCopiedAndDeleted()
    {
        // Without a folder argument, the XML goes to Tools/x.xml.
        SerializeXml(new Item { Name = "a" }, "x.xml");
        Assert.Equal(AppData + "/RalteZo/Tools/x.xml", Unix(GetFilePath("x.xml")));
        Assert.Equal("a", ((Item)DeserializeXml(typeof(Item), "x.xml")).Name);
        RenameFile("x.xml", "y.xml");
        // After the rename, the old name and then the deleted file read back as null instead of
        // throwing.
        Assert.Null(DeserializeXml(typeof(Item), "x.xml"));
        Assert.Equal("a", ((Item)DeserializeXml(typeof(Item), "y.xml", true)).Name);
        DeleteFile("y.xml");
        Assert.Null(DeserializeXml(typeof(Item), "y.xml"));

        // The product and subfolder arguments place the file at P/S/T/z.xml, with the backslash
        // making two folders.
        SerializeXml(new Item { Name = "b" }, "z.xml", "P", "S\\T");
        string path = GetFilePath("z.xml", "P", "S\\T");
        Assert.Equal(AppData + "/P/S/T/z.xml", Unix(path));
        Assert.Equal("b", ((Item)DeserializeXml(typeof(Item), "z.xml", "P", "S\\T")).Name);
        Assert.Null(DeserializeXml(typeof(Item), "none.xml", "P", "S\\T"));
        Assert.Equal("b", ((Item)DeserializeXmlFromPath(typeof(Item), path)).Name);
        Assert.Null(DeserializeXmlFromPath(typeof(Item), path + ".none"));
        // CopyFile2IsolatedStorage returns the path of the copy, or an empty string when the
        // source file is missing.
        string copy = CopyFile2IsolatedStorage(path, "c.xml");
        Assert.Equal("b", ((Item)DeserializeXmlFromPath(typeof(Item), copy)).Name);
        Assert.Equal("", CopyFile2IsolatedStorage(path + ".none", "c.xml"));
        DeleteFileByFullPath(path);
        Assert.False(File.Exists(path));
    }

    /// <summary>
    /// With true as the last argument, a file whose root is Other, or the unclosed &lt;Item&gt;,
    /// reads as null. Without it, the InvalidOperationException from XmlSerializer reaches the
    /// caller.
    /// </summary>
    [Fact]
    public void FilesOfAnotherTypeOrBrokenXmlGiveNullOnlyWhenAsked()
    {
        string other = Path.Combine(AppData, "o.xml");
        SerializeXmlWithPath(new Other(), other);
        Assert.Null(DeserializeXmlFromPath(typeof(Item), other, true));
        Assert.Throws<InvalidOperationException>(() => DeserializeXmlFromPath(typeof(Item), other));
        File.WriteAllText(GetFilePath("bad.xml"), "<Item>");
        Assert.Null(DeserializeXml(typeof(Item), "bad.xml", true));
        Assert.Throws<InvalidOperationException>(() => DeserializeXml(typeof(Item), "bad.xml"));
    }

    [Fact]
    public void SerializeXmlWithPreservedDatesKeepsTheOldFilesTimes()
    {
        string path = Path.Combine(AppData, "d.xml");
        SerializeXmlWithPreservedDates(new Item { Name = "a" }, path);
        // The file times are set back after the first write, so the second write must restore them
        // instead of stamping the current time.
        var old = new DateTime(2020, 1, 2, 3, 4, 5);
        File.SetCreationTime(path, old);
        File.SetLastWriteTime(path, old);
        SerializeXmlWithPreservedDates(new Item { Name = "b" }, path);
        Assert.Equal("b", ((Item)DeserializeXmlFromPath(typeof(Item), path)).Name);
        Assert.Equal(old, File.GetCreationTime(path));
        Assert.Equal(old, File.GetLastWriteTime(path));
        // Only d.xml is left in AppData, so no temporary or backup file stays beside it.
        Assert.Equal([path], Directory.GetFiles(AppData));
    }

    /// <summary>
    /// The check writes test_Permissions.txt, and a folder of that name makes the write fail. As
    /// the asserts show, the check with no argument probes the AppData root while Tools is missing
    /// and Tools once it exists, so the first blocker stops failing once Tools is created.
    /// </summary>
    [Fact]
    public void WritePermissionChecksFailWhereWritingFails()
    {
        string tools = Path.Combine(AppData, "RalteZo", "Tools");
        Assert.True(CheckWritePermissionsInApplicationDataFolder());
        Assert.True(CheckWritePermissionsInApplicationDataFolder(tools));
        Directory.CreateDirectory(Path.Combine(AppData, "test_Permissions.txt"));
        Assert.False(CheckWritePermissionsInApplicationDataFolder());
        Directory.CreateDirectory(tools);
        Assert.True(CheckWritePermissionsInApplicationDataFolder());
        Assert.True(CheckWritePermissionsInApplicationDataFolder(tools));
        Directory.CreateDirectory(Path.Combine(tools, "test_Permissions.txt"));
        Assert.False(CheckWritePermissionsInApplicationDataFolder());
        Assert.False(CheckWritePermissionsInApplicationDataFolder(tools));
    }

    [Fact]
    public void LibraryPathsKeepOneT4BEntryPerName()
    {
        var application = new UIControlledApplication(new ControlledApplication());
        // Lib, T4B Lib and T4R Lib share the name Lib under different prefixes, while Other does
        // not.
        application.ControlledApplication.SetLibraryPaths(new Dictionary<string, string> { ["Lib"] = "a", ["T4B Lib"] = "b", ["T4R Lib"] = "c", ["Other"] = "d" });
        // All three Lib entries are replaced by a single T4B Lib pointing to /lib, and Other is
        // kept.
        SetLibraryPaths(application, "Lib", "/lib");
        Assert.Equal(new Dictionary<string, string> { ["Other"] = "d", ["T4B Lib"] = "/lib" }, application.ControlledApplication.GetLibraryPaths());
        // RemoveFromLibraryPath drops the T4B entry and again leaves Other.
        RemoveFromLibraryPath(application, "Lib");
        Assert.Equal(new Dictionary<string, string> { ["Other"] = "d" }, application.ControlledApplication.GetLibraryPaths());
    }
}
