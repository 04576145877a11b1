/*
 * Tests the localization layer. GetString returns the text for a code and falls back to a supplied
 * default or to the code itself, SmartBrowserMui wraps it and fills WinForms control texts from
 * their Tags, and MuiExceptionHandler appends exception reports to a log file without letting its
 * own failures escape.
 */
using System.IO;
using System.Windows.Forms;
using Ac.Mui;
using RalteZo.SmartBrowser.Mui;
using Xunit;

namespace RalteZo.Tests.Part011;

public class MuiTests
{
    [Theory]
    [InlineData("en")]
    [InlineData("de")]
    public void KnownCodeGivesEnglishText(string language)
    {
        // Language is static, so it is restored in finally to keep other tests unaffected.
        var old = Localization.Language;
        try
        {
            Localization.Language = language;
            // The same English text is expected under both "en" and "de".
            Assert.Equal("Smart Dimensions", Localization.GetString("globalCaptionSmartDimensions"));
        }
        finally
        {
            Localization.Language = old;
        }
    }

    [Fact]
    public void UnknownCodeGivesDefaultElseCode()
    {
        Assert.Equal("Fallback", Localization.GetString("noSuchCode", "Fallback"));
        Assert.Equal("noSuchCode", Localization.GetString("noSuchCode"));
        // An empty default counts as no default, so the code itself comes back.
        Assert.Equal("noSuchCode", Localization.GetString("noSuchCode", ""));
    }

    [Fact]
    public void SmartBrowserMuiGetString()
    {
        Assert.Equal("Only Hosted", SmartBrowserMui.GetString("globalCaptionOnlyHosted", "x"));
        Assert.Equal("x", SmartBrowserMui.GetString("noSuchCode", "x"));
    }

    /// <summary>
    /// SetControlsText reaches nested controls: the form and the label inside the panel get their
    /// Tag's text. The untagged button and the label whose Tag is an unknown code keep their
    /// existing text rather than showing the code.
    /// </summary>
    [Fact]
    public void SetControlsTextGivesTaggedControlsTheirTexts()
    {
        using var form = new Form { Tag = "globalCaptionFraming", Text = "form" };
        var panel = new Panel();
        var label = new Label { Tag = "globalCaptionBracing", Text = "label" };
        var button = new Button { Text = "keep" };
        var unknown = new Label { Tag = "noSuchCode", Text = "old" };
        panel.Controls.AddRange([label, button, unknown]);
        form.Controls.Add(panel);

        SmartBrowserMui.SetControlsText(form);

        Assert.Equal(["Framing", "Bracing", "keep", "old"], new[] { form.Text, label.Text, button.Text, unknown.Text });
    }

    [Fact]
    public void HandleExceptionLeavesReportAndNeverThrows()
    {
        // XDG_DATA_HOME is pointed at a fresh temporary folder, under which the handler writes
        // Ac/Exceptions.log.
        var old = Environment.GetEnvironmentVariable("XDG_DATA_HOME");
        var home = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
        try
        {
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", home);
            try { throw new InvalidOperationException("broken product file"); }
            catch (Exception ex) { MuiExceptionHandler.HandleException(ex); }
            var report = File.ReadAllText(Path.Combine(home, "Ac", "Exceptions.log"));
            Assert.Contains("broken product file", report);
            // The report includes the stack trace, which names this test method as the thrower.
            Assert.Contains(nameof(HandleExceptionLeavesReportAndNeverThrows), report);

            // Pointing XDG_DATA_HOME at a regular file makes the log folder impossible to create,
            // and the handler must still not throw.
            File.WriteAllText(home + "/file", "");
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", home + "/file");
            Assert.Null(Record.Exception(() => MuiExceptionHandler.HandleException(new Exception("x"))));
        }
        finally
        {
            // The variable is restored and the temporary tree deleted, including the file made
            // above.
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", old);
            Directory.Delete(home, true);
        }
    }
}
