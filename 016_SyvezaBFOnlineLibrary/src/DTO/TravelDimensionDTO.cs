/*
 * TravelDimension describes one column setting for travel use: list profile, column name and type,
 * caption, default value, order, and visibility and required flags. TravelDimensionItem is one
 * selectable value with two descriptions and an active flag.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class TravelDimension
    {
        
        public Guid id { get; set; }
        public Guid listProfileId { get; set; }
        public string columnName { get; set; }
        public string defaultValue { get; set; }
        public bool readOnly { get; set; }
        public int displayIndex { get; set; }
        public bool visible { get; set; }
        public int columnType { get; set; }
        public string caption { get; set; }
        public bool mandatory { get; set; }
        public bool selectiveAccounting { get; set; }
        public bool usedInTravel { get; set; }
        public bool travelRequired { get; set; }

    }

    public class TravelDimensionItem
    {
        public string value { get; set; }

        public string description { get; set; }

        public string travelDescription { get; set; }

        public bool active { get; set; }
    }
}
