// Stand-in for the PDF server's release front (outside code): Galtarix.PdfLib4.Interop.
// clsCAPPdfFront holds the PDF release settings: defaults, SetupLoad/SetupSave to a release setup's
// custom properties ("PDF ..." names below) and links (the four document-information header links),
// and SetupValidate, which raises a COMException with the error number of the first value at fault.
using System;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using Galtarix.CapLib4.Interop;
using Galtarix.ReleaseLib;

namespace Galtarix.PdfLib4.Interop
{
    public enum md_ISOURCE_TYPE
    {
        md_SOURCE_TEXTCONSTANT = 0,
        md_SOURCE_INDEXFIELD = 1,
        md_SOURCE_BATCHFIELD = 2
    }

    /// <summary>A document-information entry of the PDF, filled from a source at release.</summary>
    public class clsCAPPdfHeaderLink
    {
        public clsCAPPdfHeaderLink(string strDestination)
        {
            Destination = strDestination;
            Source = "";
        }

        public string Source { get; set; }
        public md_ISOURCE_TYPE SourceType { get; set; }
        public string Destination { get; set; }
    }

    public class clsCAPPdfFront
    {
        public const string IMAGE_ONLY = "Image Only";
        public const string IMAGE_ONLY_WORKFLOW = "PDF Image Only";

        public clsCAPPdfFront()
        {
            AdobeVersion = "";
            TitleHeaderLink = new clsCAPPdfHeaderLink("PDF Title Header Link");
            SubjectHeaderLink = new clsCAPPdfHeaderLink("PDF Subject Header Link");
            AuthorHeaderLink = new clsCAPPdfHeaderLink("PDF Author Header Link");
            KeywordsHeaderLink = new clsCAPPdfHeaderLink("PDF Keywords Header Link");
            RestoreDefaults();
        }

        public string AdobeVersion { get; set; }
        public bool Enabled { get; set; }
        public string PageContent { get; set; }
        public string Languages { get; set; }
        public string Dictionary { get; set; }
        public string Workflow { get; set; }
        public int ConfidenceThreshold { get; set; }
        public bool LowOCRConfidence { get; set; }
        public bool LowFontConfidence { get; set; }
        public bool MixedAlphaNumeric { get; set; }
        public bool WordNotInDictionary { get; set; }
        public bool NumericOnly { get; set; }
        public bool CreateThumbnails { get; set; }
        public bool EmbedFonts { get; set; }
        public bool EnableLinks { get; set; }
        public bool EnableStructure { get; set; }
        public bool AutoPageRotate { get; set; }
        public string WorkgroupHub { get; set; }
        public string WatchedFolder { get; set; }
        public CAP_IMAGE_FORMAT InputImageType { get; set; }
        public bool DeleteHungDoc { get; set; }
        public bool WaitForPDFStatus { get; set; }
        public string OutputFolder { get; set; }
        public string OutputMachine { get; set; }
        public clsCAPPdfHeaderLink TitleHeaderLink { get; private set; }
        public clsCAPPdfHeaderLink SubjectHeaderLink { get; private set; }
        public clsCAPPdfHeaderLink AuthorHeaderLink { get; private set; }
        public clsCAPPdfHeaderLink KeywordsHeaderLink { get; private set; }

        public void RestoreDefaults()
        {
            Enabled = true;
            PageContent = "Formatted Text and Graphics";
            Languages = "English (US)";
            Dictionary = "";
            Workflow = "";
            ConfidenceThreshold = 95;
            LowOCRConfidence = true;
            LowFontConfidence = false;
            MixedAlphaNumeric = false;
            WordNotInDictionary = false;
            NumericOnly = false;
            CreateThumbnails = false;
            EmbedFonts = true;
            EnableLinks = false;
            EnableStructure = false;
            AutoPageRotate = true;
            WorkgroupHub = "";
            WatchedFolder = "";
            InputImageType = CAP_IMAGE_FORMAT.CAP_IMAGE_TIFF;
            DeleteHungDoc = false;
            WaitForPDFStatus = true;
            OutputFolder = "";
            OutputMachine = "";
            foreach (clsCAPPdfHeaderLink l in HeaderLinks())
            {
                l.Source = "";
                l.SourceType = md_ISOURCE_TYPE.md_SOURCE_TEXTCONSTANT;
            }
        }

