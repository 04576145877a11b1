namespace RalteZo.Wpf.Styles;

// A theme's resource dictionary, for ResourceDictionary.Source.
internal interface IThemeResources
{
    Uri Source { get; }
}
