/*
 * Each test builds one record, passes it through the serializer the transport uses for it, and
 * compares fields of the copy with the input. One test instead checks DataColumnAttribute, which
 * maps an array field onto numbered columns of a DataRow and back.
 */
using System.Data;
using System.IO;
using System.Runtime.Serialization;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.DesktopClient;
using Elvetix.Contracts.Data.Labels;
using Elvetix.Contracts.Data.License;
using Elvetix.Contracts.Data.Recipient;
using Elvetix.Contracts.Data.Search;
using Elvetix.Core.Vars;
using Newtonsoft.Json;
using Xunit;

namespace Elvetix.Tests.Contracts
{
    // The Web transport sends ElriNorData as DataContractSerializer XML and the other records as
    // Newtonsoft JSON (NullValueHandling.Include); each test takes one record through its serializer.
    public class ContractSerializationTests
    {
        /// <summary>
        /// The same settings are used for writing and reading, so nulls go out as explicit JSON
        /// nulls.
        /// </summary>
        static readonly JsonSerializerSettings JsonSettings = new JsonSerializerSettings { NullValueHandling = NullValueHandling.Include };

        static T JsonRoundTrip<T>(T value)
        {
            // Serializing to a string and parsing it again gives a copy that shares no object with
            // the input.
            return JsonConvert.DeserializeObject<T>(JsonConvert.SerializeObject(value, JsonSettings), JsonSettings);
        }

        [Fact]
        public void ElriNorDataWithClientSettingsSurvivesXml()
        {
            var ds = new DataSet("ClientConfig");
            DataTable t = ds.Tables.Add("ClientConfig");
            t.Columns.Add("Client_Setting", typeof(string));
            t.Columns.Add("Client_Value", typeof(string));
            t.Columns.Add("Setting_VarId", typeof(int));
            t.Columns.Add("ProfileID", typeof(int));
            // Setting_VarId holds DBNull, so the XML has to carry an empty cell beside the filled
            // ones.
            t.Rows.Add("ReceiveLabelId", "7", System.DBNull.Value, 1);
            var itemVars = new ElvetixVarDescriptionCollection(default(ElvetixVarType));
            // The description is added with number 1 and read back through index 1 after the round
            // trip.
            itemVars.Add(new ElvetixVarDescription(itemVars.VarType, 1, "Department"));
            var data = new ElriNorData { ClientConfig = ds, ItemVars = itemVars, LicenseAuthInfo = new LicenseInfo { IsEvaluationLicense = true } };

            var serializer = new DataContractSerializer(typeof(ElriNorData));
            var stream = new MemoryStream();
            serializer.WriteObject(stream, data);
            // WriteObject leaves the stream at its end; without rewinding, ReadObject would find
            // nothing to read.
            stream.Position = 0;
            var copy = (ElriNorData)serializer.ReadObject(stream);

            DataRow row = copy.ClientConfig.Tables[0].Rows[0];
            Assert.Equal("ReceiveLabelId", row["Client_Setting"]);
            Assert.Equal("7", row["Client_Value"]);
            Assert.Equal("Department", copy.ItemVars[1].Name);
            Assert.True(copy.LicenseAuthInfo.IsEvaluationLicense);
            // Recipients was never set, so the copy must keep it null.
            Assert.Null(copy.Recipients);
        }

        [Fact]
        public void RecipientRecordFromDataRowSurvivesJson()
        {
            var t = new DataTable("Recipients");
            foreach (string col in new[] { "EmpID", "FullName", "FirstName", "LastName", "EmailAddress", "RecipVar2" })
                t.Columns.Add(col, typeof(string));
            t.Columns.Add("Dynamic", typeof(int));
            DataRow row = t.Rows.Add("E100", "Ann Lee", "Ann", "Lee", "ann@example.com", "Floor 3", 1);

            RecipientRecord copy = JsonRoundTrip(new RecipientRecord(row));

            Assert.Equal("E100", copy.EmpId);
            Assert.Equal("Ann Lee", copy.FullName);
            Assert.Equal("ann@example.com", copy.EmailAddress);
            Assert.Equal(RecipientType.Person, copy.RecipientType);
            // The value of column RecipVar2 is read back through GetValue(2).
            Assert.Equal("Floor 3", copy.RecipVars.GetValue(2));
        }

        class NumberedVars
        {
            /// <summary>
            /// Indexes 1 and 2 map to columns Var1 and Var2; index 0 has no column, so it stays
            /// null.
            /// </summary>
            [DataColumn("Var", MinArrayIndex = 1, MaxArrayIndex = 2)]
            public readonly string[] Vars = new string[3];
        }

        [Fact]
        public void ReadOnlyArrayFieldTakesTheNumberedColumnsItWrites()
        {
            var t = new DataTable();
            t.Columns.Add("Var1", typeof(string));
            t.Columns.Add("Var2", typeof(string));
            // The row starts with empty strings, so any value read back must have come from
            // SetDataRow.
            DataRow row = t.Rows.Add("", "");
            var source = new NumberedVars();
            source.Vars[1] = "Floor 3";
            source.Vars[2] = "R-12";
            DataColumnAttribute.SetDataRow(row, source);

            NumberedVars copy = DataColumnAttribute.SetObject<NumberedVars>(row);

            // The field is readonly, yet SetObject is expected to fill it with the column values.
            Assert.Equal(new[] { null, "Floor 3", "R-12" }, copy.Vars);
        }

        [Fact]
        public void LabelRecordSurvivesJson()
        {
            // Newtonsoft writes a byte array as a base64 string; the byte 250 checks that values
            // above 127 come back unchanged.
            var label = new LabelRecord { Id = 5, Name = "Receive", Description = "4x6", Data = new byte[] { 1, 2, 250 } };

            LabelRecord copy = JsonRoundTrip(label);

            Assert.Equal(5, copy.Id);
            Assert.Equal("Receive", copy.Name);
            Assert.Equal("4x6", copy.Description);
            Assert.Equal(label.Data, copy.Data);
        }

        [Fact]
        public void StatusCategoryFilterFieldSurvivesJsonApartFromOwnerEmail()
        {
            SearchFilterField copy = JsonRoundTrip(new SearchFilterField(SearchFilterFields.StatusCategory));

            Assert.Equal(SearchFilterFields.StatusCategory, copy.Field);
            // Guards that the field is not read back as OwnerEmailAddress.
            Assert.NotEqual(SearchFilterFields.OwnerEmailAddress, copy.Field);
        }
    }
}
