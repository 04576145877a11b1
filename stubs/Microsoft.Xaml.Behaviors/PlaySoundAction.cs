// Stand-in for the XAML behaviors library's PlaySoundAction, not the library: the project only creates one, to load the assembly.
namespace Microsoft.Xaml.Behaviors.Media;

public class PlaySoundAction;
