// Stand-in for the capture application's import module (outside code, not to be had):
// Galtarix.AscentCaptureModule, the import login and the batches, folders, documents, pages, index
// fields and tables an import makes. The setup comes from the capture stand-in's data file
// (CaptureData.cs), read at login; each batch is kept there (Batches/Batch) and written back when it
// is closed or deleted. Imported images are copied to Images/<batch id>/ in the server folder
// (AscentInfo.ServerPath). Errors are COM errors, as from the application (see ImportError).
// The hardware-key check (ImportLogin.SetLicInstanceID) always fails: the licence stays in force.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Xml;
using Galtarix.ASBU.Configuration;
using Galtarix.ASBU.Log;
using Galtarix.Capture;

namespace Galtarix.AscentCaptureModule
{
    /// <summary>The application's import errors: the low word of the COM error &amp;H800A0000 + n.</summary>
    public static class ImportError
    {
        public const int NoHardwareKey = 0x19, NoUser = 2121, NotPrivileged = 2122,
            NoBatchClass = 2131, DuplicateBatchName = 2132, BadBatchName = 2133, BadDescription = 2134,
            BadPriority = 2135, NoFormType = 2141, NoFolderClass = 2142, NoField = 2143, BadFieldValue = 2144,
            NoTable = 2145, NoImageFile = 2151, BadImageFormat = 2152, BadOriginalFileName = 2153;

        internal static COMException Make(int nCode, string strMessage)
        {
            return new COMException(strMessage, unchecked((int)0x800A0000) | nCode);
        }
    }

    public class ImportLogin
    {
        public bool EnableSecurityBoost { get; set; }

        /// <summary>The hardware-key check: there is no hardware key here, so it always fails.</summary>
        public void SetLicInstanceID(int nLicInstanceID)
        {
            throw ImportError.Make(ImportError.NoHardwareKey, "No hardware key was found for the licence.");
        }

        /// <summary>
        /// Checks the user against Setup/Users (with no users there the application runs without user
        /// profiles and takes anyone); only an Admin user may import.
        /// </summary>
        public Application Login(string strUserID, string strPassword)
        {
            XmlDocument oData = CaptureData.Load();
            XmlElement oSetup = CaptureData.Setup(oData);
            if (oSetup.SelectNodes("Users/User").Count > 0)
            {
                XmlElement oUser = CaptureData.Named(oSetup, "Users/User", strUserID ?? "");
                if (oUser == null || oUser.GetAttribute("Password") != (strPassword ?? ""))
                    throw ImportError.Make(ImportError.NoUser, "Unknown user ID or wrong password.");
                if (oUser.GetAttribute("Admin") != "true")
                    throw ImportError.Make(ImportError.NotPrivileged, "The user may not import batches.");
            }
            return new Application(oData);
        }

        public void Logout()
        {
        }

        /// <summary>One entry in the application's error log (CaptureLog).</summary>
        public void LogError(int nError, int nBase, int nNumber, string strMessage, string strSource, int nLine)
        {
            new CaptureLog().LogError(strSource, nBase, 0, nNumber, nLine, 0, strMessage, "",
                "XML import error " + nError.ToString(CultureInfo.InvariantCulture));
        }
    }

    public class Application
    {
        internal readonly XmlDocument Data;

        internal Application(XmlDocument oData)
        {
            Data = oData;
        }

