/*
 * Three levels for a decline note: not shown (0), optional (1) or mandatory (2).
 */
namespace Syveza.BFOnline.Library.DTO
{
    public enum DeclineNoteDisplayMode
    {
	    DoNotDisplay = 0x00,
    	DisplayOptional = 0x01,
		DisplayMandatory = 0x02
    }
}
