using System.Windows.Forms;

namespace Ac.Gui;

public static class GuiMessageBox
{
    /// <summary>Shows the text in a modal error message box with an OK button.</summary>
    public static void ShowError(string text, string caption) =>
        MessageBox.Show(text, caption, MessageBoxButtons.OK, MessageBoxIcon.Error);
}
