/*
 * Holds an SpName string with its parameters as typed SqlParameter objects.
 */
using System.Data.SqlClient;

namespace Syveza.BFOnline.Library.DTO
{
    public class DbExecuteInfoV2
    {
        public string SpName { get; set; }
        public SqlParameter[] Parameters { get; set; }
    }
}
