/*
 * Holds one column's display settings in private fields behind plain properties: owner Guid,
 * column name, width, visibility and display index. It can copy itself.
 */
using System;


namespace Syveza.BFOnline.Library.DTO
{
    public class EditColumnProperty : ICloneable
    {
        /// <summary>
        /// Defaults: empty Guid and name, width 0, visible, display index 0.
        /// </summary>
        private Guid _ObjectId = Guid.Empty;
        private string _ColumnName = String.Empty;
        private int _Width = 0;
        private bool _Visible = true;
        private int _DisplayIndex = 0;

        public int DisplayIndex
        {
            get { return _DisplayIndex; }
            set { _DisplayIndex = value; }
        }


        public Guid ObjectID
        {
            get { return _ObjectId; }
            set { _ObjectId = value; }
        }

        public string ColumnName
        {
            get { return _ColumnName; }
            set { _ColumnName = value; }
        }

        public int Width
        {
            get { return _Width; }
            set { _Width = value; }
        }

        public bool Visible
        {
            get { return _Visible; }
            set { _Visible = value; }
        }

        /// <summary>
        /// MemberwiseClone copies every field. All are value types or an immutable string, so
        /// changes to the copy never reach the original. The result is typed object, so callers
        /// cast it back.
        /// </summary>
        public object Clone()
        {
            return this.MemberwiseClone();
        }
    }

   
}