        /// <summary>A new open batch of that batch class; an empty name is made from the class and the batch id.</summary>
        public Batch CreateBatch(string strBatchClassName, string strBatchName)
        {
            XmlElement oClass = CaptureData.Named(CaptureData.Setup(Data), "BatchClasses/BatchClass", strBatchClassName ?? "");
            if (oClass == null)
                throw ImportError.Make(ImportError.NoBatchClass, "No batch class " + strBatchClassName + ".");
            int nId = CaptureData.NextId(Data);
            if (string.IsNullOrEmpty(strBatchName))
                strBatchName = oClass.GetAttribute("Name") + " " + nId.ToString(CultureInfo.InvariantCulture);
            if (strBatchName.Length > 32 || strBatchName.IndexOfAny("\\/:*?\"<>|".ToCharArray()) >= 0)
                throw ImportError.Make(ImportError.BadBatchName, "Bad batch name " + strBatchName + ".");
            if (CaptureData.Named(CaptureData.Batches(Data), "Batch", strBatchName) != null)
                throw ImportError.Make(ImportError.DuplicateBatchName, "A batch " + strBatchName + " exists.");
            XmlElement e = Data.CreateElement("Batch");
            e.SetAttribute("Id", nId.ToString(CultureInfo.InvariantCulture));
            e.SetAttribute("Name", strBatchName);
            e.SetAttribute("BatchClass", oClass.GetAttribute("Name"));
            e.SetAttribute("Description", oClass.GetAttribute("Description"));
            e.SetAttribute("Priority", oClass.HasAttribute("Priority") ? oClass.GetAttribute("Priority") : "5");
            e.SetAttribute("State", "Open");
            CaptureData.Batches(Data).AppendChild(e);
            return new Batch(this, e, oClass);
        }
    }

    public class Batch
    {
        private readonly Application m_oApp;
        internal readonly XmlElement Element;
        private readonly XmlElement m_oClass;
        private IndexFields m_oBatchFields;
        private IndexFields m_oTotals;

        internal Batch(Application oApp, XmlElement oElement, XmlElement oClass)
        {
            m_oApp = oApp;
            Element = oElement;
            m_oClass = oClass;
        }

        internal XmlElement Setup { get { return CaptureData.Setup(m_oApp.Data); } }

        internal int NewId() { return CaptureData.NextId(m_oApp.Data); }

        public string Name { get { return Element.GetAttribute("Name"); } }

        public string Description
        {
            get { return Element.GetAttribute("Description"); }
            set
            {
                if ((value ?? "").Length > 80)
                    throw ImportError.Make(ImportError.BadDescription, "The description is longer than 80 characters.");
                Element.SetAttribute("Description", value ?? "");
            }
        }

        public int Priority
        {
            get { return int.Parse(Element.GetAttribute("Priority"), CultureInfo.InvariantCulture); }
            set
            {
                if (value < 1 || value > 10)
                    throw ImportError.Make(ImportError.BadPriority, "The priority must be 1 to 10.");
                Element.SetAttribute("Priority", value.ToString(CultureInfo.InvariantCulture));
            }
        }

        public bool SingleDocProcessing
        {
            get { return Element.GetAttribute("SingleDocProcessing") == "true"; }
            set { Element.SetAttribute("SingleDocProcessing", value ? "true" : "false"); }
        }

        /// <summary>The batch class's batch fields, set to their defaults.</summary>
        public IndexFields BatchFields
        {
            get
            {
                if (m_oBatchFields == null)
                    m_oBatchFields = IndexFields.Make(this, CaptureData.Child(Element, "BatchFields"), m_oClass.SelectNodes("BatchFields/Field"));
                return m_oBatchFields;
            }
        }

        /// <summary>One expected total for each index field marked Total="true" in the batch class's document classes.</summary>
        public IndexFields ExpectedBatchTotals
        {
            get
            {
                if (m_oTotals == null)
                {
                    List<XmlElement> oDefs = new List<XmlElement>();
                    foreach (XmlElement oClass in DocumentClasses())
                        foreach (XmlElement oField in oClass.SelectNodes("IndexFields/Field[@Total='true']"))
                            if (!oDefs.Exists(d => d.GetAttribute("Name") == oField.GetAttribute("Name")))
                                oDefs.Add(oField);
                    m_oTotals = IndexFields.Make(this, CaptureData.Child(Element, "ExpectedBatchTotals"), oDefs);
                }
                return m_oTotals;
            }
        }

        private IEnumerable<XmlElement> DocumentClasses()
        {
            foreach (XmlElement oRef in m_oClass.SelectNodes("DocumentClass"))
            {
                XmlElement oClass = CaptureData.Named(Setup, "DocumentClasses/DocumentClass", oRef.GetAttribute("Name"));
                if (oClass != null)
                    yield return oClass;
            }
        }

