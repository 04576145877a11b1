/*
 * Gives a theme the packed Dark.xaml dictionary of this assembly.
 */
namespace RalteZo.Wpf.Styles;

internal class DarkTheme : IThemeResources
{
    public Uri Source { get; } = new("/RalteZo.Wpf.Styles;component/Themes/Dark.xaml", UriKind.Relative);
}
