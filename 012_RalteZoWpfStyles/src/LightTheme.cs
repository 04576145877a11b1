/*
 * Gives a theme the packed Light.xaml dictionary of this assembly.
 */
namespace RalteZo.Wpf.Styles;

internal class LightTheme : IThemeResources
{
    public Uri Source { get; } = new("/RalteZo.Wpf.Styles;component/Themes/Light.xaml", UriKind.Relative);
}
