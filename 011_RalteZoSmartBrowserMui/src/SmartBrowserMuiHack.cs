/*
 * Declares a stateless public class whose only member is an empty constructor.
 */
namespace RalteZo.SmartBrowser.Mui;

public class SmartBrowserMuiHack
{
    public SmartBrowserMuiHack() { }
}
