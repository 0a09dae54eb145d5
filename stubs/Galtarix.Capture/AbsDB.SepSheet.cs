// Stand-in for the capture application's admin database objects (outside code): what the
// separator-sheet program (part 001) needs of Galtarix.AbsDB beyond AbsDB.cs: the login, the
// published batch classes with their fields, separation and recognition options, and the form
// types of the document classes. All of it is read from the capture stand-in's data file.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Xml;
using Galtarix.Capture;

namespace Galtarix.AbsDB
{
    /// <summary>A login to the capture application.</summary>
    public partial class CAbsLogin
    {
        private bool m_bLoggedIn;

        /// <summary>
        /// Logs in. An empty user name is the logged-on system user; a named user must be in the
        /// data file's Users with that password.
        /// </summary>
        public void Login(string strUser, string strPassword)
        {
            if (!string.IsNullOrEmpty(strUser))
            {
                XmlElement oUser = (XmlElement)CaptureData.Setup(CaptureData.Load()).SelectSingleNode(
                    "Users/User[@Name=" + AbsBatchDef.Quote(strUser) + "]");
                if (oUser == null || oUser.GetAttribute("Password") != (strPassword ?? ""))
                    throw new UnauthorizedAccessException("Invalid user name or password.");
            }
            m_bLoggedIn = true;
        }

        /// <summary>Names the application that uses this login; the stand-in keeps no record of it.</summary>
        public void SetAppInfo(string strAppName, string strAppVersion)
        {
        }

        /// <summary>An administration session over the data file as it stands now.</summary>
        public AbsAdminSession GetAdminSession()
        {
            if (!m_bLoggedIn)
                throw new InvalidOperationException("Not logged in.");
            return new AbsAdminSession();
        }
    }

    public partial class AbsAdminSession
    {
        /// <summary>The patch code mask of the batch separator sheet; 0 when none is set.</summary>
        public short BatchSepPatchCode
        {
            get
            {
                string strCode = CaptureData.Setup(m_oData).GetAttribute("BatchSepPatchCode");
                return strCode.Length == 0 ? (short)0 : XmlConvert.ToInt16(strCode);
            }
        }

        public AbsPublishedBatchDefs GetPublishedBatchDefs()
        {
            return new AbsPublishedBatchDefs(CaptureData.Setup(m_oData));
        }
    }

    /// <summary>The published batch classes, enumerated by name.</summary>
    public class AbsPublishedBatchDefs : IEnumerable
    {
        private readonly XmlElement m_oSetup;

        public AbsPublishedBatchDefs(XmlElement oSetup)
        {
            m_oSetup = oSetup;
        }

        private XmlNodeList Published
        {
            get { return m_oSetup.SelectNodes("BatchClasses/BatchClass[@Published='true']"); }
        }

        public int Count
        {
            get { return Published.Count; }
        }

        public IEnumerator GetEnumerator()
        {
            foreach (XmlElement e in Published)
                yield return e.GetAttribute("Name");
        }

        /// <summary>The published batch class of that name; null when there is none.</summary>
        public AbsBatchDef GetPublishedBatchDef(string strName)
        {
            XmlElement e = (XmlElement)m_oSetup.SelectSingleNode(
                "BatchClasses/BatchClass[@Published='true'][@Name=" + AbsBatchDef.Quote(strName) + "]");
            return e == null ? null : new AbsBatchDef(e);
        }
    }

    public partial class AbsBatchDef
    {
        /// <summary>The batch fields (BatchFields/Field).</summary>
        public AbsUserFldDefColl GetUserFldDefColl(int nFlags, AbsCollType eType)
        {
            return new AbsUserFldDefColl(AbsColl<AbsUserFldDef>.Of(
                Element.SelectNodes("BatchFields/Field"), e => new AbsUserFldDef(e)));
        }

        /// <summary>The index fields kept at the batch class itself (IndexFields/Field).</summary>
        public AbsIndexFieldColl GetIndexFieldColl(int nFlags, AbsCollType eType)
        {
            return new AbsIndexFieldColl(AbsColl<AbsIndexField>.Of(
                Element.SelectNodes("IndexFields/Field"), e => new AbsIndexField(e)));
        }

        /// <summary>When the class was last published; DateTime.MinValue when never.</summary>
        public DateTime LastPublished
        {
            get
            {
                string strWhen = Element.GetAttribute("LastPublished");
                return strWhen.Length == 0 ? DateTime.MinValue
                    : XmlConvert.ToDateTime(strWhen, XmlDateTimeSerializationMode.Local);
            }
        }

        /// <summary>The document separation and form identification options (Separation).</summary>
        public AbsAutoDocSep_IDOpt AutoDocSep_IDOpt
        {
            get { return new AbsAutoDocSep_IDOpt(Element["Separation"]); }
        }
    }

    /// <summary>
    /// Separation options of a batch class, from its Separation element (absent: no separation).
    /// </summary>
    public class AbsAutoDocSep_IDOpt
    {
        private readonly XmlElement m_oSeparation;

        public AbsAutoDocSep_IDOpt(XmlElement oSeparation)
        {
            m_oSeparation = oSeparation;
        }

