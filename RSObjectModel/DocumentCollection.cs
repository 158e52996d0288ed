/*
 * A typed wrapper over SelectableCollectionBase for Document items, constructed with false as the
 * base's first argument. New only builds a Document with a null parent; the caller must pass it to
 * Add, and CollectionBase.Add then makes this collection its parent.
 */
namespace RSObjectModel
{
    public class DocumentCollection : SelectableCollectionBase
    {
        public int Add(Document doc)
        {
            return base.Add(doc);
        }

        /// <summary>
        /// Private, so this typed indexer is usable only inside this class; outside code has no
        /// index access to documents through it.
        /// </summary>
        private new Document this[int index]
        {
            get { return (Document)base[index]; }
        }

        /// <summary>
        /// The cast means a non-Document stored in the base selection would throw on read.
        /// </summary>
        public new Document Selected
        {
            get
            {
                return (Document)base.Selected;
            }

            set
            {
                base.Selected = value;
            }
        }

        public Document New(string name, string type, string id)
        {
            return new Document(name, type, id, null);
        }

        public DocumentCollection(object parent)
            : base(false, parent)
        {
        }
    }
}
