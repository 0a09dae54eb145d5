// Stand-in for the capture application's base utilities (outside code): its error exception.
using System;

namespace Galtarix.ASBU.Error
{
    public class DorvolinException : ApplicationException
    {
        private readonly int m_nError;

        public DorvolinException(int nError, string strMessage) : base(strMessage)
        {
            m_nError = nError;
        }

        /// <summary>The capture application's error number.</summary>
        public int Error
        {
            get { return m_nError; }
        }
    }
}
