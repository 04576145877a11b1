// Stand-in for Revit's API (not Revit): a task dialog, printed to the console instead of shown.
namespace Autodesk.Revit.UI;

public enum TaskDialogResult
{
    Close = 8
}

public class TaskDialog
{
    public static TaskDialogResult Show(string title, string mainInstruction)
    {
        Console.WriteLine("[" + title + "] " + mainInstruction);
        return TaskDialogResult.Close;
    }
}
