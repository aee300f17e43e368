/*
 * Builds the in-memory table layout of the email queue and fills new queue rows with a random id,
 * the message, the current local time, zero retries and a "Not Sent" status.
 */
using System;
using System.Data;
using Elvetix.Core.Email;

namespace Elvetix.Core
{
    public static class ZenneRixDbSchemaHelper
    {
        public static class Email {
            private static readonly Random QueueIdRandom = new Random();

            /// <summary>
            /// Creates an empty table named "Email_Queue" with eleven columns; CreateEmailDataRow
            /// writes nine of them by name.
            /// </summary>
            public static DataTable CreateEmailOutboxDataTable() {
                var result = new DataTable("Email_Queue") {
                    Columns = {
                        {"Email_QueueId", typeof(Int32)},
                        {"Email_To", typeof(String)},
                        {"Email_Subject", typeof(String)},
                        {"Email_Body", typeof(String)},
                        {"Email_QueueDate", typeof(DateTime)},
                        {"Email_QueueRetries", typeof(Int32)},
                        {"Email_QueueStatus", typeof(String)},
                        {"QueueStatusCode", typeof(Int32)},
                        {"Email_SendDate", typeof(DateTime)},
                        {"Email_BodyType", typeof(Int32)},
                        {"ProfileID", typeof(Int32)}
                    }
                };

                return result;
            }

            public static DataRow CreateEmailDataRow(DataTable dtEmailOutbox, String toAddress, String subject, String body, EmailBodyType bodyType, Int32 profileId) {
                // NewRow gives a row with the table's schema but does not add it, so the caller
                // must call Rows.Add; the table must have these column names, or the indexer
                // throws ArgumentException.
                var dr = dtEmailOutbox.NewRow();
                // The id is random, with no check for duplicates. All calls share one Random, so
                // calls made close together do not reuse the same seed.
                lock (QueueIdRandom) {
                    // Values range from 1 to Int32.MaxValue - 1, since the upper bound of Next is
                    // exclusive.
                    dr["Email_QueueId"] = QueueIdRandom.Next(1, Int32.MaxValue);
                }
                dr["Email_To"] = toAddress;
                dr["Email_Subject"] = subject;
                dr["Email_Body"] = body;
                dr["Email_BodyType"] = bodyType;
                dr["ProfileID"] = profileId;
                dr["Email_QueueDate"] = DateTime.Now;
                dr["Email_QueueRetries"] = 0;
                // QueueStatusCode and Email_SendDate are left as DBNull.
                dr["Email_QueueStatus"] = "Not Sent";
                return dr;
            }
        }
    }
}
