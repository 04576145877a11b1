/*
 * Builds paths under the user's roaming application data folder, and in one method the local one,
 * creating any missing folders and settling what to do when the target file already exists. It
 * also wraps XML serialization around those paths. Folder names come from resource defaults that
 * ConfigAppDomain.GetValue can override from app-domain data, so results depend on what was stored
 * there earlier, for example by ConfigAppDomain.InitAppDomain. Most file-name methods follow one
 * pattern: combine the folder and the name, create the folder chain, then apply a FileExistsAction
 * to an existing file. The serialize, deserialize, delete, rename and copy helpers send their
 * names through GetFileName or GetFullPath, so they share that folder and clash handling. The last
 * members edit the library-path dictionary of a Revit application.
 */
using System;
using System.Collections.Generic;
using System.IO;
using RalteZo.Utilities.SerializationUtils;

namespace RalteZo.Utilities.AppDomainUtils
{
    /// <summary>
    /// Static helpers with no fields; every setting is read again from resources and app-domain
    /// data on each call, so a value changed through ConfigAppDomain takes effect on the next call.
    /// </summary>
    public class ApplicationData
    {
        /// <summary>
        /// Gets file name in applicationData + Product folder, folder creation if necessary. Method creates unique name if file name already used.
        /// </summary>
        /// <param name="FileName">File name full path.</param>
        /// <param name="DeleteIfExist">Delete old file from folder.</param>
        /// <returns>File name full path with unique name.</returns>
        public static string GetFileName(string FileName, bool DeleteIfExist)
        {
            // Maps the flag onto FileExistsAction: true deletes an existing file, and false
            // returns that file's path unchanged. Numbered unique names come only from passing
            // AddIndex or DeleteOrAddIndex to the other overload.
            return GetFileName(FileName, DeleteIfExist ? FileExistsAction.Delete : FileExistsAction.None);
        }

        /// <summary>
        /// Gets file name in applicationData + Product folder, folder creation if necessary. Method creates unique name if file name already used.
        /// </summary>
        /// <param name="FileName">File name full path.</param>
        /// <param name="DeleteIfExist">Delete old file from folder.</param>
        /// <returns>File name full path with unique name.</returns>
        public static string GetFileNameInToolsFolder(string FileName, bool DeleteIfExist)
        {
            // Same flag mapping as GetFileName(string, bool), but the file goes to the product
            // folder alone, without the sub-product level.
            return GetFileNameInToolsFolder(FileName, DeleteIfExist ? FileExistsAction.Delete : FileExistsAction.None);
        }

        /// <summary>
        /// Returns AppData\product\subproduct without creating anything. Each GetValue call takes
        /// the previous result as its default, so the later key wins when it is set. With resource
        /// sub product "A", ApplicationData_SubProductG73 set to "B" and the _HACK key unset, the
        /// path ends in product\B; setting the _HACK key to "C" turns it into product\C.
        /// </summary>
        public static string GetApplicationDataAndToolFolder()
        {
            string applicationData = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            string product = Properties.Resources.ApplicationData_ProductG73;
            string subProduct = Properties.Resources.ApplicationData_SubProductG73;
            string productConfigured = ConfigAppDomain.GetValue("ApplicationData_ProductG73", product);
            string subProductConfigured = ConfigAppDomain.GetValue("ApplicationData_SubProductG73", subProduct);
            subProductConfigured = ConfigAppDomain.GetValue("ApplicationData_SubProductG73_HACK", subProductConfigured);
            string newFolder = Path.Combine(productConfigured, subProductConfigured);
            return Path.Combine(applicationData, newFolder);
        }

        /// <summary>
        /// Appends folderName to the product/sub-product folder from the parameterless overload and
        /// creates it by default. Pass false to get the path without touching the disk.
        /// </summary>
        public static string GetFolderInApplicationDataAndToolFolder(string folderName, bool createIfNotExist = true)
        {
            string baseApplicationData = GetApplicationDataAndToolFolder();
            string folderPath = Path.Combine(baseApplicationData, folderName);
            if (createIfNotExist && !InputOutputUtilities.DirectoryExists(folderPath))
                InputOutputUtilities.CreateDirectory(folderPath);
            return folderPath;
        }

