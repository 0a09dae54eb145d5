/*
 * Declares the dual COM interface through which clients open the batch import and export dialogs.
 * AdminDialogCom implements it and exposes no class interface of its own.
 */
using System;
using Galtarix.AbsDB;
using System.Runtime.InteropServices;

namespace Galtarix.AdminDialogs
{
	[ComVisible( true )]
	[Guid ("77519FFE-868C-46e1-B7FE-F177C13D8A1A" ) ]
	[InterfaceType( ComInterfaceType.InterfaceIsDual ) ]
	public interface IAdminDialogCom
	{
        int ShowBatchImportDialog(string strCabFile, AbsAdminSession oAdSession, out int[] nBatchID, out string[] strOldBCNames, out int nBatchClassCount, out bool bBatchCatalogUpdated);
        int ShowBatchExportDialog(AbsAdminSession oAdSession, out int[] nBatchID, out string[] strBCNames, out int nBatchClassCount);
        void CloseExportDialog(bool bCleanupOnly);
    }
}
