/*
 * Reads the program's settings from the epdm element of the configuration XML, using FindNode and
 * FindNodes inherited from Talsaro.Library.Configuration. Each property finds that element with
 * GetEPDMNode and then reads one child. ResultManagement and CopyFile are parsed again on every
 * read. The vault name, destination folder and both lists are kept in fields after their first
 * successful read.
 */
using log4net;
using System;
using System.Collections.Generic;
using System.Xml;
using Microsoft.VisualBasic.CompilerServices;

namespace Talsaro.EPDM.GetFile
{
    public class CConfigurationOperations : Talsaro.Library.Configuration
    {
        public int ResultManagement
        {
            get
            {
                var node = GetEPDMNode();
                // Conversions.ToInteger parses the element text, so text that is not a number
                // throws to the caller.
                _ResultManagement = Conversions.ToInteger(FindNode(node, "ResultManagement").InnerText);
                return _ResultManagement;
            }
        }

        public bool CopyFile
        {
            get
            {
                var node = GetEPDMNode();
                // The text is parsed as a double, so "1" and "1.0" both give true and any other
                // number gives false.
                _CopyFile = Conversions.ToDouble(FindNode(node, "CopyFile").InnerText) == 1;
                return _CopyFile;
            }
        }
        public List<string> SearchFolders
        {
            get
            {
                // An empty list counts as not loaded, so with no Folders elements the XML is
                // searched again on every read. Each Folders element adds one entry.
                if (_glFolders == null || _glFolders.Count == 0)
                {
                    var node = GetEPDMNode();
                    var nodeList = FindNodes(node, "Folders");
                    foreach (XmlNode oXmlNode in nodeList)
                        _glFolders.Add(oXmlNode.InnerText);
                }

                return _glFolders;
            }
        }

        public string EpdmVaultName
        {
            get
            {
                // The value is read once and cached, so later changes to the XML are not seen by
                // this instance.
                if (_ssEpdmVaultName is null)
                {
                    var node = GetEPDMNode();
                    _ssEpdmVaultName = FindNode(node, "VaultName").InnerText;
                }

                return _ssEpdmVaultName;
            }
        }

        public string DestinationFolder
        {
            get
            {
                if (_ssDestinationFolder is null)
                {
                    var node = GetEPDMNode();
                    _ssDestinationFolder = FindNode(node, "DestinationFolder").InnerText;
                }

                return _ssDestinationFolder;
            }
        }
        public List<string> SearchAttriubute
        {
            get
            {
                // The list is created empty in the constructor, so an empty list means "not loaded
                // yet" and triggers a reload.
                if (_SearchAttriubute == null || _SearchAttriubute.Count == 0)
                {
                    var node = GetEPDMNode();
                    foreach (XmlNode oXmlNode in FindNode(node, "SearchVariable/Variable"))
                        _SearchAttriubute.Add(oXmlNode.InnerText);
                }

                return _SearchAttriubute;
            }
        }
        public XmlNode GetEPDMNode()
        {
            try
            {
                // An exception from the XPath lookup yields null instead of propagating.
                return FindNode("//epdm");
            }
            catch (Exception ex)
            {
                return null;
            }
        }

        public CConfigurationOperations() : base()
        {
            gProgramTrace = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName);
            _aegftTools = new Tools();
            _glFolders = new List<string>();
            _SearchAttriubute = new List<string>();
        }

        private readonly log4net.ILog gProgramTrace;
        private string _ssEpdmVaultName;
        private string _ssDestinationFolder;
        private Tools _aegftTools;
        private bool _sbOpenFile;
        private int _ResultManagement;
        private List<string> _glFolders;
        private List<string> _SearchAttriubute;
        private bool _CopyFile;
    }
}
