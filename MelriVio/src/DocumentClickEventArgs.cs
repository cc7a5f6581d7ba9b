using System;

namespace MelriVio
{
    /// <summary>
    /// The order document clicked in a document history list.
    /// </summary>
    public class DocumentClickEventArgs : EventArgs
    {
        public DocumentClickEventArgs(int documentId)
        {
            DocumentId = documentId;
        }

        public int DocumentId { get; private set; }
    }
}
