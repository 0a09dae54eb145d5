// Stand-in for the VBA Collection (outside code, a COM class of the VBA library): over
// Microsoft.VisualBasic.Collection, items found by key.
using System.Collections;

namespace Galtarix.VBA.Interop
{
    public class Collection : IEnumerable
    {
        private readonly Microsoft.VisualBasic.Collection m_oItems = new Microsoft.VisualBasic.Collection();

        public void Add(object Item, string Key = null, object Before = null, object After = null)
        {
            m_oItems.Add(Item, Key, Before, After);
        }

        public int Count
        {
            get { return m_oItems.Count; }
        }

        public object this[string Key]
        {
            get { return m_oItems[Key]; }
        }

        public bool Contains(string Key)
        {
            return m_oItems.Contains(Key);
        }

        public IEnumerator GetEnumerator()
        {
            return m_oItems.GetEnumerator();
        }
    }
}
