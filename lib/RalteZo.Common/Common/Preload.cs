namespace RalteZo.Common;

// Created by the preloader so that this library is loaded before XAML names it.
public class Preload;