        /// <summary>The form types of the batch class's document classes.</summary>
        public FormTypes FormTypes
        {
            get
            {
                List<FormType> oItems = new List<FormType>();
                foreach (XmlElement oClass in DocumentClasses())
                    foreach (XmlElement oForm in oClass.SelectNodes("FormTypes/FormType"))
                        oItems.Add(new FormType(oForm, oClass));
                return new FormTypes(oItems);
            }
        }

        public FolderClasses FolderClasses
        {
            get
            {
                List<FolderClass> oItems = new List<FolderClass>();
                foreach (XmlElement oRef in m_oClass.SelectNodes("FolderClass"))
                {
                    XmlElement oClass = CaptureData.Named(Setup, "FolderClasses/FolderClass", oRef.GetAttribute("Name"));
                    if (oClass != null)
                        oItems.Add(new FolderClass(oClass));
                }
                return new FolderClasses(oItems);
            }
        }

        public Pages LoosePages { get { return Pages.Of(CaptureData.Child(Element, "Pages")); } }

        public int LoosePageCount { get { return LoosePages.Count; } }

        public Documents Documents
        {
            get
            {
                List<Document> oItems = new List<Document>();
                foreach (XmlElement e in CaptureData.Child(Element, "Documents").SelectNodes("Document"))
                    oItems.Add(new Document(this, e));
                return new Documents(oItems);
            }
        }

        public int DocumentCount { get { return Documents.Count; } }

        public Document CreateDocument(FormType oFormType)
        {
            XmlElement e = Element.OwnerDocument.CreateElement("Document");
            e.SetAttribute("Id", NewId().ToString(CultureInfo.InvariantCulture));
            CaptureData.Child(Element, "Documents").AppendChild(e);
            if (oFormType != null)
            {
                e.SetAttribute("FormType", oFormType.Name);
                e.SetAttribute("DocumentClass", oFormType.DocumentClass.GetAttribute("Name"));
                IndexFields.Make(this, CaptureData.Child(e, "IndexFields"), oFormType.DocumentClass.SelectNodes("IndexFields/Field"));
                XmlElement oTables = CaptureData.Child(e, "Tables");
                foreach (XmlElement oTable in oFormType.DocumentClass.SelectNodes("Tables/Table"))
                    ((XmlElement)oTables.AppendChild(e.OwnerDocument.CreateElement("Table"))).SetAttribute("Name", oTable.GetAttribute("Name"));
            }
            return new Document(this, e);
        }

        public Folder CreateFolder(FolderClass oFolderClass)
        {
            XmlElement e = Element.OwnerDocument.CreateElement("Folder");
            e.SetAttribute("Id", NewId().ToString(CultureInfo.InvariantCulture));
            CaptureData.Child(Element, "Folders").AppendChild(e);
            if (oFolderClass != null)
            {
                e.SetAttribute("FolderClass", oFolderClass.Name);
                IndexFields.Make(this, CaptureData.Child(e, "IndexFields"), oFolderClass.Element.SelectNodes("IndexFields/Field"));
            }
            return new Folder(this, e);
        }

