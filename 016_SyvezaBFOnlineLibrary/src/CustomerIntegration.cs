/*
 * Holds one customer integration as two enum values cast from raw integers. C# enum casts do not
 * check the value, so an integer with no named member is kept as is.
 */
using Syveza.BFOnline.Library.Enums;

namespace Syveza.BFOnline.Library
{
    public class CustomerIntegration
    {
		public CustomerIntegration(int integrationTypeInt, int integrationDocumentTypeInt)
        {
            IntegrationType = (IntegrationTypeConversion)integrationTypeInt;
            IntegrationDocumentType = (IntegrationDocumentType)integrationDocumentTypeInt;
        }

        public IntegrationTypeConversion IntegrationType { get; set; }
        public IntegrationDocumentType IntegrationDocumentType { get; set; }
    }
}
