/*
 * A typed SelectableCollectionBase of Inspector items with index and name lookup. Items built by
 * New stay outside the collection until Add is called, and Add is where CollectionBase subscribes
 * to their events.
 */
using System.Collections.Generic;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;

namespace RSObjectModel
{
    public class InspectorCollection : SelectableCollectionBase
    {
        public InspectorCollection(object parent)
            : base(false, parent)
        {
        }

        public int Add(Inspector Inspector)
        {
            return base.Add(Inspector);
        }

        public void Remove(Inspector Inspector)
        {
            base.Remove(Inspector);
        }

        public Inspector this[int index]
        {
            get { return (Inspector)base[index]; }
            // Writes the slot directly, so the new inspector gets no event subscriptions from this
            // collection.
            set { base[index] = value; }
        }

        /// <summary>
        /// Returns the first item whose Name matches exactly, case-sensitively, or null if none
        /// matches. An item with a null Name matches a null lookup.
        /// </summary>
        public Inspector this[string name]
        {
            get
            {
                foreach (Inspector item in this)
                {
                    if (item.Name == name)
                    {
                        return item;
                    }
                }
                return null;
            }
        }

        public Inspector Selected
        {
            get
            {
                return (Inspector)base.Selected;
            }
            set
            {
                base.Selected = value;
            }
        }

        /// <summary>
        /// Creates an Inspector with the given parent but does not add it; the parent is kept as
        /// passed, because Add sets Parent only when it is null.
        /// </summary>
        public Inspector New(string name, object tag, object parent)
        {
            return new Inspector(name, tag, parent);
        }
    }
}
