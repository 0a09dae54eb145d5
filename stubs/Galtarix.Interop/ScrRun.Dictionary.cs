// Stand-in for the Scripting Dictionary (outside code, a COM class of the scripting runtime): a keyed
// table, over System.Collections.Hashtable.
using System.Collections;

namespace Galtarix.ScrRun.Interop
{
    public class Dictionary : Hashtable
    {
    }
}
