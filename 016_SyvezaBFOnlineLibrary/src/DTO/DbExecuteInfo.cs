/*
 * Holds an SpName string with its parameters as an untyped ArrayList.
 */
using System.Collections;

namespace Syveza.BFOnline.Library.DTO
{
    public class DbExecuteInfo
    {
        public string SpName { get; set; }
        public ArrayList Parameters { get; set; }
    }
}