        /// <summary>
        /// Unlike the parameterless overload, this one ignores any sub product and puts toolName
        /// directly under the configured product folder. Folder creation is opt-in here, defaulting
        /// to false.
        /// </summary>
        public static string GetApplicationDataAndToolFolder(string toolName, bool createIfNotExist = false)
        {
            string applicationData = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            string product = Properties.Resources.ApplicationData_ProductG73;
            product = ConfigAppDomain.GetValue("ApplicationData_ProductG73",product);
            string newFolder = Path.Combine(product, toolName);
            string outputProductFolder = Path.Combine(applicationData, newFolder);
            if (createIfNotExist && !InputOutputUtilities.DirectoryExists(outputProductFolder))
                InputOutputUtilities.CreateDirectory(outputProductFolder);
            return outputProductFolder;
        }

        public static string GetApplicationDataAndToolFolder(string t4rName, string toolWithVersionName)
        {
            // Joins both names straight under AppData, with no resource or configured values and
            // no folder creation.
            string outputProductFolder = Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), t4rName, toolWithVersionName);
            return outputProductFolder;
        }

        public static string GetApplicationData()
        {
            // Gives AppData plus the configured product folder only; nothing is created.
            string applicationData = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            string product = Properties.Resources.ApplicationData_ProductG73;
            product = ConfigAppDomain.GetValue("ApplicationData_ProductG73", product);
            string outputProductFolder = Path.Combine(applicationData, product);
            return outputProductFolder;
        }

        /// <summary>
        /// Gets file name in applicationData + Product folder, folder creation if necessary. Method creates unique name if file name already used.
        /// </summary>
        /// <param name="FileName">File name full path.</param>
        /// <param name="fileExistsAction"><see cref="FileExistsAction"/></param>
        /// <returns>File name full path with unique name.</returns>
        public static string GetFileName(string FileName, FileExistsAction fileExistsAction)
        {
            // The name passes through StringUtils.PrepareFileName before any path is built, so
            // every later step works on the prepared name, not the caller's raw string.
            FileName = StringUtils.PrepareFileName(FileName);

            string applicationData = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            string product = Properties.Resources.ApplicationData_ProductG73;
            string subProduct = Properties.Resources.ApplicationData_SubProductG73;

            string product_console = ConfigAppDomain.GetValue("ApplicationData_ProductG73", product);
            string subProduct_console = ConfigAppDomain.GetValue("ApplicationData_SubProductG73", subProduct);

            // For CLT, OAK or documentation setups the sub product comes from
            // ApplicationData_SubProductG73StaticFolder instead. Its fallback is the resource
            // value, not the configured ApplicationData_SubProductG73 read just above.
            if (ConfigAppDomain.IsWoodFramingCltOrSmartDocumentation())//CLT, OAK
            {
                subProduct_console = ConfigAppDomain.GetValue("ApplicationData_SubProductG73StaticFolder", subProduct);
            }
            // The _HACK key is read last, so whenever it is set it overrides whichever sub product
            // was chosen above.
            subProduct_console = ConfigAppDomain.GetValue("ApplicationData_SubProductG73_HACK", subProduct_console);
            string newFolder = Path.Combine(product_console, subProduct_console);


            // Any subfolder inside FileName moves into the folder part here. For FileName
            // "logs\run.xml", outputFileName becomes "run.xml" and newFolder becomes
            // product\subproduct\logs, so that extra level is created below as well.
            string output = Path.Combine(newFolder, FileName);
            string outputFileName = Path.GetFileName(output);
            newFolder = Path.GetDirectoryName(output);

            string outputProductFolder = Path.Combine(applicationData, newFolder);
            if (!Directory.Exists(outputProductFolder))
            {
                // Walks newFolder one backslash-separated segment at a time from the AppData root,
                // creating each level that is missing.
                string[] folders = newFolder.Split('\\');
                string currentPath = applicationData;
                for (int i = 0; i < folders.Length; i++)
                {
                    currentPath = Path.Combine(currentPath, folders[i]);
                    if (!Directory.Exists(currentPath))
                        Directory.CreateDirectory(currentPath);
                }
            }                
            
            // Joins with a literal backslash, so the returned path always uses the Windows
            // separator.
            string outputFinal = outputProductFolder + @"\" + outputFileName;

            // With FileExistsAction.None, or when no file exists yet, this path is returned as is.
            if (File.Exists(outputFinal))
            {
                if (fileExistsAction == FileExistsAction.Delete)
                {
                    InputOutputUtilities.DeleteFile(outputFinal);
                }
                else if (fileExistsAction == FileExistsAction.DeleteOrAddIndex)
                {
                    // DeleteOrAddIndex first tries to remove the file so the original name can be
                    // reused. Only if File.Delete throws, for example because the file is held
                    // open, does it fall back to numbered names.
                    try
                    {
                        File.Delete(outputFinal);
                    }
                    catch (Exception ex)
                    {
                        int i = 1;
                        do
                        {
                            // Inserts a counter before the extension and probes until a free name
                            // turns up. With run.xml and run1.xml both present, the loop tries
                            // run1.xml, then run2.xml, and returns run2.xml.
                            string outputNewFileName = Path.GetFileNameWithoutExtension(FileName) + i.ToString() +
                                                       Path.GetExtension(FileName);
                            outputFinal = Path.Combine(outputProductFolder, outputNewFileName);
                            i++;
                        } while (File.Exists(outputFinal));
                    }
                }
                else if (fileExistsAction == FileExistsAction.AddIndex)
                {
                    // AddIndex never deletes. It returns the first numbered name, starting at 1,
                    // that did not exist when checked; the file itself is not created here.
                    int i = 1;
                    do
                    {
                        string outputNewFileName = Path.GetFileNameWithoutExtension(FileName) + i.ToString() +
                                                   Path.GetExtension(FileName);
                        outputFinal = Path.Combine(outputProductFolder, outputNewFileName);
                        i++;
                    } while (File.Exists(outputFinal));
                }
            }
            return outputFinal;
        }

        public static string GetFileNameInUserLocal(string Folder, string FileName,FileExistsAction fileExistsAction)
        {
            // Roots the folder at LocalApplicationData rather than the roaming folder and uses
            // Folder as given, with no configured product name.
            string applicationData = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);

            string outputProductFolder = Path.Combine(applicationData, Folder);
            if (!Directory.Exists(outputProductFolder))
            {
                // Creates each missing level of Folder in turn below the LocalApplicationData
                // root.
                string[] folders = Folder.Split('\\');
                string currentPath = applicationData;
                for (int i = 0; i < folders.Length; i++)
                {
                    currentPath += @"\" + folders[i];
                    if (!Directory.Exists(currentPath))
                        Directory.CreateDirectory(currentPath);
                }
            }

            string outputFinal = Path.Combine(outputProductFolder, FileName);
            // Only Delete is acted on. Any other action returns the existing file's path
            // unchanged, with no numbering.
            if (File.Exists(outputFinal) && fileExistsAction == FileExistsAction.Delete)
            {
                InputOutputUtilities.DeleteFile(outputFinal);
            }            
            return outputFinal;
        }

        public static string GetFileNameInFolder(string FileName, string Folder,FileExistsAction fileExistsAction)
        {
            // Folder is used as an absolute base, not placed under AppData.
            string outputProductFolder = Folder;
                
            if (!Directory.Exists(outputProductFolder))
            {
                // An empty Folder skips Directory.CreateDirectory, which throws on an empty
                // string. Folder and the subfolders named in FileName are created only when Folder
                // does not exist yet.
                if (!string.IsNullOrEmpty(Folder))
                    Directory.CreateDirectory(Folder);
                string[] folders = FileName.Split('\\');
                string currentPath = Folder;
                // Stops one segment short because the last segment of FileName is the file, not a
                // folder.
                for (int i = 0; i < folders.Length - 1; i++)
                {
                    currentPath += @"\" + folders[i];
                    if (!Directory.Exists(currentPath))
                        Directory.CreateDirectory(currentPath);
                }
            }                

            string outputFinal = outputProductFolder + @"\" + FileName;

            if (File.Exists(outputFinal))
            {
                if (fileExistsAction == FileExistsAction.Delete)
                {
                    InputOutputUtilities.DeleteFile(outputFinal);
                }
                else if (fileExistsAction == FileExistsAction.DeleteOrAddIndex)
                {
                    try
                    {
                        File.Delete(outputFinal);
                    }
                    catch (Exception ex)
                    {
                        int i = 1;
                        do
                        {
                            string outputNewFileName = Path.GetFileNameWithoutExtension(FileName) + i.ToString() +
                                                       Path.GetExtension(FileName);
                            // Numbered names keep FileName's subfolder. For "sub\a.txt" under
                            // Folder F, the candidates are F\sub\a1.txt, F\sub\a2.txt and so on.
                            outputFinal = Path.Combine(Folder, Path.GetDirectoryName(FileName), outputNewFileName);
                            i++;
                        } while (File.Exists(outputFinal));
                    }
                }
                else if (fileExistsAction == FileExistsAction.AddIndex)
                {
                    int i = 1;
                    do
                    {
                        string outputNewFileName = Path.GetFileNameWithoutExtension(FileName) + i.ToString() +
                                                   Path.GetExtension(FileName);
                        outputFinal = Path.Combine(Folder, Path.GetDirectoryName(FileName), outputNewFileName);
                        i++;
                    } while (File.Exists(outputFinal));
                }
            }
            return outputFinal;
        }

        public static string GetToolNameFolderName()
        {
            // Returns only the product folder name: the configured value, or the resource value
            // when none is stored.
            string product = Properties.Resources.ApplicationData_ProductG73;
            return ConfigAppDomain.GetValue("ApplicationData_ProductG73", product);            
        }

        public static string GetFolderNameInFolder(
            string FolderName, 
            string Folder, 
            FileExistsAction fileExistsAction)
        {
            // Returns Folder\FolderName, creating each missing level of FolderName under Folder
            // one at a time.
            string outputProductFolder = Path.Combine(Folder, FolderName);

            if (!Directory.Exists(outputProductFolder))
            {
                string[] folders = FolderName.Split('\\');
                string currentPath = Folder;
                for (int i = 0; i < folders.Length; i++)
                {
                    currentPath += @"\" + folders[i];
                    if (!Directory.Exists(currentPath))
                        Directory.CreateDirectory(currentPath);
                }
            }
            return outputProductFolder;
        }
        public static string GetFileNameInToolsFolder(string FileName, FileExistsAction fileExistsAction)
        {
            // Like GetFileName, but the base is AppData plus the configured product only: there is
            // no sub-product level and no PrepareFileName step.
            string appData = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            string product = Properties.Resources.ApplicationData_ProductG73;

            string appDataProd = ConfigAppDomain.GetValue("ApplicationData_ProductG73", product);

            string outputProductFolder = Path.Combine(appData, appDataProd);
            // Only the product chain is created. A subfolder inside FileName is not created here,
            // although numbered names below keep it.
            if (!Directory.Exists(outputProductFolder))
            {
                string[] folders = appDataProd.Split('\\');
                string currentPath = appData;
                for (int i = 0; i < folders.Length; i++)
                {
                    currentPath += @"\" + folders[i];
                    if (!Directory.Exists(currentPath))
                        Directory.CreateDirectory(currentPath);
                }
            }

            string outputFinal = outputProductFolder + @"\" + FileName;

            if (File.Exists(outputFinal))
            {
                if (fileExistsAction == FileExistsAction.Delete)
                {
                    InputOutputUtilities.DeleteFile(outputFinal);
                }
                else if (fileExistsAction == FileExistsAction.DeleteOrAddIndex)
                {
                    try
                    {
                        File.Delete(outputFinal);
                    }
                    catch (Exception ex)
                    {
                        int i = 1;
                        do
                        {
                            // Counter naming as in GetFileName, but rooted at the product folder
                            // and keeping FileName's own subfolder in the candidate path.
                            string outputNewFileName = Path.GetFileNameWithoutExtension(FileName) + i +
                                                       Path.GetExtension(FileName);
                            outputFinal = Path.Combine(outputProductFolder, Path.GetDirectoryName(FileName), outputNewFileName);
                            i++;
                        } while (File.Exists(outputFinal));
                    }
                }
                else if (fileExistsAction == FileExistsAction.AddIndex)
                {
                    int i = 1;
                    do
                    {
                        string outputNewFileName = Path.GetFileNameWithoutExtension(FileName) + i +
                                                   Path.GetExtension(FileName);
                        outputFinal = Path.Combine(outputProductFolder, Path.GetDirectoryName(FileName), outputNewFileName);
                        i++;
                    } while (File.Exists(outputFinal));
                }
            }
            return outputFinal;
        }

        public static void SerializeXml(object oSerializationObject, string sFileName)
        {
            // GetFileName with true deletes any existing file while resolving, so the serializer
            // always writes to a fresh path under the product/sub-product folder.
            string resultPath = GetFileName(sFileName, true);
            Serializer.SerializeXml(oSerializationObject, resultPath);
        }

        public static void SerializeXml(object oSerializationObject, string sFileName,
            string productFolder, string subProductFolder)
        {
            // Uses the caller's product and sub-product folder names instead of the configured
            // ones.
            string folderRelative = Path.Combine(productFolder, subProductFolder);
            string appDataRootFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            string folder = Path.Combine(appDataRootFolder, folderRelative);


            // Creates the chain under AppData level by level, since Serializer writes into this
            // folder next.
            if (!Directory.Exists(folder))
            {
                string[] folders = folderRelative.Split('\\');
                string currentPath = appDataRootFolder;
                for (int i = 0; i < folders.Length; i++)
                {
                    currentPath += @"\" + folders[i];
                    if (!Directory.Exists(currentPath))
                        Directory.CreateDirectory(currentPath);
                }
            }
            
            // Delete clears any existing file before the serializer writes to the same name.
            string resultPath = GetFullPath(folder, sFileName, FileExistsAction.Delete);
            
            Serializer.SerializeXml(oSerializationObject, resultPath);
        }

        public static void DeleteFile(string sFileName)
        {
            // GetFileName with true already deletes an existing file while resolving the path. The
            // outer InputOutputUtilities.DeleteFile call then receives that resolved path.
            InputOutputUtilities.DeleteFile(GetFileName(sFileName, true));
        }


        public static object DeserializeXml(Type oSerializationClass, string sFileName)
        {
            // Resolving with false creates the folder chain as a side effect but leaves any
            // existing file in place. A missing file yields null rather than an exception.
            string path = GetFileName(sFileName, false);

            if (File.Exists(path))
                return Serializer.DeserializeXml(oSerializationClass, path);
            return null;
        }

        public static object DeserializeXml(Type oSerializationClass, string sFileName, 
            string productFolder, string subProductFolder)
        {
            // Uses the caller's folder names. No folders are created, and None leaves the path
            // unchanged, so this overload only reads.
            string folderRelative = Path.Combine(productFolder, subProductFolder);

            string appDataRootFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            string folder = Path.Combine(appDataRootFolder, folderRelative);
            string path = GetFullPath(folder, sFileName, FileExistsAction.None);


            if (File.Exists(path))
                return Serializer.DeserializeXml(oSerializationClass, path);
            return null;
        }

        public static string GetFilePath(string sFileName,
            string productFolder, string subProductFolder)
        {
            // Computes the path only; nothing is created or deleted.
            string folderRelative = Path.Combine(productFolder, subProductFolder);

            string appDataRootFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            string folder = Path.Combine(appDataRootFolder, folderRelative);
            string path = GetFullPath(folder, sFileName, FileExistsAction.None);
            
            return path;
        }

        /// <summary>
        /// Tells the path builders what to do when the target file already exists. None returns its
        /// path, Delete removes it, AddIndex picks the first free numbered name, and
        /// DeleteOrAddIndex deletes and numbers only if deleting throws.
        /// </summary>
        public enum FileExistsAction
        {
            None = 0,
            Delete,
            DeleteOrAddIndex,
            AddIndex,
        }

        public static string GetFullPath(string folder, string FileName,FileExistsAction fileExistsAction)
        {
            // Does no folder creation. folder is joined to FileName with a backslash, so with None
            // the result is always folder\FileName.
            string outputFinal = folder + @"\" + FileName;

            if (File.Exists(outputFinal))
            {
                if (fileExistsAction == FileExistsAction.Delete)
                {
                    InputOutputUtilities.DeleteFile(outputFinal);
                }
                else if (fileExistsAction == FileExistsAction.DeleteOrAddIndex)
                {
                    try
                    {
                        File.Delete(outputFinal);
                    }
                    catch (Exception ex)
                    {
                        int i = 1;
                        do
                        {
                            string outputNewFileName = Path.GetFileNameWithoutExtension(FileName) + i.ToString() +
                                                       Path.GetExtension(FileName);
                            // Candidates keep FileName's subfolder under folder. For "a.xml" with
                            // a.xml and a1.xml present, the result is folder\a2.xml.
                            outputFinal = Path.Combine(folder, Path.GetDirectoryName(FileName), outputNewFileName);
                            i++;
                        } while (File.Exists(outputFinal));
                    }
                }
                else if (fileExistsAction == FileExistsAction.AddIndex)
                {
                    int i = 1;
                    do
                    {
                        string outputNewFileName = Path.GetFileNameWithoutExtension(FileName) + i.ToString() +
                                                   Path.GetExtension(FileName);
                        outputFinal = Path.Combine(folder, Path.GetDirectoryName(FileName), outputNewFileName);
                        i++;
                    } while (File.Exists(outputFinal));
                }
            }
            return outputFinal;
        }

        public static bool CheckWritePermissionsInApplicationDataFolder()
        {
            string applicationData = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);

            // Reads only the resource product and sub-product values; the app-domain overrides
            // that GetFileName applies are not consulted here.
            string product = Properties.Resources.ApplicationData_ProductG73;
            string subProduct = Properties.Resources.ApplicationData_SubProductG73;
            string newFolder = Path.Combine(product, subProduct);

            string outputProductFolder = Path.Combine(applicationData, newFolder);
            string testFileName = outputProductFolder + @"\" + "test_Permissions.txt";

            // Tests access by creating, writing and deleting a probe file. If the product folder
            // does not exist yet, the AppData root itself is tested instead.
            if (Directory.Exists(outputProductFolder))
            {
                try
                {
                    // FileMode.Create overwrites a probe file left behind by an earlier run
                    // instead of failing on it.
                    using (TextWriter writer = new StreamWriter(new FileStream(testFileName, FileMode.Create)))
                    {
                        writer.WriteLine("some text");
                    }
                    File.Delete(testFileName);
                }
                catch (UnauthorizedAccessException)
                {
                    return false;
                }
                catch
                {
                    // Any other failure, such as an IO error, also makes the method return false.
                    return false;
                }
            }
            else
            {
                testFileName = applicationData + @"\" + "test_Permissions.txt";
                try
                {
                    using (TextWriter writer = new StreamWriter(new FileStream(testFileName, FileMode.Create)))
                    {
                        writer.WriteLine("sometext");
                    }
                    File.Delete(testFileName);
                }
                catch (UnauthorizedAccessException)
                {
                    return false;
                }
                catch  
                {
                    return false;
                }
            }
            return true;
        }

        public static bool CheckWritePermissionsInApplicationDataFolder(string folder)
        {
            // Probes only a folder that exists; a missing folder returns true without any test.
            string testFileName = folder + @"\" + "test_Permissions.txt";
            if (Directory.Exists(folder))
            {
                try
                {
                    using (TextWriter writer = new StreamWriter(new FileStream(testFileName, FileMode.Create)))
                    {
                        writer.WriteLine("some text");
                    }
                    File.Delete(testFileName);
                }
                catch (UnauthorizedAccessException)
                {
                    return false;
                }
                catch (Exception ex)
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Provides Deserialization of an xml formatted file
        /// </summary>
        /// <param name="oSerializationClass"> Class to use as a template for
        /// deserialization</param>
        /// <param name="sFileName">Filename to open and deserialize</param>
        /// <returns>object of oSerializationClass type</returns>
        public static object DeserializeXml(Type oSerializationClass, string sFileName, bool catchExceptions)
        {
            // When catchExceptions is false the exception filter does not match, so errors from
            // path building or deserialization reach the caller unchanged. When it is true they
            // become null.
            try
            {
                string path = GetFileName(sFileName, false);
                if (File.Exists(path))
                    return Serializer.DeserializeXml(oSerializationClass, path);
                return null;
            }
            catch( Exception ex) when (catchExceptions)
            {
                return null;
            }
        }

        public static object DeserializeXmlFromPath(Type oSerializationClass, string fullPath, bool useCanDeserializeToCheck = false)
        {
            // Takes an absolute path with no AppData resolution. The serializer's third argument
            // is fixed at false, and useCanDeserializeToCheck is passed straight through.
            if (File.Exists(fullPath))
                return Serializer.DeserializeXml(oSerializationClass, fullPath,false, useCanDeserializeToCheck);
            return null;
        }

        public static string GetFilePath(string sFileName)
        {
            // Resolves the same way as GetFileName with false: the folders are created and an
            // existing file is kept.
            return GetFileName(sFileName,false);
        }
        /// <summary>
        /// Allows renaming using isolated storage
        /// </summary>
        /// <param name="pathOld">Old file location Absolute path</param>
        /// <param name="pathNew">new File name</param>
        public static void RenameFile(string pathOld, string pathNew)
        {
            // The target is resolved with deletion first because File.Copy without an overwrite
            // flag throws when the destination exists.
            string pathOldReal = ApplicationData.GetFileName(pathOld, false);
            string pathNewReal = ApplicationData.GetFileName(pathNew, true);
            // The source is deleted only after the copy returns, so a failed copy leaves the old
            // file in place.
            File.Copy(pathOldReal, pathNewReal); File.Delete(pathOldReal);
        }

        public static void SerializeXmlWithPath(object oSerializationObject, string fullPath)
        {
            Serializer.SerializeXml(oSerializationObject, fullPath);            
        }

        public static void SerializeXmlWithPreservedDates(object oSerializationObject, string fullPath)
        {
            // When the file already exists, its dates are kept. The object is written to a
            // temporary name, the temp file gets the original creation and last-write times, then
            // it is copied over fullPath and removed.
            if (File.Exists(fullPath))
            {
                try
                {
                    string tpmFileName = FileUtils.FileNameUtils.GetFileTempName(fullPath);
                    DateTime lastWriteTime = FileUtils.FileInfoUtils.GetLastWriteTime(fullPath);
                    DateTime creationDate = FileUtils.FileInfoUtils.GetCreationTime(fullPath);

                    Serializer.SerializeXml(oSerializationObject, tpmFileName);

                    FileUtils.FileInfoUtils.SetCreationTime(tpmFileName, creationDate);
                    FileUtils.FileInfoUtils.SetLastWriteTime(tpmFileName, lastWriteTime);

                    InputOutputUtilities.CopyFile(tpmFileName, fullPath);
                    InputOutputUtilities.DeleteFile(tpmFileName);
                }
                catch
                {
                    // Any failure in the date-keeping path falls back to writing fullPath
                    // directly, so the content is still saved but without the date handling.
                    Serializer.SerializeXml(oSerializationObject, fullPath);
                }
            }
            else
            {
                Serializer.SerializeXml(oSerializationObject, fullPath);
            }
        }

        public static string GetFolderPath(string productFolder, string subProductFolder)
        {
            string folderRelative = Path.Combine(productFolder, subProductFolder);
            // Computes the folder path only; nothing is created.
            return Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), folderRelative);
        }

        public static void DeleteFileByFullPath(string fullPath)
        {
            try
            {
                // Errors from File.Delete are swallowed, so callers get no signal if the file
                // remains.
                File.Delete(fullPath);
            } 
            catch (Exception ex)
            {
            }
        }

        public static string CopyFile2IsolatedStorage(string sourceFullFileName, string destinationFileName)
        {
            // Deletes any existing destination first so File.Copy can succeed.
            string outputFile = GetFileName(destinationFileName, true);
            try
            {
                File.Copy(sourceFullFileName, outputFile);
                return outputFile;
            }
            catch
            {
                // Returns an empty string on any failure instead of throwing, so callers must
                // check the result before using it as a path.
                return string.Empty;
            }
        }

        public static void SetLibraryPaths(Autodesk.Revit.UI.UIControlledApplication application,string displayName, string libraryPath)
        {
            // First removes entries under displayName and its "T4B " and "T4R " prefixed forms,
            // then reads the dictionary again and registers the path under the "T4B " key.
            RemoveFromLibraryPath(application, displayName);

            IDictionary<string, string> librarayPaths = application.ControlledApplication.GetLibraryPaths();

            displayName = "T4B " + displayName;
            foreach (var kvp in librarayPaths)
            {
                
                // If the key is present with the same path, nothing is written back; with a
                // different path, the entry is replaced. Returning right after the change stops
                // the foreach before it advances over the modified dictionary.
                if (kvp.Key.Equals(displayName))
                {
                    if (!kvp.Value.Equals(libraryPath))
                    {
                        librarayPaths.Remove(kvp);
                        librarayPaths.Add(displayName, libraryPath);

                        application.ControlledApplication.SetLibraryPaths(librarayPaths);
                    }
                    return;
                }
            }

            // Key not found: add it and write the whole dictionary back in one SetLibraryPaths
            // call.
            librarayPaths.Add(displayName, libraryPath);

            application.ControlledApplication.SetLibraryPaths(librarayPaths);
        }

        public static void RemoveLibraryPath(Autodesk.Revit.UI.UIControlledApplication application,string displayName, string libraryPath)
        {
        }

        public static void RemoveFromLibraryPath(Autodesk.Revit.UI.UIControlledApplication application, string displayName)
        {
            try
            {
                IDictionary<string, string> librarayPaths = application.ControlledApplication.GetLibraryPaths();
                string t4bPath = "T4B " + displayName;
                bool isUpdated = false;

                // Checks the bare name and both prefixed forms.
                if (librarayPaths.ContainsKey(displayName))
                {
                    librarayPaths.Remove(displayName);
                    isUpdated = true;
                }
                if (librarayPaths.ContainsKey(t4bPath))
                {
                    librarayPaths.Remove(t4bPath);
                    isUpdated = true;
                }

                t4bPath = "T4R " + displayName;
                if (librarayPaths.ContainsKey(t4bPath))
                {
                    librarayPaths.Remove(t4bPath);
                    isUpdated = true;
                }
                // SetLibraryPaths is called only if at least one entry was removed; any exception
                // in this method is swallowed.
                if (isUpdated)
                {
                    application.ControlledApplication.SetLibraryPaths(librarayPaths);
                }
            }
            catch
            {
            }
        }
    }
}
