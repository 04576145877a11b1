/*
 * The contract for preparing a window before it is used.
 */
using System.Windows;

namespace RalteZo.Common.UI.ViewInitialization;

public interface IViewInitializer
{
    void InitializeView(Window window);
}
