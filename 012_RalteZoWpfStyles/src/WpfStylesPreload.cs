namespace RalteZo.Wpf.Styles;

// Created by the preloader so that this library is loaded before XAML names it.
public class WpfStylesPreload;
