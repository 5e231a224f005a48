// Stand-in for the quameTo database component (COM server): the Buffer class (`New Buffer`, COM
// class BufferClass), an in-memory list of names with their IDs and external IDs that the
// callers fill with AddItem and look up by name or by ID.
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class BufferStandIn : Buffer
    {
        private sealed class Item
        {
            internal string Name;
            internal int Id;
            internal int ExtID;
        }

        private readonly List<Item> items = new List<Item>();

        public void Clear() { items.Clear(); }

        public string Name(int Id) { Item item = items.Find(i => i.Id == Id); return item == null ? "" : item.Name; }

        public int ExtID(int Id) { Item item = items.Find(i => i.Id == Id); return item == null ? 0 : item.ExtID; }

        public int Id(string Name, int ExtID) { Item item = items.Find(i => i.Name == Name && i.ExtID == ExtID); return item == null ? 0 : item.Id; }

        public bool IDExists(string Name, int ExtID, ref int Id)
        {
            int found = this.Id(Name, ExtID);
            if (found != 0) Id = found;
            return found != 0;
        }

        public void AddItem(string Name, int Id, int ExtID) { items.Add(new Item { Name = Name, Id = Id, ExtID = ExtID }); }
    }
}
