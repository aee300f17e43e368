// Anchor type of the desktop client's localised strings: RTemplate.resx beside it holds the English
// (neutral) strings the screens ask for by key; satellite assemblies add other cultures.
namespace Elvetix.DesktopClient.Resources
{
    public class RTemplate
    {
    }
}
