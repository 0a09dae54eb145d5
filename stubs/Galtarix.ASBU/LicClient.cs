// Stand-in for the capture application's licence client (outside code): Galtarix.ASBU.ACLicClnt.
// No licence server can be had here: every request is refused with LicClientException.
using System;

namespace Galtarix.ASBU.ACLicClnt
{
    public class LicClientException : ApplicationException
    {
        public LicClientException(string strMessage) : base(strMessage) { }
    }

    public class LicClient
    {
        /// <summary>Asks the licence server for a licence of the feature: refused, always.</summary>
        public void Request(string strFeature)
        {
            throw new LicClientException("The licence server refused the request for " + strFeature + ".");
        }
    }
}
