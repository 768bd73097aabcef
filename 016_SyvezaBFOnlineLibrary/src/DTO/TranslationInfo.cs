/*
 * Holds one translated text: its key, language key and text, plus flags for master-only use and
 * templates.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class TranslationInfo
    {
        public Guid Id { get; set; }
        public string KeyName { get; set; }
        public string LanguageKey { get; set; }
        public string Text { get; set; }
        public bool UseInMasterOnly { get; set; }
        public bool IsTemplate { get; set; }
    }
}
