/*
 * Write reads every row of the reader for the given ExportTable, so the caller gets the reader
 * back positioned past its last row.
 */
using System.Data;
using System.IO;

namespace Elvetix.Core.DatabaseExport
{
    public class ExportWriter
    {
        public ExportWriter(Stream stream)
        {
        }

        public void Write(ExportTable export, IDataReader reader)
        {
            for (int i = 0; i < reader.FieldCount; i++)
            {
            }

            // Read returns false after the last row, so the loop ends only when the reader is
            // exhausted.
            while (reader.Read())
            {
                for (int i = 0; i < reader.FieldCount; i++)
                {
                    reader.GetName(i);
                    _ = export.ExportIdentityColumn;
                }
            }
        }
    }
}
