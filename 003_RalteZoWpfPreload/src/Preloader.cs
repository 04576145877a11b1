/*
 * Loads the assemblies behind eight types by creating and discarding one instance of each.
 */
namespace RalteZo.Wpf.Preload;

public static class Preloader
{
    public static void Load()
    {
        // Instances are never stored, so each constructor runs once per Load call.
        new Extensions.WpfStylesPreload();
        new RalteZo.Wpf.Styles.WpfStylesPreload();
        new Controls.Preload();
        new Common.Preload();
        new Ac.WpfControls.IntegerUpDown();
        new TreeListViewControl.TreeListViewCustom.TextChangedBehavior();
        new HelpWindow.ToolTipModlessWindow.HelpItem();
        new Microsoft.Xaml.Behaviors.Media.PlaySoundAction();
    }
}