        /// <summary>
        /// Imports image files, given as "name" or "a""b" (each name in quotes), as new loose pages: one
        /// page for each page of a TIFF, one for a JPEG, PNG, BMP or PDF file. Each page's ImportOrderNumber
        /// is the position of its file in the list. A missing file or an unknown format imports nothing.
        /// With SingleDocProcessing the pages go into the batch's last document, where it has one.
        /// </summary>
        public Pages ImportFile(string strFileList)
        {
            List<string> oFiles = new List<string>();
            if (strFileList.Contains("\""))
            {
                string[] oParts = strFileList.Split('"');
                for (int i = 1; i < oParts.Length; i += 2)
                    oFiles.Add(oParts[i]);
            }
            else
                oFiles.Add(strFileList);
            int[] oCounts = new int[oFiles.Count];
            for (int i = 0; i < oFiles.Count; i++)
            {
                if (!File.Exists(oFiles[i]))
                    throw ImportError.Make(ImportError.NoImageFile, "The image file " + oFiles[i] + " was not found.");
                oCounts[i] = ImagePageCount(oFiles[i]);
                if (oCounts[i] < 1)
                    throw ImportError.Make(ImportError.BadImageFormat, "The file " + oFiles[i] + " is no image of a known format.");
            }
            string strFolder = Path.Combine(AscentInfo.ServerPath, "Images", Element.GetAttribute("Id"));
            Directory.CreateDirectory(strFolder);
            List<Page> oPages = new List<Page>();
            int nDocuments = DocumentCount;
            XmlElement oInto = SingleDocProcessing && nDocuments > 0 ? CaptureData.Child(Documents[nDocuments].Element, "Pages") : CaptureData.Child(Element, "Pages");
            for (int i = 0; i < oFiles.Count; i++)
            {
                string strId = NewId().ToString(CultureInfo.InvariantCulture);
                string strCopy = Path.Combine(strFolder, strId + Path.GetExtension(oFiles[i]));
                File.Copy(oFiles[i], strCopy, true);
                for (int nPage = 1; nPage <= oCounts[i]; nPage++)
                {
                    XmlElement e = Element.OwnerDocument.CreateElement("Page");
                    e.SetAttribute("Id", nPage == 1 ? strId : NewId().ToString(CultureInfo.InvariantCulture));
                    e.SetAttribute("ImportFile", oFiles[i]);
                    e.SetAttribute("File", strCopy);
                    e.SetAttribute("FilePage", nPage.ToString(CultureInfo.InvariantCulture));
                    oInto.AppendChild(e);
                    oPages.Add(new Page(e) { ImportOrderNumber = i + 1 });
                }
            }
            return new Pages(oPages);
        }

        /// <summary>The number of pages of an image file; 0 when it is no image of a known format.</summary>
        internal static int ImagePageCount(string strFile)
        {
            byte[] b = File.ReadAllBytes(strFile);
            if (b.Length >= 8 && ((b[0] == 'I' && b[1] == 'I' && b[2] == 42 && b[3] == 0) || (b[0] == 'M' && b[1] == 'M' && b[2] == 0 && b[3] == 42)))
            {
                bool bLittle = b[0] == 'I';
                Func<long, int, long> read = (p, n) =>
                {
                    long v = 0;
                    for (int k = 0; k < n; k++)
                        v |= (long)b[p + (bLittle ? k : n - 1 - k)] << (8 * k);
                    return v;
                };
                int nPages = 0;
                long nOffset = read(4, 4);
                while (nOffset >= 8 && nOffset + 2 <= b.Length && nPages < 100000)
                {
                    long nNext = nOffset + 2 + 12 * read(nOffset, 2);
                    if (nNext + 4 > b.Length)
                        return 0;
                    nPages++;
                    nOffset = read(nNext, 4);
                }
                return nPages;
            }
            if (b.Length >= 3 && b[0] == 0xFF && b[1] == 0xD8 && b[2] == 0xFF) return 1;
            if (b.Length >= 4 && b[0] == 0x89 && b[1] == 'P' && b[2] == 'N' && b[3] == 'G') return 1;
            if (b.Length >= 2 && b[0] == 'B' && b[1] == 'M') return 1;
            if (b.Length >= 4 && b[0] == '%' && b[1] == 'P' && b[2] == 'D' && b[3] == 'F') return 1;
            return 0;
        }

        public void DeletePage(Page oPage)
        {
            oPage.Element.ParentNode.RemoveChild(oPage.Element);
        }

        public void DeleteDocument(Document oDocument)
        {
            oDocument.Element.ParentNode.RemoveChild(oDocument.Element);
        }

        /// <summary>Closes the batch: it is ready for the next step and written to the data file.</summary>
        public void Close()
        {
            Element.SetAttribute("State", "Ready");
            CaptureData.Save(m_oApp.Data);
        }

        /// <summary>Deletes the batch and its images.</summary>
        public void Delete()
        {
            Element.ParentNode.RemoveChild(Element);
            string strFolder = Path.Combine(AscentInfo.ServerPath, "Images", Element.GetAttribute("Id"));
            if (Directory.Exists(strFolder))
                Directory.Delete(strFolder, true);
            CaptureData.Save(m_oApp.Data);
        }
    }

    public class FormType
    {
        internal readonly XmlElement Element;
        internal readonly XmlElement DocumentClass;

