// Stand-in for the VB6 compatibility library (outside code, not on this machine): Support.GetItemData,
// the VB6 ItemData number of a list or combo box entry. An entry carries it as a ListBoxItem
// (ListBoxItem.cs); any other entry has none (0). A VB module, as in the library, so VB calls it unqualified.
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static partial class Support
    {
        public static int GetItemData(ComboBox cbo, int Index)
        {
            return ItemData(cbo.Items[Index]);
        }

        public static int GetItemData(ListBox lst, int Index)
        {
            return ItemData(lst.Items[Index]);
        }

        private static int ItemData(object oItem)
        {
            ListBoxItem oListBoxItem = oItem as ListBoxItem;
            return oListBoxItem == null ? 0 : oListBoxItem.ItemData;
        }
    }
}
