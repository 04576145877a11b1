using System.Windows.Controls;

namespace RalteZo.Wpf.Styles.Controls;

// A vector image: its look is a ControlTemplate from the styles' dictionary, e.g. Template="{DynamicResource Icon_ArrowsLeft}".
public class XamlImage : Control;
