// Stand-in for the capture application's profile configuration (outside code):
// Galtarix.ACIS.ACISConfiguration.AcisProfileManager. Every profile operation needs a licence from the
// licence client, which here always refuses (LicClientException).
using System;
using Galtarix.ASBU.ACLicClnt;

namespace Galtarix.ACIS.ACISConfiguration
{
    public class AcisProfileManager : IDisposable
    {
        private readonly LicClient m_oLicense = new LicClient();

        /// <summary>Loads the administration extensions of the profiles.</summary>
        public void InitAdminExtensions()
        {
            m_oLicense.Request("Administration");
        }

        public void Refresh()
        {
            m_oLicense.Request("Administration");
        }

        public void UpdateAllProfiles(bool bForce)
        {
            m_oLicense.Request("Administration");
        }

        public void BroadcastChangeNotification()
        {
            m_oLicense.Request("Administration");
        }

        public void Dispose()
        {
        }
    }
}
