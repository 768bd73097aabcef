/*
 * Supplies a fixed pair of skin name strings through one property.
 */
namespace DevExpress.UserSkins {
	public class BatchFlowSkin 
	{
		public BatchFlowSkin() {}
        /// <summary>
        /// Each read builds a new array, so caller changes never persist.
        /// </summary>
        public string[] SkinInfo1 { get { return new string[2] { "BatchflowSkin", "batchflowskin." }; } }
    }
}
