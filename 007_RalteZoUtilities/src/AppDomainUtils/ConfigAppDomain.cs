/*
 * Keeps string settings in named data slots of the current AppDomain, so every part of the program
 * in that domain reads the same values without passing them around. SetValue and GetValue are the
 * only members that touch AppDomain data. Every other member is a getter or setter for one key, or
 * a check built on those reads. InitAppDomain stores the language, help link and
 * product/sub-product names that ApplicationData later uses to build folder paths, so it needs to
 * run before those paths are computed; until then callers get resource or literal defaults.
 */
using Ac.Gui.Controls;
using Ac.Products;
using RalteZo.ProgressBar;
using System;

namespace RalteZo.Utilities.AppDomainUtils
{
    public class ConfigAppDomain
    {
        /// <summary>
        /// These key names are public static and not readonly, so reassigning one changes which
        /// slot later calls read and write.
        /// </summary>
        public static string DesiredLanguageDomainKey = "SmartDockDesiredLanguage";

        public static string SmartDockVendorPanelNameDomainKey = "SmartDockVendorPanelName"; 
        public static string SmartDockVendorDomainKey = "SmartDockVendorDomainValue";

        public static string GetComponentLibaryPathToMetricOrImperial()
        {
            // Reads the LibraryPathFull key, which no setter in this class writes. Unless some
            // other code stores it, the empty default comes back.
            return GetValue("PelreLiaRevitBidExtentionsG73.LibraryPathFull", "").ToString();
        }

        public static void SetComponentLibaryPath(string path)
        {
            try
            {
                // Writes the LibraryPath key that GetComponentLibaryPath reads; it is separate
                // from the LibraryPathFull key.
                ConfigAppDomain.SetValue("PelreLiaRevitBidExtentionsG73.LibraryPath", path);
            }
            catch
            {
            }
        }

        public static string GetComponentLibaryPath()
        {
            return GetValue("PelreLiaRevitBidExtentionsG73.LibraryPath", "").ToString();
        }

        public static void SetComponentLibaryPathDomain(string path)
        {
            try
            {
                // The domain-wide library path has its own key, independent of the component
                // library path above.
                ConfigAppDomain.SetValue("RalteZo.Domain.LibraryPath", path);
            }
            catch
            {
            }
        }

        public static string GetComponentLibaryPathDomain()
        {
            try
            {
                return GetValue("RalteZo.Domain.LibraryPath", "").ToString();
            }
            catch
            {
            }
            return "";
        }

        public static string GetComponentDataFolderPathDomain()
        {
            try
            {
                // Read-only here: no member of this class writes the DataFolderPath key.
                return GetValue("Ac.Domain.DataFolderPath", "").ToString();
            }
            catch
            {
            }
            return "";
        }

        public static void SetValue(string code, string value)
        {
            try
            {
                // SetData keeps the value for the life of the AppDomain. Errors are swallowed, so
                // callers cannot tell whether the value was stored.
                AppDomain.CurrentDomain.SetData(code, value);
            }
            catch
            {
            }
        }

        public static string GetValue(string code, string defaulValue)
        {
            try
            {
                // A stored object is turned into a string with ToString. An empty slot (null) or
                // any exception yields defaulValue, so storing null reads back as the default.
                object resultObject = AppDomain.CurrentDomain.GetData(code);

                if (resultObject != null)
                {
                    return resultObject.ToString();
                }
                else
                {
                    return defaulValue;
                }
            }
            catch
            {
            }
            return defaulValue;
        }

        public static bool IsSmartDocumentation()
        {
            // Uses exact, case-sensitive comparison: only DOCUMENTATION counts.
            // ApplicationData_SubProductG73CLT is a second key checked the same way.
            if (GetValue("ApplicationData_SubProductG73", "") == "DOCUMENTATION")
            {
                return true;
            }
            else if (GetValue("ApplicationData_SubProductG73CLT", "") == "DOCUMENTATION")
            {
                return true;
            }
            return false;
        }

        public static bool IsWoodFramingClt()
        {
            // True only when the sub product is exactly CLT or OAK. ApplicationData.GetFileName
            // uses this, through IsWoodFramingCltOrSmartDocumentation, to pick its folder key.
            if (GetValue("ApplicationData_SubProductG73", "") == "CLT" || GetValue("ApplicationData_SubProductG73", "") == "OAK" )
            {
                return true;
            }
            return false;
        }

        public static bool IsWoodFramingCltOrSmartDocumentation()
        {
            if (IsWoodFramingClt())
            {
                return true;
            }
            if (IsSmartDocumentation())
            {
                return true;
            }
            return false;
        }

        public static void InitAppDomain(string LocalizationLanguage, string ApplicationData_ProductG73, string ApplicationData_SubProductG73, string HelpURL)
        {
            try
            {
                // Writes four values, then clears the active function. If
                // Progress.HideCancelButton throws, the catch swallows it and ActiveFunction is
                // not reset.
                ConfigAppDomain.SetValue("PelreLiaRevitBidExtentionsG73.LocalizationLanguage", LocalizationLanguage);
                ConfigAppDomain.SetValue("PelreLiaRevitBidExtentionsG73.HelpURL", HelpURL);
                ConfigAppDomain.SetValue("ApplicationData_ProductG73", ApplicationData_ProductG73);
                ConfigAppDomain.SetValue("ApplicationData_SubProductG73", ApplicationData_SubProductG73);
                Progress.HideCancelButton();
                ConfigAppDomain.SetValue("PelreLiaRevitBidExtentionsG73.ActiveFunction", "");
            }
            catch (Exception ex)
            {
            }
        }

