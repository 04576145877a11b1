/*
 * Loads XAML resource dictionaries from the add-in assembly through pack URIs and merges them into
 * a tree configuration window. This lets the window find data templates for combo boxes, headers,
 * smart assemblies, part configuration, custom joins, hip and valley roofs, framing dimensioning,
 * CNC marking and numbering setup. The truss member mark templates are merged by their own method.
 * Both methods only add to MergedDictionaries, so they must run before the window's content looks
 * up the templates. Each call adds a fresh set of dictionaries.
 */
using System.Windows;
using RalteZo.CommonControls.UI.TreeConfiguration;
using RalteZo.Revit.FramingExtensions4D.Forms;

namespace RalteZo.Revit.FramingExtensions4D.Forms
{
    public static class TreeConfigWindowHelper
    {
        public static void SetTemplateDictionaries(TreeConfigMainWindow window)
        {
            // Setting Source loads the XAML at once, so a wrong path fails here rather than when a
            // template is first used.
            var combobox = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Dictionaries\\ComboBox.xaml", System.UriKind.RelativeOrAbsolute) };
            var header = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Dictionaries\\HeaderTemplates.xaml", System.UriKind.RelativeOrAbsolute) };
            var tvcTemplates = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\SmartAssemblies\\Templates.xaml", System.UriKind.RelativeOrAbsolute) };
            var tvcConfigTemplates = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\SmartAssemblies\\ConfigTemplates.xaml", System.UriKind.RelativeOrAbsolute) };
            var partConfig = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\View\\TabTemplates.xaml", System.UriKind.RelativeOrAbsolute) };
            var customJoinsDictionary = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Classes\\Joins\\CustomFramingJoins\\ViewModel\\CustomJoinVmTabTemplates.xaml", System.UriKind.RelativeOrAbsolute) };
            var hipValleyDictionary = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Classes\\Roof\\HipValley\\HipValleyConfigVmTabTemplates.xaml", System.UriKind.RelativeOrAbsolute) };
            var framingDimensioningDictionary = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\FramingDimensioning\\UI\\Resources\\TemplateResources\\TabTemplates.xaml", System.UriKind.RelativeOrAbsolute) };
            var markingTemplatesDictionary = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Classes\\CNC\\MarkingConfig\\Templates.xaml", System.UriKind.RelativeOrAbsolute) };
            var numberingTemplatesDictionary = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Classes\\Mark\\NumberingSetup\\View\\NumberingSetupTabTemplates.xaml", System.UriKind.RelativeOrAbsolute) };

            var trussNumberingTemplates = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\TrussRT\\TrussMemberMark\\View\\TrussMemberMarkTabTemplates.xaml", System.UriKind.RelativeOrAbsolute) };

            // WPF searches merged dictionaries from the last added to the first. For a key defined
            // in more than one file, the later dictionary in this list wins, so reordering these
            // lines can change which template is used.
            window.Resources.MergedDictionaries.Add(combobox);
            window.Resources.MergedDictionaries.Add(header);
            window.Resources.MergedDictionaries.Add(tvcTemplates);
            window.Resources.MergedDictionaries.Add(tvcConfigTemplates);
            window.Resources.MergedDictionaries.Add(partConfig);
            window.Resources.MergedDictionaries.Add(customJoinsDictionary);
            window.Resources.MergedDictionaries.Add(hipValleyDictionary);
            window.Resources.MergedDictionaries.Add(framingDimensioningDictionary);
            window.Resources.MergedDictionaries.Add(markingTemplatesDictionary);
            window.Resources.MergedDictionaries.Add(numberingTemplatesDictionary);
        }

        /// <summary>
        /// Merges only the truss member mark templates; called alone, it gives the window none of
        /// the other dictionaries.
        /// </summary>
        public static void SetTrussNumberingTemplateDictionaries(TreeConfigMainWindow window)
        {
            var trussNumberingTemplates = new ResourceDictionary { Source = new System.Uri("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\TrussRT\\TrussMemberMark\\View\\TrussMemberMarkTabTemplates.xaml", System.UriKind.RelativeOrAbsolute) };

            window.Resources.MergedDictionaries.Add(trussNumberingTemplates);
        }
    }
}
