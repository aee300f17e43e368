/*
 * Loads ClientSettings for profile 1 from a ClientConfig table of setting name, value, var id and
 * profile columns, and reads typed values from it. After each Save the test queries the table to
 * see the change written back. A second test reads a setting description from XML.
 */
using System.Data;
using System.IO;
using Elvetix.Core.Configuration.Descriptions;
using Elvetix.Core.Configuration.Settings;
using Xunit;

namespace Elvetix.Tests.ElvetixCore
{
    public class ClientSettingsTests
    {
        [Fact]
        public void ClientSettingsReadFromTheTableAndWriteBack()
        {
            var dt = new DataTable("ClientConfig");
            dt.Columns.Add("Client_Setting");
            dt.Columns.Add("Client_Value");
            dt.Columns.Add("Setting_VarId", typeof(int));
            dt.Columns.Add("ProfileID", typeof(int));
            dt.Rows.Add("Main.Carrier.Enabled", "True", null, 1);
            // "1" reads as SortMode.Multi. After the mode is set to Manual, Save writes "0", so
            // the enum is stored as its number in text.
            dt.Rows.Add("Sort.Mode", "1", null, 1);
            // Two rows share the Sort.DefaultValue.ItemVar key and differ by Setting_VarId.
            // Changing var 1 must leave var 2's row untouched.
            dt.Rows.Add("Sort.DefaultValue.ItemVar", "first", 1, 1);
            dt.Rows.Add("Sort.DefaultValue.ItemVar", "second", 2, 1);

            var settings = new ClientSettings(1, dt);
            Assert.True(settings.Main.CarrierEnabled);
            Assert.Equal(SortMode.Multi, settings.Sort.SortMode);
            // No row in the table sets label copies, yet the value reads as 1.
            Assert.Equal(1, settings.Sort.NumberOfLabelCopies);

            settings.Sort.SortMode = SortMode.Manual;
            settings.Save();

            Assert.Equal("0", dt.Select("Client_Setting = 'Sort.Mode'")[0]["Client_Value"]);

            settings.Sort.SetDefaultItemVarValue(1, "changed");
            settings.Save();

            Assert.Equal("changed", dt.Select("Client_Setting = 'Sort.DefaultValue.ItemVar' AND Setting_VarId = 1")[0]["Client_Value"]);
            Assert.Equal("second", dt.Select("Client_Setting = 'Sort.DefaultValue.ItemVar' AND Setting_VarId = 2")[0]["Client_Value"]);
        }

        [Fact]
        public void BooleanSettingWithoutADefaultHasNoDefaultValue()
        {
            // The description gives a type but no default, and GetDefaultValue returns null rather
            // than false.
            var map = new SettingDescriptionsMap(new StringReader("<clientSettings><setting key='Main.Beep' type='Boolean'/></clientSettings>"));
            Assert.Null(map["Main.Beep"].GetDefaultValue());
        }
    }
}
