/*
 * A typed SelectableCollectionBase of Explorer items with lookup by index and by name. Items
 * created by New are not added; Add routes through CollectionBase.Add, which subscribes to their
 * events.
 */
using System.Collections.Generic;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;

namespace RSObjectModel
{
    public class ExplorerCollection : SelectableCollectionBase
    {
        public ExplorerCollection(object parent)
            : base(false, parent)
        {
        }

        public int Add(Explorer Explorer)
        {
            return base.Add(Explorer);
        }

        public void Remove(Explorer Explorer)
        {
            base.Remove(Explorer);
        }

        public Explorer this[int index]
        {
            get { return (Explorer)base[index]; }
            // Replaces the slot through the base indexer, skipping the subscriptions and parent
            // assignment that Add performs.
            set { base[index] = value; }
        }

        /// <summary>
        /// A linear scan using case-sensitive ordinal string equality. With duplicate names the
        /// earliest item wins; with no match the result is null.
        /// </summary>
        public Explorer this[string name]
        {
            get
            {
                foreach (Explorer item in this)
                {
                    if (item.Name == name)
                    {
                        return item;
                    }
                }
                return null;
            }
        }

        public Explorer Selected
        {
            get
            {
                return (Explorer)base.Selected;
            }
            set
            {
                base.Selected = value;
            }
        }

        /// <summary>
        /// Only constructs the Explorer; it is not in the collection until Add is called.
        /// </summary>
        public Explorer New(string name, object tag, object parent)
        {
            return new Explorer(name, tag, parent);
        }
    }
}
