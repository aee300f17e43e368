using System;
using System.Reflection;
using Elvetix.Contracts.Data.Asset;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// Identifies one layout control: a member of ElvetixControlIDs, plus an index for the kinds that
    /// exist many times (ItemVar 3, HistoryVar 7). Used as a dictionary key, so equal IDs are equal.
    /// </summary>
    public class ElvetixControlID : IEquatable<ElvetixControlID>
    {
        public ElvetixControlID(ElvetixControlIDs id)
            : this(id, 0)
        {
        }

        public ElvetixControlID(ElvetixControlIDs id, int index)
        {
            ID = id;
            Index = index;
        }

        public ElvetixControlIDs ID { get; private set; }

        public int Index { get; private set; }

        /// <summary>
        /// The info attribute of the ID's enum member, or null when it has none.
        /// </summary>
        public ElvetixControlInfoAttribute Info
        {
            get
            {
                foreach (FieldInfo member in typeof(ElvetixControlIDs).GetFields(BindingFlags.Public | BindingFlags.Static))
                {
                    if ((ElvetixControlIDs)member.GetValue(null) == ID)
                    {
                        var info = (ElvetixControlInfoAttribute)Attribute.GetCustomAttribute(member, typeof(ElvetixControlInfoAttribute));
                        if (info != null)
                        {
                            return info;
                        }
                    }
                }
                return null;
            }
        }

        public bool Equals(ElvetixControlID other)
        {
            return other != null && other.ID == ID && other.Index == Index;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as ElvetixControlID);
        }

        public override int GetHashCode()
        {
            return ((int)ID * 397) ^ Index;
        }

        public override string ToString()
        {
            return Index == 0 ? Elvetix.Core.Utilities.EnumEx.GetDeclaredName(ID) : Elvetix.Core.Utilities.EnumEx.GetDeclaredName(ID) + Index.ToString();
        }
    }

    /// <summary>
    /// Tells which screen a control ID belongs to and, optionally, the container a new instance of it
    /// goes into.
    /// </summary>
    [AttributeUsage(AttributeTargets.Field)]
    public class ElvetixControlInfoAttribute : Attribute
    {
        public ElvetixControlInfoAttribute(DesktopClientProcessType processType)
            : this(processType, ElvetixControlContainerID.None)
        {
        }

        public ElvetixControlInfoAttribute(DesktopClientProcessType processType, ElvetixControlContainerID containerID)
        {
            ProcessType = processType;
            ContainerID = containerID;
        }

        public DesktopClientProcessType ProcessType { get; private set; }

        public ElvetixControlContainerID ContainerID { get; private set; }
    }
}
