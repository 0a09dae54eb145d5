// Stand-in for the capture application's database handle library (outside code): Galtarix.IKdoLib.
// A KdoDatabase is a handle on the capture stand-in's data file (CaptureData.cs).
using System.Xml;
using Galtarix.Capture;

namespace Galtarix.IKdoLib
{
    public partial class KdoDatabase
    {
        private readonly XmlDocument m_oData;

        public KdoDatabase() : this(CaptureData.Load()) { }

        public KdoDatabase(XmlDocument oData)
        {
            m_oData = oData;
        }

        /// <summary>The data file's contents as this handle sees them.</summary>
        public XmlDocument Data
        {
            get { return m_oData; }
        }

        /// <summary>Writes the handle's data back to the data file.</summary>
        public void Save()
        {
            CaptureData.Save(m_oData);
        }
    }
}