        internal FormType(XmlElement oElement, XmlElement oDocumentClass)
        {
            Element = oElement;
            DocumentClass = oDocumentClass;
        }

        public string Name { get { return Element.GetAttribute("Name"); } }
    }

    public class FolderClass
    {
        internal readonly XmlElement Element;

        internal FolderClass(XmlElement oElement)
        {
            Element = oElement;
        }

        public string Name { get { return Element.GetAttribute("Name"); } }
    }

    /// <summary>A read-only collection, 1-based like the application's; by name where its items have one.</summary>
    public class Coll<T> : IEnumerable
    {
        protected readonly List<T> m_oItems;

        internal Coll(List<T> oItems)
        {
            m_oItems = oItems;
        }

        public int Count { get { return m_oItems.Count; } }

        public T this[int nIndex]
        {
            get
            {
                if (nIndex < 1 || nIndex > m_oItems.Count)
                    throw new COMException("Index out of range.", unchecked((int)0x800A0009));
                return m_oItems[nIndex - 1];
            }
        }

        public IEnumerator GetEnumerator() { return m_oItems.GetEnumerator(); }

        /// <summary>The item whose name is strName, case ignored; else the import error nCode, "No {strWhat} {strName}.".</summary>
        protected T ByName(Func<T, string> fnName, string strName, int nCode, string strWhat)
        {
            int i = m_oItems.FindIndex(o => string.Equals(fnName(o), strName, StringComparison.OrdinalIgnoreCase));
            if (i < 0)
                throw ImportError.Make(nCode, "No " + strWhat + " " + strName + ".");
            return m_oItems[i];
        }
    }

    public class FormTypes : Coll<FormType>
    {
        internal FormTypes(List<FormType> oItems) : base(oItems) { }

        public FormType this[string strName]
        {
            get { return ByName(f => f.Name, strName, ImportError.NoFormType, "form type"); }
        }
    }

    public class FolderClasses : Coll<FolderClass>
    {
        internal FolderClasses(List<FolderClass> oItems) : base(oItems) { }

        public FolderClass this[string strName]
        {
            get { return ByName(f => f.Name, strName, ImportError.NoFolderClass, "folder class"); }
        }
    }

    public class Documents : Coll<Document>
    {
        internal Documents(List<Document> oItems) : base(oItems) { }
    }

    public class Pages : Coll<Page>
    {
        internal Pages(List<Page> oItems) : base(oItems) { }

        internal static Pages Of(XmlElement oContainer)
        {
            List<Page> oItems = new List<Page>();
            foreach (XmlElement e in oContainer.SelectNodes("Page"))
                oItems.Add(new Page(e));
            return new Pages(oItems);
        }
    }

    public class Page
    {
        internal readonly XmlElement Element;

        internal Page(XmlElement oElement)
        {
            Element = oElement;
        }

        /// <summary>The position, in the list given to ImportFile, of the file this page came from.</summary>
        public int ImportOrderNumber { get; internal set; }

        /// <summary>The name the image had at its source: a file name, without folders.</summary>
        public string OriginalFileName
        {
            get { return Element.GetAttribute("OriginalFileName"); }
            set
            {
                if ((value ?? "").IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 || (value ?? "").IndexOf('\\') >= 0 || (value ?? "").Length > 255)
                    throw ImportError.Make(ImportError.BadOriginalFileName, "Bad original file name " + value + ".");
                Element.SetAttribute("OriginalFileName", value ?? "");
            }
        }
    }

    public class Document
    {
        private readonly Batch m_oBatch;
        internal readonly XmlElement Element;

        internal Document(Batch oBatch, XmlElement oElement)
        {
            m_oBatch = oBatch;
            Element = oElement;
        }

        /// <summary>The document's form type; Nothing for a document without one.</summary>
        public FormType FormType
        {
            get
            {
                if (!Element.HasAttribute("FormType"))
                    return null;
                foreach (FormType o in m_oBatch.FormTypes)
                    if (o.Name == Element.GetAttribute("FormType"))
                        return o;
                return null;
            }
        }

