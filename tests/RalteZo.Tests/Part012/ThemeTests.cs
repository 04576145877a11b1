/*
 * Checks that the theme set holds Light then Dark, then reads the assembly's compiled resource
 * container and searches each theme's compiled dictionary for names it must contain.
 */
using System.Collections;
using System.Resources;
using System.Text;
using RalteZo.Wpf.Styles;
using Xunit;

namespace RalteZo.Tests.Part012;

public class ThemeTests
{
    [Fact]
    public void Themes_PointAtCompiledDictionaries_CommonHoldsArrowTemplates()
    {
        var themes = new AvailableThemeResources();
        Assert.Equal([ThemeType.Light, ThemeType.Dark], themes.ThemesResources.Keys);

        var assembly = typeof(AvailableThemeResources).Assembly;
        using var reader = new ResourceReader(assembly.GetManifestResourceStream("RalteZo.Wpf.Styles.g.resources"));
        // Latin-1 maps every byte to one character, so names stored inside the binary data can be
        // found as plain substrings.
        var baml = reader.Cast<DictionaryEntry>().ToDictionary(e => (string)e.Key,
            e => new StreamReader((Stream)e.Value, Encoding.GetEncoding("iso-8859-1")).ReadToEnd());
        // Turns a pack URI into an entry key, e.g. ";component/A/B.xaml" becomes "a/b.baml".
        string Baml(IThemeResources theme) =>
            baml[theme.Source.OriginalString.Split(';')[1].Replace("component/", "").Replace(".xaml", ".baml").ToLowerInvariant()];

        Assert.Contains("Icon_ArrowsLeft", Baml(themes.CommonResources));
        Assert.Contains("Icon_ArrowsRight", Baml(themes.CommonResources));
        Assert.All(themes.ThemesResources.Values, t => Assert.Contains("XamlImage", Baml(t)));
    }
}
