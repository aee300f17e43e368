/*
 * Checks two configuration helpers. The first is a DataTable-backed settings provider that matches
 * setting properties to rows through the key held in an attribute on each property. The second
 * writes appSettings entries into a config file. The first test reads one stored row, falls back
 * to a default for a key with no row, and writes both values back. It then reads the added row
 * through a second provider built from a profile id and column names. The second test saves twice
 * into one file and shows that the key match ignores case.
 */
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.IO;
using Elvetix.Core.Configuration.Descriptions;
using Elvetix.Core.Configuration.Providers;
using Elvetix.Core.Configuration.Settings;
using Xunit;

namespace Elvetix.Tests.Library
{
    public class SettingsProviderTests
    {
        [Fact]
        public void SettingsProvidersReadAndWriteRowsByTheSettingKey()
        {
            // Only the gridlines key has a row. The label width key has none, so reading it has to
            // fall back to the property's default value "0".
            var dt = new DataTable();
            dt.Columns.Add("Client_Setting");
            dt.Columns.Add("Client_Value");
            dt.Columns.Add("ProfileID", typeof(int));
            dt.Rows.Add("Designer.ShowGridlines", "True", 1);

            var provider = new DataTableSettingsProvider();
            // The context names the table, its key and value columns, and the profile whose rows
            // are read and written.
            var context = new SettingsContext { { "DataTable", dt }, { "KeyColumn", "Client_Setting" }, { "ValueColumn", "Client_Value" }, { "ProfileID", (int?)1 } };
            var properties = new SettingsPropertyCollection();
            foreach (var key in new[] { ClientSettingsKey.DesignerShowGridlines, ClientSettingsKey.DesignerDefaultLabelWidth })
            {
                // The provider finds a row by the key in this attribute, not by the property name:
                // the row text is Designer.ShowGridlines, while the property is named
                // DesignerShowGridlines.
                var attributes = new SettingsAttributeDictionary { { typeof(ZenneRixSettingAttribute), new ZenneRixSettingAttribute(key) } };
                var type = key == ClientSettingsKey.DesignerShowGridlines ? typeof(bool) : typeof(int);
                // The default "0" is converted to the property type, so the width with no row
                // reads back as the int 0.
                properties.Add(new SettingsProperty(key.ToString(), type, provider, false, "0", SettingsSerializeAs.String, attributes, false, false));
            }

            var values = provider.GetPropertyValues(context, properties);
            Assert.Equal(true, values["DesignerShowGridlines"].PropertyValue);
            Assert.Equal(0, values["DesignerDefaultLabelWidth"].PropertyValue);

            values["DesignerShowGridlines"].PropertyValue = false;
            values["DesignerDefaultLabelWidth"].PropertyValue = 4;
            // The gridlines row is updated in place to "False". The width has no row, so a second
            // row is added and tagged with profile 1.
            provider.SetPropertyValues(context, values);

            Assert.Equal("False", dt.Rows[0]["Client_Value"]);
            Assert.Equal(1, dt.Rows[1]["ProfileID"]);
            // A second provider reads the added row by its key text. This shows the width is
            // stored under Designer.DefaultLabelSize.Width as the string "4".
            var byKey = new DataTableSettingsProvider2(1, "Client_Setting", "Client_Value") { Table = dt };
            Assert.Equal("4", byKey.GetValue("Designer.DefaultLabelSize.Width").Value);
        }

        [Fact]
        public void AppSettingsAreSavedIntoAConfigWithoutAnAppSettingsSection()
        {
            string path = Path.GetTempFileName();
            try
            {
                // The file holds only a bare configuration element, so the first save has to
                // create the appSettings section itself.
                File.WriteAllText(path, "<configuration />");
                AppSettingsHelper.SaveAppSettings(path, new Dictionary<string, string> { { "host", "localhost" } });
                // The key here differs only in case. Just one add element remains, still keyed
                // host, so the existing entry was updated rather than a second one added.
                AppSettingsHelper.SaveAppSettings(path, new Dictionary<string, string> { { "HOST", "server2" } });

                var doc = new System.Xml.XmlDocument();
                doc.Load(path);
                Assert.Equal("server2", doc.SelectSingleNode("/configuration/appSettings/add[@key='host']/@value").Value);
                Assert.Single(doc.SelectNodes("//add"));
            }
            finally
            {
                File.Delete(path);
            }
        }
    }
}
