/*
 * Loads log XML into one reusable document and registers the namespaces in scope at its first
 * element. It then tells whether an emergency stop or a cycle is still open by comparing counts of
 * start and end nodes. LoadXML must succeed before either query is used, because the queries read
 * the document and the namespace manager it fills. Load problems are logged through the parent
 * terminal and reported as false.
 */
using System;
using System.Xml;
using System.IO;
using System.Xml.XPath;

namespace CincinnatiLaserComponent
{
    public class CincinnatiLaserParser
    {
        private CincinnatiLaserTerminal m_ParentTerminal;
        private XmlNamespaceManager m_NameManager;
        /// <summary>
        /// One document is kept for the parser's lifetime, and LoadXML reloads it in place.
        /// </summary>
        private readonly XmlDocument m_Doc = new XmlDocument();

        public CincinnatiLaserParser(CincinnatiLaserTerminal parentTerminal)
        {
            this.m_ParentTerminal = parentTerminal;
        }

        public bool LoadXML(string webContent)
        {
            string message = string.Empty;

            // With no resolver, loading does not fetch external DTDs or entities.
            m_Doc.XmlResolver = null;

            try
            {
                m_Doc.LoadXml(webContent);
            }
            catch (XmlException ex)
            {
                // The inner message is added when present; otherwise an empty string fills the
                // second placeholder.
                var innerMessage = string.Empty;
                if (ex.InnerException != null)
                {
                    innerMessage = ex.InnerException.Message;
                }
                
                message = string.Format(CincinnatiLaserResources.XMLContentLoadErrorMessage, ex.Message, innerMessage);
                m_ParentTerminal.LogErrorMessage(message);
                
                return false;
            }

            if (m_Doc == null)
            {
                message = string.Format(CincinnatiLaserResources.XMLParseResultsInNullDocumentErrorMessage, webContent);
                m_ParentTerminal.LogErrorMessage(message);

                return false;
            }

            // The order matters: namespaces are added to the manager that LoadNameManager creates,
            // so the second step runs only after the first succeeds.
            return LoadNameManager() && LoadNameSpace();
        }

        private bool LoadNameManager()
        {
            try
            {
                m_NameManager = new XmlNamespaceManager(m_Doc.NameTable);
            }
            catch (Exception ex)
            {
                var innerMessage = string.Empty;
                var message = string.Empty;

                if (ex.InnerException != null)
                {
                    innerMessage = ex.InnerException.Message;
                }
                message = string.Format(CincinnatiLaserResources.NamespaceManagerCreationErrorMessage, ex.Message, innerMessage);

                m_ParentTerminal.LogErrorMessage(message);                

                return false;
            }

            // A document with no root element counts as a failed load.
            if (m_Doc.DocumentElement == null)
            {
                m_ParentTerminal.LogErrorMessage(CincinnatiLaserResources.NullDocumentElementErrorMessage);

                return false;
            }

            return true;
        }

        private bool LoadNameSpace()
        {
            try
            {
                // The markup is re-read from InnerXml as an XPathDocument to get the namespace
                // declarations; DTDs are parsed but external resources are not resolved.
                var settings = new XmlReaderSettings { DtdProcessing = DtdProcessing.Parse, XmlResolver = null };
                var read = new XPathDocument(XmlReader.Create(new StringReader(m_Doc.InnerXml), settings));
                var nav = read.CreateNavigator();
                // Moving to the first element makes the in-scope set its declared namespaces plus
                // the built-in xml prefix.
                nav.MoveToFollowing(XPathNodeType.Element);
                var namespaces = nav.GetNamespacesInScope(XmlNamespaceScope.All);
                foreach (var kvp in namespaces)
                {
                    m_NameManager.AddNamespace(kvp.Key, kvp.Value);
                }
            }
            catch (Exception ex)
            {
                var innerMessage = string.Empty;
                var message = string.Empty;
                
                if (ex.InnerException != null)
                {
                    innerMessage = ex.InnerException.Message;
                }

                message = string.Format(CincinnatiLaserResources.AddNamespaceErrorMessage, ex.Message, innerMessage);
                m_ParentTerminal.LogErrorMessage(message);

                return false;
            }

            return true;
        }

        /// <summary>
        /// An emergency stop is active while stop-started nodes outnumber stop-ended nodes: 2
        /// starts and 1 end gives true, 2 and 2 gives false, and no starts gives false.
        /// </summary>
        public bool IsEmergencyStop()
        {
            var eStopNode = m_Doc.SelectNodes(ParserTags.EmergencyStopStartedTag, m_NameManager);
            var eStopEndNode = m_Doc.SelectNodes(ParserTags.EmergencyStopEndedTag, m_NameManager);

            if (eStopNode == null || eStopNode.Count == 0)
            {                
                return false;
            }

            if (eStopEndNode == null && eStopNode.Count == 1)
            {
                return true;
            }

            // Counts cover the whole log and are not paired by position, so an end node anywhere
            // balances any start.
            if (eStopNode.Count > eStopEndNode.Count)
            {                
                return true;
            }

            return false;
        }

        /// <summary>
        /// Uses the same counting rule as IsEmergencyStop for cycle start and end nodes, so 3
        /// starts and 2 ends means a cycle is running.
        /// </summary>
        public bool IsCycle()
        {
            var startNode = m_Doc.SelectNodes(ParserTags.CycleStartedTag, m_NameManager);
            var endNode = m_Doc.SelectNodes(ParserTags.CycleEndedTag, m_NameManager);

            if (startNode == null || startNode.Count == 0)
            {                
                return false;
            }

            if (endNode == null && startNode.Count == 1)
            {
                return true;
            }

            if (startNode.Count > endNode.Count)
            {                
                return true;
            }

            return false;
        }
    }
}