        internal string Attribute(string strName)
        {
            return m_oSeparation == null ? "" : m_oSeparation.GetAttribute(strName);
        }

        public AbsAutoDocSepOpt AutoDocSepOpt
        {
            get { return new AbsAutoDocSepOpt(this); }
        }

        public AbsAutoFormIDOpt AutoFormIDOpt
        {
            get
            {
                string strMethod = Attribute("FormIdMethod");
                return new AbsAutoFormIDOpt(strMethod.Length == 0 ? 0 : XmlConvert.ToInt32(strMethod));
            }
        }
    }

    /// <summary>
    /// The recognizers of document separation: Separation/@Recognizer names the one that reads
    /// the patch code ("Standard", the default, or "SepSheet"); the other recognizes nothing.
    /// </summary>
    public class AbsAutoDocSepOpt
    {
        private readonly AbsAutoDocSep_IDOpt m_oOpt;

        public AbsAutoDocSepOpt(AbsAutoDocSep_IDOpt oOpt)
        {
            m_oOpt = oOpt;
        }

        public AbsRecogOpt StdRecogOpt
        {
            get { return Recog(m_oOpt.Attribute("Recognizer") != "SepSheet"); }
        }

        public AbsRecogOpt SepSheetRecogOpt
        {
            get { return Recog(m_oOpt.Attribute("Recognizer") == "SepSheet"); }
        }

        private AbsRecogOpt Recog(bool bThisOne)
        {
            if (!bThisOne || m_oOpt.Attribute("Type") != "PatchCode")
                return new AbsRecogOpt(0, 0);
            string strCode = m_oOpt.Attribute("PatchCode");
            return new AbsRecogOpt(AbsRecogOpt.PatchCodeType, strCode.Length == 0 ? (short)0 : XmlConvert.ToInt16(strCode));
        }
    }

    public class AbsRecogOpt
    {
        /// <summary>The recognition type of patch codes.</summary>
        public const int PatchCodeType = 6;

        private readonly int m_nType;
        private readonly short m_nPatchType;

        public AbsRecogOpt(int nType, short nPatchType)
        {
            m_nType = nType;
            m_nPatchType = nPatchType;
        }

        public int Type
        {
            get { return m_nType; }
        }

        public AbsPatchCodeOpt PatchCodeOpt
        {
            get { return new AbsPatchCodeOpt(m_nPatchType); }
        }
    }

    public class AbsPatchCodeOpt
    {
        private readonly short m_nPatchType;

        public AbsPatchCodeOpt(short nPatchType)
        {
            m_nPatchType = nPatchType;
        }

        /// <summary>The mask of the patch codes recognized.</summary>
        public short PatchType
        {
            get { return m_nPatchType; }
        }
    }

    public class AbsAutoFormIDOpt
    {
        private readonly int m_nMethod;

        public AbsAutoFormIDOpt(int nMethod)
        {
            m_nMethod = nMethod;
        }

        /// <summary>How form types are identified (Separation/@FormIdMethod; 2: by separator sheet).</summary>
        public int Method
        {
            get { return m_nMethod; }
        }
    }

    /// <summary>A batch field (Field of BatchFields).</summary>
    public class AbsUserFldDef : AbsObject
    {
        public AbsUserFldDef(XmlElement oElement) : base(oElement) { }

        public bool Required
        {
            get { return Element.GetAttribute("Required") == "true"; }
        }

        /// <summary>The default value (Default), a value or a macro.</summary>
        public string DefaultValMacro
        {
            get { return Element.GetAttribute("Default"); }
        }

        /// <summary>The field type that FieldType names; null when the data file has none of that name.</summary>
        public AbsFieldDef FieldDef
        {
            get
            {
                XmlElement e = (XmlElement)Setup.SelectSingleNode(
                    "FieldTypes/FieldType[@Name=" + AbsBatchDef.Quote(Element.GetAttribute("FieldType")) + "]");
                return e == null ? null : new AbsFieldDef(e);
            }
        }
    }

    public class AbsUserFldDefColl : AbsColl<AbsUserFldDef>
    {
        public AbsUserFldDefColl(IEnumerable<AbsUserFldDef> oItems) : base(oItems) { }
    }

    public class AbsIndexField : AbsObject
    {
        public AbsIndexField(XmlElement oElement) : base(oElement) { }
    }

    public class AbsIndexFieldColl : AbsColl<AbsIndexField>
    {
        public AbsIndexFieldColl(IEnumerable<AbsIndexField> oItems) : base(oItems) { }
    }

    public partial class AbsDocumentDef
    {
        /// <summary>The form types of the document class (FormTypes/FormType).</summary>
        public AbsFormDefColl GetFormDefColl(int nFlags, AbsCollType eType)
        {
            return new AbsFormDefColl(AbsColl<AbsFormDef>.Of(
                Element.SelectNodes("FormTypes/FormType"), e => new AbsFormDef(e)));
        }
    }

    public class AbsFormDef : AbsObject
    {
        public AbsFormDef(XmlElement oElement) : base(oElement) { }
    }

    public class AbsFormDefColl : AbsColl<AbsFormDef>
    {
        public AbsFormDefColl(IEnumerable<AbsFormDef> oItems) : base(oItems) { }
    }
}
