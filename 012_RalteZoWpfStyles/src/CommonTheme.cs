/*
 * Gives a theme the packed Common.xaml dictionary of this assembly.
 */
namespace RalteZo.Wpf.Styles;

internal class CommonTheme : IThemeResources
{
    public Uri Source { get; } = new("/RalteZo.Wpf.Styles;component/Themes/Common.xaml", UriKind.Relative);
}
