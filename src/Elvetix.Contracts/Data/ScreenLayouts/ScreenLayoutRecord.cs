using System;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Runtime.Serialization;
using System.ServiceModel;
using System.Text;

namespace Elvetix.Contracts.Data.ScreenLayouts
{
    [DataContract]
    public class ScreenLayoutRecord
    {
        public ScreenLayoutRecord()
        { }

        /// <summary>
        /// Expects the columns Layout_Name, Layout_Description, Layout_Data, Layout_Image and
        /// Layout_Screen. A missing column throws.
        /// </summary>
        public ScreenLayoutRecord(DataRow drLayout)
        {
            // Convert.ToString turns DBNull into an empty string, which the check below maps back
            // to null.
            this.Name = Convert.ToString(drLayout["Layout_Name"]);
            // Name will never be an empty string, must always have a value
            if (String.IsNullOrEmpty(this.Name))
            {
                this.Name = null;
            }
            this.Description = Convert.ToString(drLayout["Layout_Description"]);
            // Same with description; if empty send a null string
            if (String.IsNullOrEmpty(this.Description))
            {
                this.Description = null;
            }
            object value = drLayout["Layout_Data"];
            // Only assigned when not DBNull, so a null column leaves the property null. A value
            // that is not byte[] throws InvalidCastException.
            if (value != Convert.DBNull)
            {
                this.LayoutData = (Byte[]) value;
            }
            // This might be null or undefined, which is okay.
            value = drLayout["Layout_Image"];
            if (value != Convert.DBNull)
            {
                this.LayoutImage = (Byte[])value;
            }
            // Layout_Screen must hold a value, because Convert.ToInt32 throws on DBNull.
            this.LayoutType = Convert.ToInt32(drLayout["Layout_Screen"]);
        }

        [DataMember]
        public string Name
        {
            get;
            set;
        }

        [DataMember]
        public string Description
        {
            get;
            set;
        }

        [DataMember]
        public int LayoutType
        {
            get;
            set;
        }

        [DataMember]
        public byte[] LayoutData
        {
            get;
            set;
        }

        [DataMember]
        public byte[] LayoutImage
        {
            get;
            set;
        }

        public void SetLayoutData(string layoutXml)
        {
            // Stored as UTF-8 without a byte order mark. A null string throws
            // ArgumentNullException.
            this.LayoutData = System.Text.Encoding.UTF8.GetBytes(layoutXml);
        }

        public void SetLayoutImage(Image layoutImage)
        {
            // Set to null if the image passed in is null
            if (layoutImage == null)
            {
                this.LayoutImage = null;
                return;
            }
            // Save image in memory stream
            using (MemoryStream ms = new MemoryStream())
            {
                // Save the images (always in Png format for now, switch to class member if needed)
                layoutImage.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                // Flush does nothing for a MemoryStream. ToArray returns a copy of the written
                // bytes.
                ms.Flush();
                this.LayoutImage = ms.ToArray();
            }
        }
    }
}
