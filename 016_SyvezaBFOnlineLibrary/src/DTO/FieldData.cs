/*
 * Holds a named value together with a second OrigValue slot. Constructors take no arguments, a
 * name and value, or all three.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class FieldData : ICloneable
    {
        public FieldData()
        {
            this.Name = "";
            this.Value = null;
            this.OrigValue = null;
        }

        public FieldData(string name, object value, object origValue)
        {
            this.Name = name;
            this.Value = value;
            this.OrigValue = origValue;
        }

        /// <summary>
        /// OrigValue is left null here.
        /// </summary>
        public FieldData(string name, object value)
        {
            this.Name = name;
            this.Value = value;
            this.OrigValue = null;
        }

        public string Name { get; set; }
        public object Value { get; set; }
        public object OrigValue { get; set; }

        /// <summary>
        /// Copies the three references into a new FieldData. A mutable object in Value or OrigValue
        /// is shared between both copies, not duplicated.
        /// </summary>
        public object Clone()
        {
            FieldData newdata = new FieldData();
            newdata.Name = this.Name;
            newdata.Value = this.Value;
            newdata.OrigValue = this.OrigValue;
            return newdata;
        }

    }
}
