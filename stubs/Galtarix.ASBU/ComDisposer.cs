// Stand-in for the capture application's base utilities (outside code): releases a COM object at
// the end of a using block. Stand-ins are managed objects: those it disposes when disposable.
using System;
using System.Runtime.InteropServices;

namespace Galtarix.ASBU.Interop
{
    public sealed class ComDisposer : IDisposable
    {
        private object m_oObject;

        public ComDisposer(object oObject)
        {
            m_oObject = oObject;
        }

        public void Dispose()
        {
            if (m_oObject != null && Marshal.IsComObject(m_oObject))
                Marshal.ReleaseComObject(m_oObject);
            else if (m_oObject is IDisposable)
                ((IDisposable)m_oObject).Dispose();
            m_oObject = null;
        }
    }
}
