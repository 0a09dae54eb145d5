// Stand-in for the VB6 compatibility library (outside code, not on this machine): ListBoxItem, a list or
// combo box entry carrying the VB6 ItemData number beside its text; the box shows the text.
namespace Microsoft.VisualBasic.Compatibility.VB6
{
    public class ListBoxItem
    {
        public string ItemString;
        public int ItemData;

        public ListBoxItem(string ItemString, int ItemData)
        {
            this.ItemString = ItemString;
            this.ItemData = ItemData;
        }

        public override string ToString()
        {
            return ItemString;
        }
    }
}
