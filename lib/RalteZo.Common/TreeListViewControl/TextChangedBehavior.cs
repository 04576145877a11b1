namespace TreeListViewControl.TreeListViewCustom;

// The tree list view library's type that the preloader creates to load the library; nothing calls more of it.
public class TextChangedBehavior;