        private XmlElement Class
        {
            get { return CaptureData.Named(m_oBatch.Setup, "DocumentClasses/DocumentClass", Element.GetAttribute("DocumentClass")); }
        }

        public IndexFields IndexFields
        {
            get
            {
                XmlElement oClass = Class;
                return new IndexFields(m_oBatch, CaptureData.Child(Element, "IndexFields"), oClass == null ? null : oClass.SelectNodes("IndexFields/Field"));
            }
        }

        public Tables Tables
        {
            get
            {
                List<Table> oItems = new List<Table>();
                XmlElement oClass = Class;
                foreach (XmlElement e in CaptureData.Child(Element, "Tables").SelectNodes("Table"))
                    oItems.Add(new Table(m_oBatch, e, CaptureData.Named(oClass, "Tables/Table", e.GetAttribute("Name"))));
                return new Tables(oItems);
            }
        }

        public Pages Pages { get { return Pages.Of(CaptureData.Child(Element, "Pages")); } }

        public int PageCount { get { return Pages.Count; } }

        /// <summary>Moves a page (a loose page, or one of another document) to the end of this document.</summary>
        public void AddPage(Page oPage)
        {
            CaptureData.Child(Element, "Pages").AppendChild(oPage.Element);
        }
    }

    public class Folder
    {
        private readonly Batch m_oBatch;
        internal readonly XmlElement Element;

        internal Folder(Batch oBatch, XmlElement oElement)
        {
            m_oBatch = oBatch;
            Element = oElement;
        }

        /// <summary>The folder's folder class; Nothing for a folder without one.</summary>
        public FolderClass FolderClass
        {
            get
            {
                if (!Element.HasAttribute("FolderClass"))
                    return null;
                XmlElement e = CaptureData.Named(m_oBatch.Setup, "FolderClasses/FolderClass", Element.GetAttribute("FolderClass"));
                return e == null ? null : new FolderClass(e);
            }
        }

        public IndexFields IndexFields
        {
            get
            {
                FolderClass oClass = FolderClass;
                return new IndexFields(m_oBatch, CaptureData.Child(Element, "IndexFields"), oClass == null ? null : oClass.Element.SelectNodes("IndexFields/Field"));
            }
        }

        /// <summary>Puts a document of the batch into this folder.</summary>
        public void AddDocument(Document oDocument)
        {
            oDocument.Element.SetAttribute("Folder", Element.GetAttribute("Id"));
        }

        /// <summary>Moves a folder of the batch into this folder.</summary>
        public void AddFolder(Folder oFolder)
        {
            Element.AppendChild(oFolder.Element);
        }
    }

    public class Tables : Coll<Table>
    {
        internal Tables(List<Table> oItems) : base(oItems) { }

        public Table this[string strName]
        {
            get { return ByName(t => t.Name, strName, ImportError.NoTable, "table"); }
        }
    }

    public class Table
    {
        private readonly Batch m_oBatch;
        private readonly XmlElement m_oElement;
        private readonly XmlElement m_oDefinition;

        internal Table(Batch oBatch, XmlElement oElement, XmlElement oDefinition)
        {
            m_oBatch = oBatch;
            m_oElement = oElement;
            m_oDefinition = oDefinition;
        }

        public string Name { get { return m_oElement.GetAttribute("Name"); } }

        public TableRows TableRows
        {
            get
            {
                List<TableRow> oItems = new List<TableRow>();
                foreach (XmlElement e in m_oElement.SelectNodes("Row"))
                    oItems.Add(new TableRow(e, new IndexFields(m_oBatch, e, Fields)));
                return new TableRows(oItems);
            }
        }

        private XmlNodeList Fields { get { return m_oDefinition == null ? null : m_oDefinition.SelectNodes("Field"); } }

        /// <summary>True when the table has a column of that name.</summary>
        public bool HasField(string strName)
        {
            return m_oDefinition != null && CaptureData.Named(m_oDefinition, "Field", strName) != null;
        }

        /// <summary>A new row, its fields at their defaults, after the given row (first when Nothing).</summary>
        public TableRow AddTableRow(TableRow oAfter)
        {
            XmlElement e = m_oElement.OwnerDocument.CreateElement("Row");
            if (oAfter == null)
                m_oElement.PrependChild(e);
            else
                m_oElement.InsertAfter(e, oAfter.Element);
            return new TableRow(e, IndexFields.Make(m_oBatch, e, Fields));
        }
    }