        public static void InitAppDomain(string LocalizationLanguage, string ApplicationData_ProductG73, 
            string ApplicationData_SubProductG73, string HelpURL, string ComponentDisplayName)
        {
            ConfigAppDomain.InitAppDomain(LocalizationLanguage, ApplicationData_ProductG73, ApplicationData_SubProductG73, HelpURL);
            // The display name is set after the base init, outside its try block, so this call is
            // still made when the base init fails.
            ConfigAppDomain.SetComponentDisplayName(ComponentDisplayName);
        }

        public static void SetComponentDisplayName(string ComponentDisplayName)
        {
            ConfigAppDomain.SetValue("PelreLiaRevitBidExtentionsG73.ComponentDisplayName", ComponentDisplayName);
        }

        public static void SetComponentName(string componentName)
        {
            ConfigAppDomain.SetValue("PelreLiaRevitBidExtentionsG73.ComponentName", componentName);
        }

        public static string GetComponentDisplayName()
        {
            return GetValue("PelreLiaRevitBidExtentionsG73.ComponentDisplayName", "").ToString();
        }

        public static void SetActiveFunction(string value)
        {
            ConfigAppDomain.SetValue("PelreLiaRevitBidExtentionsG73.ActiveFunction", value);
        }

        public static string GetActiveFunction()
        {
            return GetValue("PelreLiaRevitBidExtentionsG73.ActiveFunction", "").ToString();
        }

        public static string GetComponentName()
        {
            // Unlike most getters here, this one falls back to a non-empty literal when nothing is
            // stored.
            return GetValue("PelreLiaRevitBidExtentionsG73.ComponentName", "tools4revit").ToString();
        }

        public static void SetDisplayVersion(string displayVersion)
        {
            ConfigAppDomain.SetValue("PelreLiaRevitBidExtentionsG73.DisplayVersion", displayVersion);
        }

        public static string GetDisplayVersion()
        {
            return GetValue("PelreLiaRevitBidExtentionsG73.DisplayVersion", "").ToString();
        }

        public static void SetComponentProgramDataForlder(string programDataForlder)
        {
            ConfigAppDomain.SetValue("PelreLiaRevitBidExtentionsG73.ProgramDataForlder", programDataForlder);
        }

        public static string GetComponentProgramDataForlder()
        {
            return GetValue("PelreLiaRevitBidExtentionsG73.ProgramDataForlder", "").ToString();
        }

        public static void ShowHelp()
        {
            try
            {
                // Any failure in reading the link or opening it is swallowed.
                string helpUrl = GetHelpUrl();
                if (helpUrl != null)
                {
                    HttpLinkLauncher.OpenLink(helpUrl);
                }
            }
            catch (Exception ex)
            { }
        }

        public static string GetHelpUrl(string defaultValue = "")
        {
            return ConfigAppDomain.GetValue("PelreLiaRevitBidExtentionsG73.HelpURL", defaultValue);
        }

        public static void SetComponentLibraryUnitType(string unitType)
        {
            try
            {
                ConfigAppDomain.SetValue("Ac.RevitTRME.Extentions.LibraryUnitType", unitType);
            }
            catch {}
        }

        public static string GetComponentLibraryUnitType()
        {
            try
            {
                return GetValue("Ac.RevitTRME.Extentions.LibraryUnitType", "");
            }
            catch { }
            return "";
        }

        public static string GetHelpAdress(Component component)
        {
            try
            {
                // Builds the key from the AppGuid parameter's value plus HelpUrl; a value "abc"
                // reads key "abcHelpUrl". A missing parameter, a blank value, a blank stored link
                // or any exception gives an empty string.
                Parameter appGuidParam = component.Parameters.Find(x => x.Key == "AppGuid");
                if (appGuidParam != null && !string.IsNullOrWhiteSpace(appGuidParam.Value))
                {
                    string codeUrl = appGuidParam.Value + "HelpUrl";
                    string helpUrl = ConfigAppDomain.GetValue(codeUrl, "");
                    if (!string.IsNullOrWhiteSpace(helpUrl))
                    {
                        return helpUrl;
                    }
                }
            }
            catch { }
            return String.Empty;
        }

        public static void SetDesiredLanguage(string twoLetterIsoLanguage)
        {
            // Null, empty or whitespace input is stored as en, matching GetDesiredLanguage's
            // default.
            if (string.IsNullOrWhiteSpace(twoLetterIsoLanguage))
                twoLetterIsoLanguage = "en";

            ConfigAppDomain.SetValue(DesiredLanguageDomainKey, twoLetterIsoLanguage);
        }

        public static string GetDesiredLanguage(string defaultValue = "en")
        {
            return ConfigAppDomain.GetValue(DesiredLanguageDomainKey, defaultValue);
        }

        public static string GetDockVendorDomainValue(string defaultValue)
        {
            return ConfigAppDomain.GetValue(SmartDockVendorDomainKey, defaultValue);
        }

        public static string GetPanelNameBySmartDock()
        {
            return ConfigAppDomain.GetValue(SmartDockVendorPanelNameDomainKey, "TOOLS 4 BIM");
        }
    }
}
