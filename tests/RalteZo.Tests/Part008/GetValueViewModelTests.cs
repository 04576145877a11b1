/*
 * Tests when GetValueViewModel enables OK: the value must differ from the initial one, must not be
 * a reserved value, must not be blank and must be a valid file name. Setting Value raises
 * CanExecuteChanged once, and OK raises Close with true.
 */
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.MessageViewModels;
using Xunit;

namespace RalteZo.Tests.Part008;

public class GetValueViewModelTests
{
    [Theory]
    [InlineData("Old", "New", true)]
    [InlineData("Old", "Old", false)]
    [InlineData("Old", "Taken", false)]
    [InlineData("Old", "  ", false)]
    [InlineData("Old", "a/b", false)]
    public void OkNeedsAChangedFreeValidFileName(string initial, string value, bool expected)
    {
        var viewModel = new GetValueViewModel(initial);
        viewModel.SetReservedValues(["Taken"]);
        viewModel.Value = value;

        Assert.Equal(expected, viewModel.OkCommand.CanExecute(null));
    }

    [Fact]
    public void ValueChangeRequeriesOkAndOkClosesWithTrue()
    {
        var viewModel = new GetValueViewModel("Old");
        int requeried = 0;
        bool? closed = null;
        viewModel.OkCommand.CanExecuteChanged += (s, e) => requeried++;
        viewModel.Close += result => closed = result;

        viewModel.Value = "New";
        viewModel.OkCommand.Execute(null);

        // One change of Value raises exactly one requery.
        Assert.Equal(1, requeried);
        Assert.True(closed);
    }
}
