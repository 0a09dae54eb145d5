// Stand-in for the capture application's configuration library (outside code, not to be had):
// Galtarix.ACConfiguration.ACConfig reads the application's settings, kept in the capture
// stand-in's data file as <ACConfig> (see CaptureData.cs), as XML text.
using System.Xml;
using Galtarix.Capture;

namespace Galtarix.ACConfiguration
{
    public class ACConfig
    {
        private bool m_bInitialized;

        /// <summary>Opens the settings; the stand-in has one store, so both names are not used.</summary>
        public void Initialize(string strServerPath, string strLocalPath)
        {
            m_bInitialized = true;
        }

        /// <summary>The settings as XML text: the data file's ACConfig element, an empty one when it has none.</summary>
        public string Read()
        {
            if (!m_bInitialized)
                throw new System.InvalidOperationException("ACConfig.Initialize was not called.");
            XmlElement oConfig = CaptureData.Load().DocumentElement["ACConfig"];
            return oConfig == null ? "<ACConfig/>" : oConfig.OuterXml;
        }
    }
}