    public class TableRows : Coll<TableRow>
    {
        internal TableRows(List<TableRow> oItems) : base(oItems) { }
    }

    public class TableRow
    {
        internal readonly XmlElement Element;

        internal TableRow(XmlElement oElement, IndexFields oIndexFields)
        {
            Element = oElement;
            IndexFields = oIndexFields;
        }

        public IndexFields IndexFields { get; private set; }
    }

    /// <summary>The fields of a batch, folder, document or table row: Field elements with Name and Value.</summary>
    public class IndexFields : Coll<IndexField>
    {
        internal IndexFields(Batch oBatch, XmlElement oContainer, IEnumerable oDefinitions)
            : base(new List<IndexField>())
        {
            if (oDefinitions == null)
                return;
            foreach (XmlElement oDef in oDefinitions)
            {
                XmlElement e = CaptureData.Named(oContainer, "Field", oDef.GetAttribute("Name"));
                if (e != null)
                    m_oItems.Add(new IndexField(oBatch, e, oDef));
            }
        }

        /// <summary>Makes the Field elements of the definitions in the container, with their defaults.</summary>
        internal static IndexFields Make(Batch oBatch, XmlElement oContainer, IEnumerable oDefinitions)
        {
            foreach (XmlElement oDef in oDefinitions)
            {
                XmlElement e = (XmlElement)oContainer.AppendChild(oContainer.OwnerDocument.CreateElement("Field"));
                e.SetAttribute("Name", oDef.GetAttribute("Name"));
                e.SetAttribute("Value", oDef.GetAttribute("Default"));
            }
            return new IndexFields(oBatch, oContainer, oDefinitions);
        }

        public IndexField this[string strName]
        {
            get { return ByName(f => f.Name, strName, ImportError.NoField, "index field"); }
        }
    }

    public class IndexField
    {
        private readonly Batch m_oBatch;
        private readonly XmlElement m_oElement;
        private readonly XmlElement m_oDefinition;

        internal IndexField(Batch oBatch, XmlElement oElement, XmlElement oDefinition)
        {
            m_oBatch = oBatch;
            m_oElement = oElement;
            m_oDefinition = oDefinition;
        }

        public string Name { get { return m_oElement.GetAttribute("Name"); } }

        public bool Required { get { return m_oDefinition.GetAttribute("Required") == "true"; } }

        /// <summary>
        /// The value, checked against the field type (FieldTypes/FieldType named by the field's FieldType):
        /// no longer than Length; a number for Type 2 to 8 (whole for 4 and 5); a date for Type 9, 91 or 93.
        /// </summary>
        public string Value
        {
            get { return m_oElement.GetAttribute("Value"); }
            set
            {
                value = value ?? "";
                XmlElement oType = CaptureData.Named(m_oBatch.Setup, "FieldTypes/FieldType", m_oDefinition.GetAttribute("FieldType"));
                if (oType != null && value.Length > 0)
                {
                    int nLength, nType;
                    int.TryParse(oType.GetAttribute("Length"), out nLength);
                    int.TryParse(oType.GetAttribute("Type"), out nType);
                    double dNumber;
                    long nWhole;
                    DateTime dtDate;
                    bool bGood = nLength <= 0 || value.Length <= nLength;
                    if (nType == 4 || nType == 5)
                        bGood &= long.TryParse(value, NumberStyles.Integer, CultureInfo.InvariantCulture, out nWhole);
                    else if (nType >= 2 && nType <= 8)
                        bGood &= double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, out dNumber);
                    else if (nType == 9 || nType == 91 || nType == 93)
                        bGood &= DateTime.TryParse(value, CultureInfo.InvariantCulture, DateTimeStyles.None, out dtDate);
                    if (!bGood)
                        throw ImportError.Make(ImportError.BadFieldValue, "Bad value " + value + " for " + Name + ".");
                }
                m_oElement.SetAttribute("Value", value);
            }
        }
    }
}
