/*
 * Static helpers that write errors to the capture log and show message boxes captioned with the
 * admin resource title.
 */
using System.Windows.Forms;

using Galtarix.ASBU.Log;

namespace Galtarix.AdminDialogs
{
    internal class Utility
    {
        internal static void LogError(string strSource, int nErrorCode, string strMessage)
        {
            Galtarix.ASBU.Log.CaptureLog oLogging = new Galtarix.ASBU.Log.CaptureLog();
            // Only the source, the error code and the message are passed; the other numeric fields
            // are 0 and the two trailing strings are empty.
            oLogging.LogError(strSource, 0, 0, nErrorCode, 0, 0, strMessage, "", "");
        }

        internal static void ShowExclamationBox(string strMessage)
        {
            Utility.ShowMessageBox(strMessage,
												AdminDialogResources.KCAdmin,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation);
        }

        internal static void ShowMessageBox(string strMessage, string strCaption, MessageBoxButtons eButtons, MessageBoxIcon eIcon)
        {
            MessageBox.Show(strMessage, strCaption, eButtons, eIcon);
        }
    }

}
