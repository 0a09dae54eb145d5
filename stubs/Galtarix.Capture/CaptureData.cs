// Stand-in for the capture application (outside code, not to be had): its one XML data file,
// holding the setup (users, document classes with form types, folder classes, batch classes)
// and the runtime (batches made by imports). Every namespace of the stand-in reads and writes it
// here: the file is read at login/session start and written back on change.
//
// Path: the environment variable GALTARIX_CAPTURE_DATA, else CaptureData.xml beside the program.
//
// <CaptureData NextId="1">
//   <Setup BatchSepPatchCode="2">                          (patch code of the batch separator; none when absent)
//     <Users><User Id="" Name="" Password="" Admin="true|false"/></Users>
//     <FieldTypes><FieldType Id="" Name="" Type="1" Length=""/></FieldTypes>   (Type: the data type number)
//     <FolderClasses><FolderClass Id="" Name=""><IndexFields>(Field)*</IndexFields></FolderClass></FolderClasses>
//     <DocumentClasses>
//       <DocumentClass Id="" Name="">
//         <IndexFields><Field Id="" Name="" FieldType="" Required="true|false" Default=""/></IndexFields>
//         <Tables><Table Name=""><Field .../></Table></Tables>
//         <FormTypes><FormType Id="" Name=""/></FormTypes>
//       </DocumentClass>
//     </DocumentClasses>
//     <BatchClasses>
//       <BatchClass Id="" Name="" Description="" Priority="5" Published="true|false" ImageFolder="">
//         <BatchFields><Field .../></BatchFields>
//         <DocumentClass Name=""/>  <FolderClass Name=""/>   (the classes this batch class uses, by name)
//         <Separation Type="None|PatchCode|FixedPages|FormId" PatchCode="2" Pages=""/>
//         <User Name=""/>*                                  (users assigned to this batch class; DBCopy rights)
//       </BatchClass>
//     </BatchClasses>
//     <SiteProfiles><SiteProfile Id="" Name="" .../></SiteProfiles>   (Capture Network Server profiles; ImportExport)
//   </Setup>
//   <Batches><Batch Id="" Name="" BatchClass="" Description="" Priority="" .../></Batches>
// </CaptureData>
// Imports (AscentCaptureModule, part 005): <ACConfig><ScanProcessInterval>minutes</ScanProcessInterval></ACConfig>
// under CaptureData (ACConfig.Read); index Field/@Total="true" (expected batch totals); the batch:
//   <Batch ... State="Open|Ready" SingleDocProcessing=""><BatchFields/ExpectedBatchTotals>(Field Name Value)*</..>
//     <Pages>(Page Id ImportFile File FilePage OriginalFileName)*</Pages>   (loose; File: the copy in <server>/Images/<batch Id>/)
//     <Documents><Document Id FormType DocumentClass Folder="folder Id"><IndexFields/><Tables><Table Name><Row>(Field)*</Row>
//       </Table></Tables><Pages/></Document></Documents>   <Folders><Folder Id FolderClass><IndexFields/>(Folder)*</Folder></Folders>
// Parts add attributes they need beside these, and note them here.
// Semaphores (CaptureDataObjects): lock files "<data file>.locks/<Class>.<Id>.lock" holding the holder's process id.
// Separator sheets (AbsDB.SepSheet.cs, part 001): BatchClass/@LastPublished (xs:dateTime); BatchClass/IndexFields/Field
//   (batch-level index fields); Separation/@Recognizer="Standard|SepSheet" (the recognizer that reads PatchCode, a
//   mask: 1 Patch 3, 2 Patch 2, 4 Patch T, 8 Patch 1, 16 Patch 4, 32 Patch 6) and @FormIdMethod (2: form by separator sheet).
// Field/@FieldType names a FieldType (DBCopy). Sample pages of a form type: <server path>/SamplePages/<FormType Id>/.
using System;
using System.IO;
using System.Xml;
using Galtarix.ASBU.Configuration;

namespace Galtarix.Capture
{
    public static class CaptureData
    {
        public const string PathVariable = AscentInfo.CaptureDataVariable;

        public static string FilePath
        {
            get { return AscentInfo.CaptureDataFile; }
        }

        /// <summary>Reads the data file; an absent file gives an empty setup.</summary>
        public static XmlDocument Load()
        {
            XmlDocument doc = new XmlDocument();
            if (File.Exists(FilePath))
                doc.Load(FilePath);
            else
                doc.LoadXml("<CaptureData NextId=\"1\"><Setup/><Batches/></CaptureData>");
            return doc;
        }

        public static void Save(XmlDocument doc)
        {
            string dir = Path.GetDirectoryName(Path.GetFullPath(FilePath));
            Directory.CreateDirectory(dir);
            doc.Save(FilePath);
        }

        /// <summary>The child element of that name, created when it is missing.</summary>
        public static XmlElement Child(XmlElement parent, string name)
        {
            XmlElement child = parent[name];
            if (child == null)
                child = (XmlElement)parent.AppendChild(parent.OwnerDocument.CreateElement(name));
            return child;
        }

        /// <summary>The first element on that path whose Name is the name (names compare without case), or null.</summary>
        public static XmlElement Named(XmlNode parent, string path, string name)
        {
            foreach (XmlElement e in parent.SelectNodes(path))
                if (string.Equals(e.GetAttribute("Name"), name, StringComparison.OrdinalIgnoreCase))
                    return e;
            return null;
        }

        public static XmlElement Setup(XmlDocument doc) { return Child(doc.DocumentElement, "Setup"); }

        public static XmlElement Batches(XmlDocument doc) { return Child(doc.DocumentElement, "Batches"); }

        /// <summary>A new id, unique within the data file.</summary>
        public static int NextId(XmlDocument doc)
        {
            XmlElement root = doc.DocumentElement;
            int id;
            if (!int.TryParse(root.GetAttribute("NextId"), out id) || id < 1)
                id = 1;
            foreach (XmlElement e in doc.SelectNodes("//*[@Id]"))
            {
                int used;
                if (int.TryParse(e.GetAttribute("Id"), out used) && used >= id)
                    id = used + 1;
            }
            root.SetAttribute("NextId", (id + 1).ToString());
            return id;
        }
    }
}