        /// <summary>Reads the settings saved in the setup; what was never saved keeps its default.</summary>
        public void SetupLoad(CustomProperties oProperties, Links oLinks, object oReserved)
        {
            Enabled = Bool(oProperties, "PDF Enabled", Enabled);
            AdobeVersion = oProperties["PDF Adobe Version"] ?? AdobeVersion;
            PageContent = oProperties["PDF Page Content"] ?? PageContent;
            Languages = oProperties["PDF Language"] ?? Languages;
            Dictionary = oProperties["PDF Dictionary"] ?? Dictionary;
            Workflow = oProperties["PDF Workflow"] ?? Workflow;
            ConfidenceThreshold = Int(oProperties, "PDF Confidence Threshold", ConfidenceThreshold);
            LowOCRConfidence = Bool(oProperties, "PDF Low OCR Confidence", LowOCRConfidence);
            LowFontConfidence = Bool(oProperties, "PDF Low Font Confidence", LowFontConfidence);
            MixedAlphaNumeric = Bool(oProperties, "PDF Mixed Alphanumeric", MixedAlphaNumeric);
            WordNotInDictionary = Bool(oProperties, "PDF Word Not In Dictionary", WordNotInDictionary);
            NumericOnly = Bool(oProperties, "PDF Numeric Only", NumericOnly);
            CreateThumbnails = Bool(oProperties, "PDF Create Thumbnails", CreateThumbnails);
            EmbedFonts = Bool(oProperties, "PDF Embed Fonts", EmbedFonts);
            EnableLinks = Bool(oProperties, "PDF Enable Links", EnableLinks);
            EnableStructure = Bool(oProperties, "PDF Enable Structure", EnableStructure);
            AutoPageRotate = Bool(oProperties, "PDF Auto Page Rotate", AutoPageRotate);
            WorkgroupHub = oProperties["PDF Workgroup Hub"] ?? WorkgroupHub;
            WatchedFolder = oProperties["PDF Watched Folder"] ?? WatchedFolder;
            InputImageType = (CAP_IMAGE_FORMAT)Int(oProperties, "PDF Input Image Type", (int)InputImageType);
            DeleteHungDoc = Bool(oProperties, "PDF Delete Hung Document", DeleteHungDoc);
            WaitForPDFStatus = Bool(oProperties, "PDF Wait For Status", WaitForPDFStatus);
            OutputFolder = oProperties["PDF Output Folder"] ?? OutputFolder;
            OutputMachine = oProperties["PDF Output Machine"] ?? OutputMachine;
            foreach (clsCAPPdfHeaderLink l in HeaderLinks())
            {
                ReleaseLib.Link oLink = oLinks.Find(l.Destination);
                l.Source = oLink == null ? "" : oLink.Source;
                l.SourceType = oLink == null ? md_ISOURCE_TYPE.md_SOURCE_TEXTCONSTANT : (md_ISOURCE_TYPE)oLink.SourceType;
            }
        }

