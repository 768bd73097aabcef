/*
 * Describes one custom-list profile: its name, its amount and validation amount field names,
 * whether it uses a template, its translation profile, an Attrib number and its visibility.
 */
using System;

namespace Syveza.BFOnline.Library.DTO.CustomList
{
    public class Profile
    {
        public Guid Id { get; set; }
        public string Name { get; set; }
        public string AmountField { get; set; }
        public string ValidateAmountField { get; set; }
        public bool UseTemplate { get; set; }
        public string TranslationProfile { get; set; }
        public int Attrib { get; set; }
        public bool Visible { get; set; }
    }
}
