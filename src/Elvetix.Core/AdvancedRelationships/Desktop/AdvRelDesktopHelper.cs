/*
 * Builds AdvancedRelationshipDesktop objects from a DataSet whose three tables are linked by
 * RelationID: AdvRelsDesktop holds one header row per relation, and AdvRelTriggerConditions and
 * AdvRelActionsDesktop hold its conditions and actions. GetAdvancedRelationships walks the header
 * table and passes each RelationID to GetAdvancedRelationship. That method finds the header row,
 * then collects the matching condition rows through CreateTriggerCondition and the action rows
 * through CreateAction. Rows marked Deleted are skipped in every table. The helper keeps no state,
 * and all input comes from the DataSet passed in.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Diagnostics;
using Elvetix.Core.Utilities;
using Elvetix.Core.AdvancedRelationships.ActionType;
using Elvetix.Core.AdvancedRelationships.Desktop.Conditions;

namespace Elvetix.Core.AdvancedRelationships.Desktop
{
    public static class AdvRelDesktopHelper
    {
        #region Methods
        /// <summary>
        /// Each relation row triggers a full scan of every table, so the cost grows with rows times
        /// relations. Relations that fail to build are traced and skipped, not thrown.
        /// </summary>
        public static AdvRelDesktopCollection GetAdvancedRelationships(DataSet dsAdvRelsDesktop)
        {
            int RelationID = -1;

            DataTable dtRelation = dsAdvRelsDesktop.Tables["AdvRelsDesktop"];
            AdvRelDesktopCollection adrels = new AdvRelDesktopCollection(dtRelation.Rows.Count);

            foreach (DataRow dr in dtRelation.Rows)
            {
                // Deleted rows must be skipped before any column is read, because reading a field
                // of a deleted DataRow throws DeletedRowInaccessibleException.
                if (dr.RowState == DataRowState.Deleted) { continue; }
                RelationID = Convert.ToInt32(dr["RelationID"]);
                // The header table is rescanned for each row, so duplicate IDs produce duplicate
                // results. If two live header rows carry RelationID 5, this runs twice, and the
                // collection gets two relations built from the same rows.
                AdvancedRelationshipDesktop adRel = GetAdvancedRelationship(dsAdvRelsDesktop, RelationID);
                if (adRel == null)
                {
                    Trace.TraceWarning("Invalid Advanced Relationship with ID: " + RelationID);
                }
                else
                {
                    adrels.Add(adRel);
                }
            }

            return adrels;
        }


        /// <summary>
        /// DBNull Misc columns stay null here; an unknown ConditionType throws
        /// NotImplementedException from the factory.
        /// </summary>
        public static AdvRelTriggerConditionBase CreateTriggerCondition(DataRow dr)
        {
            string misc1 = null;
            string misc2 = null;
            string misc3 = null;
            string misc4 = null;
            string misc5 = null;
            // A DBNull ConditionType makes Convert.ToInt32 throw. The enum cast does no range
            // check, so an unknown number reaches the factory unchanged.
            AdvRelConditionType cndType = (AdvRelConditionType)Convert.ToInt32(dr["ConditionType"]);
            // The cast needs the column to hold a string; any other stored type throws
            // InvalidCastException.
            if (!Convert2.IsNull(dr["Misc1"])) { misc1 = (string)dr["Misc1"]; }
            if (!Convert2.IsNull(dr["Misc2"])) { misc2 = (string)dr["Misc2"]; }
            if (!Convert2.IsNull(dr["Misc3"])) { misc3 = (string)dr["Misc3"]; }
            if (!Convert2.IsNull(dr["Misc4"])) { misc4 = (string)dr["Misc4"]; }
            if (!Convert2.IsNull(dr["Misc5"])) { misc5 = (string)dr["Misc5"]; }

            AdvRelTriggerConditionBase cnd = AdvRelTriggerConditionBase.CreateTriggerCondition(cndType, misc1, misc2, misc3, misc4, misc5);
            // The ID is assigned after the factory returns, so the factory itself never sees it.
            cnd.ID = Convert.ToInt32(dr["ID"]);

            return cnd;
        }

        public static AdvancedRelationshipDesktop GetAdvancedRelationship(DataSet dsAdvRelsDesktop, int relationID)
        {
            AdvancedRelationshipDesktop AdRel = null;
            DataTable dtAdvRels = dsAdvRelsDesktop.Tables["AdvRelsDesktop"];
            DataRow drRel = null;
            DataTable dtTriggerConditions = null;
            DataTable dtActions = null;

            // The loop does not stop at a match, so if several rows share the RelationID, the last
            // row that is not deleted wins.
            for (int r = 0; r < dtAdvRels.Rows.Count; r++)
            {
                drRel = dtAdvRels.Rows[r];
                if ((drRel.RowState != DataRowState.Deleted) && (Convert.ToInt32(drRel["RelationID"]) == relationID))
                {
                    AdRel = new AdvancedRelationshipDesktop(relationID);
                    AdRel.Name = Convert.ToString(drRel["RelationName"]);
                    AdRel.ScreenContext = (AdvRelsDesktopScreenContexts)Convert.ToInt32(drRel["ScreenContext"]);
                    AdRel.TriggerType = (AdvRelTriggerType)Convert.ToInt32(drRel["TriggerType"]);
                }
            }
            // With no live header row, the condition and action tables are never read.
            if (AdRel == null)
            {
                return null;
            }

            // The tables are looked up by name. A missing table gives null from the indexer, and
            // the Rows access that follows throws NullReferenceException.
            dtTriggerConditions = dsAdvRelsDesktop.Tables["AdvRelTriggerConditions"];
            for (int r = 0; r < dtTriggerConditions.Rows.Count; r++)
            {
                drRel = dtTriggerConditions.Rows[r];
                if ((drRel.RowState != DataRowState.Deleted) && (Convert.ToInt32(drRel["RelationID"]) == relationID))
                {
                    // An exception thrown while building a condition is not caught here or in
                    // GetAdvancedRelationships. It stops the whole load, unlike a failed action,
                    // which only drops its relation.
                    AdvRelTriggerConditionBase trgCnd = CreateTriggerCondition(drRel);
                    AdRel.TriggerConditions.Add(trgCnd);
                }
            }

            dtActions = dsAdvRelsDesktop.Tables["AdvRelActionsDesktop"];
            for (int r = 0; r < dtActions.Rows.Count; r++)
            {
                drRel = dtActions.Rows[r];
                if ((drRel.RowState != DataRowState.Deleted) && (Convert.ToInt32(drRel["RelationID"]) == relationID))
                {
                    // A single action that cannot be created discards the whole relation, so the
                    // caller traces it as invalid.
                    AdvRelAction adRelAction = CreateAction(drRel);
                    if (adRelAction == null)
                    {
                        // Returning here discards the relation already built, including its
                        // conditions and any actions added from earlier rows.
                        return null;
                    }
                    AdRel.Actions.Add(adRelAction);
                }
            }

            return AdRel;
        }


        /// <summary>
        /// Unlike the conditions, DBNull Misc and Condition values become empty strings here, not
        /// null.
        /// </summary>
        public static AdvRelAction CreateAction(DataRow drAction)
        {
            int relationID = Convert.ToInt32(drAction["RelationID"]);
            int Priority = Convert.ToInt32(drAction["Priority"]);
            AdvRelsActionType actionType = (AdvRelsActionType)Convert.ToInt32(drAction["ActionType"]);
            string Misc1 = Convert.ToString(drAction["Misc1"]);
            string Misc2 = Convert.ToString(drAction["Misc2"]);
            string Misc3 = Convert.ToString(drAction["Misc3"]);
            string Misc4 = Convert.ToString(drAction["Misc4"]);
            string Misc5 = Convert.ToString(drAction["Misc5"]);
            string Condition = Convert.ToString(drAction["Condition"]);

            // A null result from the factory is passed up, and GetAdvancedRelationship turns it
            // into a rejected relation.
            AdvRelAction adRelAction = AdvRelAction.CreateAction(Priority, actionType, Misc1, Misc2, Misc3, Misc4, Misc5, Condition);
            if (adRelAction == null)
            {
                return null;
            }

            // The ID is set only on a successfully created action, taken from the row's own ID
            // column.
            adRelAction.ID = Convert.ToInt32(drAction["ID"]);
            return adRelAction;
        }

        #endregion
    }

    }
