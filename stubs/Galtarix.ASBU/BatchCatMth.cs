// Stand-in for the capture application's base utilities (outside code): the batch catalog's settings
// kept in the server folder. Read from BatchCat.mth there: lines "Name=Value" with the names
// Server, SystemAdminAccount and SystemAdminPassword.
using System;
using System.Collections.Generic;
using System.IO;

namespace Galtarix.ASBU.Configuration
{
    public class BatchCatMth
    {
        private readonly Dictionary<string, string> m_oValues = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public BatchCatMth(string strServerPath)
        {
            foreach (string strLine in File.ReadAllLines(Path.Combine(strServerPath, "BatchCat.mth")))
            {
                int nEquals = strLine.IndexOf('=');
                if (nEquals > 0)
                    m_oValues[strLine.Substring(0, nEquals).Trim()] = strLine.Substring(nEquals + 1).Trim();
            }
        }

        public string Server { get { return Value("Server"); } }
        public string SystemAdminAccount { get { return Value("SystemAdminAccount"); } }
        public string SystemAdminPassword { get { return Value("SystemAdminPassword"); } }

        private string Value(string strName)
        {
            string strValue;
            return m_oValues.TryGetValue(strName, out strValue) ? strValue : "";
        }
    }
}
