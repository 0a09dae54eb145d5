// Stand-in for the capture application's admin database objects (outside code): what the
// Administration dialogs (part 006) need of Galtarix.AbsDB beyond AbsDB.cs.
using Galtarix.IKdoLib;

namespace Galtarix.AbsDB
{
    public partial class AbsAdminSession
    {
        /// <summary>A database handle on this session's data. The activation key is taken as given.</summary>
        public KdoDatabase GetKdoDatabase(string strActivate)
        {
            return new KdoDatabase(m_oData);
        }
    }
}
