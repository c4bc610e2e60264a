// Stand-in members of the control suite's SubObjectBase (Infragistics.Shared) that the grid (part 014) uses.
using System;
using System.Runtime.Serialization;

namespace Infragistics.Shared
{
    public abstract partial class SubObjectBase
    {
        /// <summary>The value behind Tag, under the name derived classes use.</summary>
        protected object tagValue
        {
            get { return this.Tag; }
            set { this.Tag = value; }
        }

        /// <summary>Writes the tag when it is set and serializable.</summary>
        protected void SerializeTag(SerializationInfo info)
        {
            if (this.Tag != null && this.Tag.GetType().IsSerializable)
                info.AddValue("Tag", this.Tag);
        }

        /// <summary>Reads the tag back from its entry.</summary>
        protected void DeserializeTag(SerializationEntry entry)
        {
            if (entry.Name == "Tag")
                this.Tag = entry.Value;
        }

        public void ResetTag() { this.Tag = null; }
    }
}
