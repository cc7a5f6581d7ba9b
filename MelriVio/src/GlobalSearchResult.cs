using System;

namespace MelriVio
{
    /// <summary>
    /// One row of the global search: the record's Id, display name, entity type and, for orders,
    /// the document type.
    /// </summary>
    public class GlobalSearchResult
    {
        public int Id { get; set; }
        public string DisplayName { get; set; }
        public Type EntityType { get; set; }
        public string SubType { get; set; }
    }
}
