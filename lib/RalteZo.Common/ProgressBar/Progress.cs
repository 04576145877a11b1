/*
 * A process-wide flag: once HideCancelButton is called, CancelButtonHidden stays true.
 */
namespace RalteZo.ProgressBar;

public static class Progress
{
    public static bool CancelButtonHidden { get; private set; }

    public static void HideCancelButton() => CancelButtonHidden = true;
}
