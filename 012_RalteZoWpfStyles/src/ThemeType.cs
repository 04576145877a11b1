/*
 * Lists the two theme kinds: Light and Dark.
 */
namespace RalteZo.Wpf.Styles;

internal enum ThemeType
{
    Light,
    Dark
}