        public void SetupSave(CustomProperties oProperties, Links oLinks)
        {
            oProperties["PDF Enabled"] = Enabled.ToString();
            oProperties["PDF Adobe Version"] = AdobeVersion;
            oProperties["PDF Page Content"] = PageContent;
            oProperties["PDF Language"] = Languages;
            oProperties["PDF Dictionary"] = Dictionary;
            oProperties["PDF Workflow"] = Workflow;
            oProperties["PDF Confidence Threshold"] = ConfidenceThreshold.ToString(CultureInfo.InvariantCulture);
            oProperties["PDF Low OCR Confidence"] = LowOCRConfidence.ToString();
            oProperties["PDF Low Font Confidence"] = LowFontConfidence.ToString();
            oProperties["PDF Mixed Alphanumeric"] = MixedAlphaNumeric.ToString();
            oProperties["PDF Word Not In Dictionary"] = WordNotInDictionary.ToString();
            oProperties["PDF Numeric Only"] = NumericOnly.ToString();
            oProperties["PDF Create Thumbnails"] = CreateThumbnails.ToString();
            oProperties["PDF Embed Fonts"] = EmbedFonts.ToString();
            oProperties["PDF Enable Links"] = EnableLinks.ToString();
            oProperties["PDF Enable Structure"] = EnableStructure.ToString();
            oProperties["PDF Auto Page Rotate"] = AutoPageRotate.ToString();
            oProperties["PDF Workgroup Hub"] = WorkgroupHub;
            oProperties["PDF Watched Folder"] = WatchedFolder;
            oProperties["PDF Input Image Type"] = ((int)InputImageType).ToString(CultureInfo.InvariantCulture);
            oProperties["PDF Delete Hung Document"] = DeleteHungDoc.ToString();
            oProperties["PDF Wait For Status"] = WaitForPDFStatus.ToString();
            oProperties["PDF Output Folder"] = OutputFolder;
            oProperties["PDF Output Machine"] = OutputMachine;
            foreach (clsCAPPdfHeaderLink l in HeaderLinks())
            {
                oLinks.Remove(l.Destination);
                if (!string.IsNullOrEmpty(l.Source))
                    oLinks.Add(l.Source, (LinkSourceType)l.SourceType, l.Destination);
            }
        }

        /// <summary>Raises the error of the first setting at fault; returns when all are valid.</summary>
        public void SetupValidate()
        {
            if (string.IsNullOrEmpty(PageContent))
                Fail(0x8004020D, "Choose the page content of the PDF files.");
            if (string.IsNullOrEmpty(Languages))
                Fail(0x80040201, "Choose the language of the documents.");
            if (ConfidenceThreshold < 1 || ConfidenceThreshold > 100)
                Fail(0x80040203, "The confidence threshold must be from 1 to 100.");
            clsCAPPdfHeaderLink[] links = HeaderLinks();
            for (int i = 0; i < links.Length; i++)
                if (!Enum.IsDefined(typeof(md_ISOURCE_TYPE), links[i].SourceType)
                    || (links[i].SourceType != md_ISOURCE_TYPE.md_SOURCE_TEXTCONSTANT && string.IsNullOrEmpty(links[i].Source)))
                    Fail(0x80040204 + (uint)i, "The source of the " + links[i].Destination + " is not a field.");
            if (string.IsNullOrEmpty(WorkgroupHub) || !Directory.Exists(WorkgroupHub))
                Fail(0x80040218, "The workgroup hub is not an existing folder.");
            if (string.IsNullOrEmpty(WatchedFolder))
                Fail(0x80040219, "Choose the watched folder.");
            if (string.IsNullOrEmpty(Dictionary))
                Fail(0x8004020E, "Choose a dictionary.");
            if (string.IsNullOrEmpty(Workflow))
                Fail(0x8004021C, "Choose a workflow.");
            if (PageContent == IMAGE_ONLY && Workflow != IMAGE_ONLY_WORKFLOW)
                Fail(0x8004021D, "Image-only page content needs the workflow " + IMAGE_ONLY_WORKFLOW + ".");
        }

        private clsCAPPdfHeaderLink[] HeaderLinks()
        {
            return new[] { TitleHeaderLink, SubjectHeaderLink, AuthorHeaderLink, KeywordsHeaderLink };
        }

        private static void Fail(uint nError, string strMessage)
        {
            throw new COMException(strMessage, unchecked((int)nError));
        }

        private static bool Bool(CustomProperties oProperties, string strName, bool fDefault)
        {
            bool f;
            return bool.TryParse(oProperties[strName], out f) ? f : fDefault;
        }

        private static int Int(CustomProperties oProperties, string strName, int nDefault)
        {
            int n;
            return int.TryParse(oProperties[strName], NumberStyles.Integer, CultureInfo.InvariantCulture, out n) ? n : nDefault;
        }
    }
}
