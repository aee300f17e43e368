/*
 * Builds a fixed catalogue of database tables for export. The static constructor fills it once and
 * holds it in a private OrderedDictionary keyed by table name. Each ExportTable entry can override
 * its identity column, name a profile id column or turn off export of the identity column. An
 * entry can also list child tables, each joined through ColumnMap pairs of parent and child column
 * names. One entry, ServiceAccount, also reaches ProfileConfig rows through RecordMap comparisons
 * instead of column pairs. Child tables are listed by name only, so a table can be the child of
 * several parents while appearing in the catalogue once.
 */
using System.Collections.Specialized;
using System.Collections.Generic;


namespace Elvetix.Core.DatabaseExport
{
	public static class DataExports
	{
		/// <summary>
		/// Insertion order is kept, so enumerating it yields tables in the order they are
		/// registered below. Values are stored as object and need a cast back to ExportTable.
		/// </summary>
		private static OrderedDictionary _exports;


		//////////////////////////////////////////////////////////////////////
		static DataExports()
		{
			// Runs once, before the class is first used. OrderedDictionary.Add throws
			// ArgumentException on a repeated key, and an exception here surfaces as
			// TypeInitializationException, so every table name registered below must be unique.
			_exports = new OrderedDictionary();

			ExportTable export = null;

			export = new ExportTable("ConfigurationSet");
			_exports.Add(export.TableName, export);


			//
			// Advanced Rels
			//
			export = new ExportTable("AdvancedRelationships");
			export.IdentityColumn = "RelationId";
			// Each ColumnMap gives the parent column first and the child column second: here
			// AdvancedRelationships.RelationId matches AdvancedRelationshipsOutput.RelationId.
			export.ChildTables.Add("AdvancedRelationshipsOutput", new ColumnMap[] { new ColumnMap("RelationId", "RelationId") });
			_exports.Add(export.TableName, export);

			export = new ExportTable("AdvancedRelationshipsOutput");
			export.ChildTables.Add("AdvRelTriggerConditions", new ColumnMap[] { new ColumnMap("RelationID", "RelationID") });
			_exports.Add(export.TableName, export);

			//
			// Advanced Rels - Desktop
			//
			export = new ExportTable("AdvRelsDesktop");
			export.IdentityColumn = "RelationId";
			// AdvRelTriggerConditions is also a child of AdvancedRelationshipsOutput above, yet it
			// is registered as its own entry only once, further down.
			export.ChildTables.Add("AdvRelTriggerConditions", new ColumnMap[] { new ColumnMap("RelationId", "RelationId") });
			export.ChildTables.Add("AdvRelActionsDesktop", new ColumnMap[] { new ColumnMap("RelationId", "RelationId") });
			_exports.Add(export.TableName, export);

			//
			// Advanced Rels - Trigger Conditions
			//
			export = new ExportTable("AdvRelTriggerConditions");
			export.ExportIdentityColumn = false;
			_exports.Add(export.TableName, export);

			//
			// Advanced Rels - Actions - Desktop
			//
			export = new ExportTable("AdvRelActionsDesktop");
			export.ExportIdentityColumn = false;
			_exports.Add(export.TableName, export);


			//
			// User Groups
			//
			export = new ExportTable("Groups");
			// GroupMembers is a child here through GroupId and again under GroupUsers through
			// GroupUserId, so each member row carries a key to both parents.
			export.ChildTables.Add("GroupMembers", new ColumnMap[] { new ColumnMap("ID", "GroupId") });
			export.ChildTables.Add("GroupAccess", new ColumnMap[] { new ColumnMap("ID", "GroupId") });
			_exports.Add(export.TableName, export);


			//
			// User Group Users
			//
			export = new ExportTable("GroupUsers");
			export.ChildTables.Add("GroupMembers", new ColumnMap[] { new ColumnMap("ID", "GroupUserId") });
			_exports.Add(export.TableName, export);

			//
			// User Group Members
			//
			export = new ExportTable("GroupMembers");
			_exports.Add(export.TableName, export);

			//
			// User Group Access
			//
			export = new ExportTable("GroupAccess");
			_exports.Add(export.TableName, export);


			//
			// Bad Passwords
			//
			export = new ExportTable("BadPasswords");
			_exports.Add(export.TableName, export);


			//
			// Desktop Clients - Running in Desktop Browser
			//
			export = new ExportTable("ClientList");
			export.IdentityColumn = "Client_ID";
			// ClientList is the only entry that names a profile id column.
			export.ProfileIdColumn = "Client_ProfileId";
			export.ChildTables.Add("ClientConfig", new ColumnMap[] { new ColumnMap("Client_ID", "Client_ID") });
			_exports.Add(export.TableName, export);

			//
			// Desktop Clients - Running in Desktop Browser
			//
			export = new ExportTable("ClientConfig");
			export.ExportIdentityColumn = false;  // note: identity column is ID, so leaving this as defailt (true) would flag as an error
			_exports.Add(export.TableName, export);


			//
			// Desktop Clients - Actual Client
			//
			export = new ExportTable("ClientProcess");
			export.ChildTables.Add("ClientProcessConfig", new ColumnMap[] { new ColumnMap("ID", "ClientProcessId") });
			_exports.Add(export.TableName, export);

			export = new ExportTable("ClientGlobalConfig");
			export.ExportIdentityColumn = false;  // note: identity column is ID, so leaving this as defailt (true) would flag as an error
			_exports.Add(export.TableName, export);


			//
			// Mobile Clients - Running in Mobile Browser
			//
			export = new ExportTable("ClientDevice");
			export.ChildTables.Add("ClientDeviceDetails", new ColumnMap[] { new ColumnMap("Id", "ClientDeviceId") });
			_exports.Add(export.TableName, export);

			export = new ExportTable("ClientDeviceDetails");
			export.ExportIdentityColumn = false;
			_exports.Add(export.TableName, export);



			//
			// Item Data - System Variables
			//
			export = new ExportTable("ItemVars");
			// Two pairs for one child: ItemVars.DesktopClientValueListId and
			// ItemVars.MobileClientVAlueListId both map to ValueLists.ID. Unlike most entries, the
			// parent column here holds the reference and the child column holds the key.
			export.ChildTables.Add("ValueLists", new ColumnMap[]
				{
					new ColumnMap("DesktopClientValueListId", "ID"),
					new ColumnMap("MobileClientVAlueListId", "ID"),
				});
			_exports.Add(export.TableName, export);


			//
			// Item Data - Value Lists
			//
			export = new ExportTable("ValueLists");
			export.ChildTables.Add("ValueListValues", new ColumnMap[] { new ColumnMap("ID", "ValueListID") });
			_exports.Add(export.TableName, export);

			//
			// Item Data - Value List Values
			//
			export = new ExportTable("ValueListValues");
			export.ExportIdentityColumn = false;
			_exports.Add(export.TableName, export);


			//
			// Destination Variables
			//
			export = new ExportTable("RecipVars");
			export.ExportIdentityColumn = false;
			_exports.Add(export.TableName, export);


			//
			// History Variables
			//
			export = new ExportTable("HistoryVars");
			export.ExportIdentityColumn = false;
			_exports.Add(export.TableName, export);

			export = new ExportTable("HistoryVarValues");
			export.ExportIdentityColumn = false;
			_exports.Add(export.TableName, export);


			//
			// Web Client Configuration
			//
			export = new ExportTable("WebConfig");
			_exports.Add(export.TableName, export);


			//
			// Tasks
			//
			export = new ExportTable("Tasks");
			export.ChildTables.Add("TaskSettings", new ColumnMap[] { new ColumnMap("ID", "TaskID") });
			export.ChildTables.Add("TaskTriggers", new ColumnMap[] { new ColumnMap("ID", "TaskID") });
			_exports.Add(export.TableName, export);

			//
			// Task Settings
			//
			export = new ExportTable("TaskSettings");
			_exports.Add(export.TableName, export);

			//
			// Task Trigger
			//
			export = new ExportTable("TaskTriggers");
			// TaskTriggers is both a child of Tasks and a parent itself, giving a three-level
			// chain of Tasks, TaskTriggers and TaskTriggerProperties.
			export.ChildTables.Add("TaskTriggerProperties", new ColumnMap[] { new ColumnMap("ID", "TriggerID") });
			_exports.Add(export.TableName, export);


			//
			// Service Accounts
			//
			export = new ExportTable("ServiceAccount");
			export.ChildTables.Add("ServiceAccountConfig", new ColumnMap[] { new ColumnMap("ID", "ServiceAccountID") });
			// ChildRecords selects ProfileConfig rows by comparison rather than by column pairs.
			// There is one RecordMap per Profile_Setting value, and each names Profile_Value as
			// its second argument.
			export.ChildRecords.Add("ProfileConfig", new RecordMap[]
			{
				new RecordMap(new RecordComparison("Profile_Setting", "Email.ServiceAccount"), "Profile_Value"),
				new RecordMap(new RecordComparison("Profile_Setting", "Sms.ServiceAccount"), "Profile_Value"),
			});
			_exports.Add(export.TableName, export);

			//
			// Service Account Configuration
			//
			export = new ExportTable("ServiceAccountConfig");
			_exports.Add(export.TableName, export);


			//
			// Carrier Services/Delivery Method Relationships
			//
			export = new ExportTable("CarrierServicesRels");
			export.ExportIdentityColumn = false;
			_exports.Add(export.TableName, export);


			//
			// Labels
			//
			export = new ExportTable("Labels");
			// Labels and Layouts override the identity column name, as AdvancedRelationships and
			// ClientList do; the other entries keep whatever ExportTable sets by default.
			export.IdentityColumn = "Label_ID";
			_exports.Add(export.TableName, export);


			//
			// Layouts
			//
			export = new ExportTable("Layouts");
			export.IdentityColumn = "Layout_ID";
			_exports.Add(export.TableName, export);


			//
			// Profile Configuration
			//
			export = new ExportTable("ProfileConfig");
			_exports.Add(export.TableName, export);


			//
			// Recipients
			//
			export = new ExportTable("Recipient");
			_exports.Add(export.TableName, export);


			//
			// Statuses
			//
			export = new ExportTable("Status");
			_exports.Add(export.TableName, export);
		}
	}
}
