// Example for part 003: plays the Import/Export utility's part with the DBCopy server. It gets the
// converter by its ProgId as the utility does, exports every batch class of one capture data file (with
// the classes they use, their user assignments and sample pages) to a transfer folder, then imports them
// into another data file under the transfer mode given (rename by default), and prints what it did.
//   DBCopyExample.exe SOURCE_DATA.xml DEST_DATA.xml TRANSFER_FOLDER [rename|replace|skip]
using System;
using System.IO;
using System.Xml;
using Galtarix.ASBU.Configuration;
using Galtarix.Capture;
using Galtarix.DBCopy;
using Galtarix.IKdoLib;
using Galtarix.VBA.Interop;
using Interaction = Microsoft.VisualBasic.Interaction;

class Program
{
    static int Main(string[] args)
    {
        if (args.Length < 3)
        {
            Console.Error.WriteLine("usage: DBCopyExample.exe SOURCE_DATA.xml DEST_DATA.xml TRANSFER_FOLDER [rename|replace|skip]");
            return 2;
        }
        DorvolinAcTransferModes eMode = DorvolinAcTransferModes.acTransferRename;
        if (args.Length > 3 && args[3] == "replace")
            eMode = DorvolinAcTransferModes.acTransferReplace;
        else if (args.Length > 3 && args[3] == "skip")
            eMode = DorvolinAcTransferModes.acTransferSkip;
        string strTable = "BatchClass";
        Directory.CreateDirectory(args[2]);
        string strSetupXml = Path.Combine(args[2], "Setup.xml");
        string strRightsXml = Path.Combine(args[2], "Rights.xml");
        bool bTrue = true;

        // export: the source data file is the capture application's data file
        Environment.SetEnvironmentVariable(CaptureData.PathVariable, Path.GetFullPath(args[0]));
        KdoDatabase oSource = new KdoDatabase();
        DbXmlConverter oExport = (DbXmlConverter)Interaction.CreateObject("DBCopy.DbXmlConverter");
        oExport.Initialize(ref oSource);
        oExport.set_CopySamples(ref bTrue);
        string strFrom = AscentInfo.ServerPath, strTo = args[2];
        oExport.set_SourceExternalFilesPath(ref strFrom);
        oExport.set_DestExternalFilesPath(ref strTo);
        Collection oNames = new Collection();
        foreach (XmlElement e in CaptureData.Setup(oSource.Data).SelectNodes("BatchClasses/BatchClass"))
        {
            string strName = e.GetAttribute("Name");
            oNames.Add(strName);
            oExport.MarkMdbSetupObject(ref oSource, ref strTable, ref strName);
        }
        oExport.ExportMarkedSetupObjects(ref strSetupXml);
        oExport.ExportBatchDefRights(oSource, oNames, strRightsXml);
        Console.WriteLine("Exported " + oNames.Count + " batch class(es) of " + args[0] + " to " + strSetupXml);

        // import: the destination data file is now the capture application's data file
        Environment.SetEnvironmentVariable(CaptureData.PathVariable, Path.GetFullPath(args[1]));
        KdoDatabase oDest = new KdoDatabase();
        KdoDatabase oNoDb = null;
        DbXmlConverter oImport = (DbXmlConverter)Interaction.CreateObject("DBCopy.DbXmlConverter");
        Collection oInFile = oImport.GetNamesFromXml(ref strTable, ref strSetupXml, ref oNoDb);
        oImport.Initialize(ref oDest);
        oImport.set_TransferMode(ref eMode);
        oImport.set_CopySamples(ref bTrue);
        strFrom = args[2];
        strTo = AscentInfo.ServerPath;
        oImport.set_SourceExternalFilesPath(ref strFrom);
        oImport.set_DestExternalFilesPath(ref strTo);
        Collection oOldNames = new Collection();
        oImport.set_OldNameCollection(ref oOldNames);
        foreach (object oName in oInFile)
        {
            string strName = (string)oName;
            oImport.MarkXmlSetupObject(ref strSetupXml, ref strTable, ref strName);
        }
        oImport.ImportMarkedSetupObjects(ref oDest);
        oImport.ImportBatchDefRights(oDest, oImport.BatchDefsModified, strRightsXml);

        Console.WriteLine("Imported into " + args[1] + " (" + eMode + "):");
        foreach (object oName in oInFile)
        {
            string strOld = (string)oName;
            Console.WriteLine("  " + strOld + ": " + (oImport.BatchDefsModified.Contains(strOld)
                ? "BatchDefID " + oImport.BatchDefsModified[strOld] : "skipped"));
        }
        foreach (XmlElement e in CaptureData.Setup(oDest.Data).SelectNodes("BatchClasses/BatchClass"))
        {
            string strName = e.GetAttribute("Name");
            Console.WriteLine("  batch class " + e.GetAttribute("Id") + " '" + strName + "'"
                + (oOldNames.Contains(strName) ? " (renamed from '" + oOldNames[strName] + "')" : "")
                + ", users: " + e.SelectNodes("User").Count);
        }
        return 0;
    }
}
