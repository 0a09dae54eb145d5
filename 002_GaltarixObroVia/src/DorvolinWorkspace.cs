namespace Galtarix.ObroVia
{
	/// <summary>
	/// The library's workspace: logs errors to the capture application's error log.
	/// </summary>
	public class DorvolinWorkspace
	{
		public void LogError(string strSource, int nModule, int nBatchID, int nError, int nLine, int nSeverity,
			string strMessage, string strBatchName, string strExtra)
		{
			string strDetail = string.Format("module={0} batch={1} line={2} severity={3} {4} {5}",
				nModule, nBatchID, nLine, nSeverity, strBatchName, strExtra).Trim();
			ACLog.ACErrorLog.LogError(strSource, nError, strMessage, strDetail);
		}
	}
}
