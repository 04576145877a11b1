namespace HelpWindow.ToolTipModlessWindow;

// The help window library's type that the preloader creates to load the library; nothing calls more of it.
public class HelpItem;
