/*
 * Parses XML text into an XmlDocument and answers IParser queries by running the XPath expressions
 * in XPathKeys against it. LoadDocument builds the document plus a namespace manager that binds
 * the prefix ns1 to the root element's default namespace. Every Has and value method routes
 * through HasItem, GetInnerText or GetAllInnerItems, which return false or empty results unless
 * the last load succeeded. UnLoad, which the constructor also calls, clears that shared state.
 * MachineInformation gathers several fields into one multi-line text block.
 */
using System;
using System.Collections.Generic;
using System.Xml;

namespace SelleTor
{
    public class Parser : IParser
    {
        /// <summary>
        /// Parsed document, replaced on each load attempt; the helpers query only this instance.
        /// </summary>
        private XmlDocument m_Doc;
        /// <summary>
        /// Supplies the ns1 prefix used by every XPathKeys expression; without it SelectNodes
        /// throws on those paths.
        /// </summary>
        private XmlNamespaceManager m_NameManager;
        /// <summary>
        /// True only after the last LoadDocument parsed without error; every query checks it first.
        /// </summary>
        private bool m_Loaded;

        public bool Loaded { get { return m_Loaded; } }

        public Parser()
        {
            // Starts the instance in the same cleared state that UnLoad produces, so queries made
            // before any load return false or empty.
            this.UnLoad();
        }

        #region __INTERFACE IMPLEMENTATIONS__

        public bool LoadDocument(string documentText)
        {
            // Empty or whitespace-only input marks the parser unloaded without attempting a parse,
            // so later queries report nothing.
            if (string.IsNullOrWhiteSpace(documentText))
            {
                this.m_Loaded = false;
                return false;
            }

            try
            {
                this.m_Doc = new XmlDocument();
                // With no resolver, the document does not fetch external DTDs or entities
                // referenced in the text.
                this.m_Doc.XmlResolver = null;
                this.m_Doc.LoadXml(documentText);
                this.m_NameManager = new XmlNamespaceManager(this.m_Doc.NameTable);
                // XPath 1.0 never matches namespaced elements by an unprefixed name, so the root's
                // default namespace is bound to ns1 for the paths to match.
                this.m_NameManager.AddNamespace("ns1", this.m_Doc.DocumentElement.GetNamespaceOfPrefix(""));
            }
            catch (Exception)
            {
                this.m_Loaded = false;
                return this.Loaded;
            }

            this.m_Loaded = true;
            return this.Loaded;
        }

        public void UnLoad()
        {
            this.m_Doc = null;
            this.m_NameManager = null;
            this.m_Loaded = false;
        }

        /// <summary>
        /// Reports whether the path matches and, when whiteSpaceCheck is true, whether the first
        /// match has non-blank text; for example, an element containing only spaces gives false.
        /// Every caller here keeps the default of true.
        /// </summary>
        private bool HasItem(string pathSelection, bool whiteSpaceCheck = true)
        {
            if (!this.Loaded || this.m_Doc == null)
            {
                return false;
            }

            // Attribute paths such as the alarm code return attribute nodes, whose InnerText is
            // the attribute value.
            XmlNodeList items = this.m_Doc.SelectNodes(pathSelection, this.m_NameManager);
            if (items.Count == 0)
            {
                return false;
            }
            
            if (whiteSpaceCheck && string.IsNullOrWhiteSpace(items[0].InnerText))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Returns the trimmed text of the first match only, or an empty string when unloaded or
        /// unmatched, so callers cannot tell a missing field from an empty one without the matching
        /// Has method.
        /// </summary>
        private string GetInnerText(string pathSelection)
        {
            if (!this.Loaded || this.m_Doc == null)
            {
                return string.Empty;
            }

            XmlNodeList items = this.m_Doc.SelectNodes(pathSelection, this.m_NameManager);
            if (items.Count == 0)
            {
                return string.Empty;
            }

            return items[0].InnerText.Trim();
        }

        /// <summary>
        /// Collects the text of every match, skipping whitespace-only ones; unlike GetInnerText,
        /// the kept strings are not trimmed.
        /// </summary>
        private List<string> GetAllInnerItems(string pathSelection)
        {
            if (!this.Loaded || this.m_Doc == null)
            {
                return new List<string>();
            }

            XmlNodeList items = this.m_Doc.SelectNodes(pathSelection, this.m_NameManager);
            if (items.Count == 0)
            {
                return new List<string>();
            }

            List<string> strings = new List<string>();
            for (int n = 0; n < items.Count; n++)
            {
                string innerText = items[n].InnerText;
                if (!string.IsNullOrWhiteSpace(innerText))
                {
                    strings.Add(innerText);
                }
            }

            return strings;
        }

        /// <summary>
        /// Each Has method pairs with the value method that reads the same XPathKeys path.
        /// </summary>
        public bool HasProgramName()
        {
            return HasItem(XPathKeys.ProgramName);
        }

        public bool HasToolID()
        {
            return HasItem(XPathKeys.ToolID);
        }

        public bool HasAlarmMessage()
        {
            return HasItem(XPathKeys.AlarmMessage);
        }

        public bool HasAlarmNumber()
        {
            return HasItem(XPathKeys.AlarmNumber);
        }

        public bool HasTeldazoState()
        {
            return HasItem(XPathKeys.TeldazoState);
        }

        public bool HasSpindleSpeed()
        {
            return HasItem(XPathKeys.SpindleSpeed);
        }

        public bool HasSpindleLoad()
        {
            return HasItem(XPathKeys.SpindleLoad);
        }

        public bool HasFeedRate()
        {
            return HasItem(XPathKeys.FeedRate);
        }

        public bool HasSpindleOverride()
        {
            return HasItem(XPathKeys.SpindleOverride);
        }

        public bool HasFeedRateOverride()
        {
            return HasItem(XPathKeys.FeedRateOverride);
        }

        public bool HasRapidOverride()
        {
            return HasItem(XPathKeys.RapidOverride);
        }

        public string ProgramName()
        {
            return GetInnerText(XPathKeys.ProgramName);
        }

        public string ToolID()
        {
            return GetInnerText(XPathKeys.ToolID);
        }

        public string AlarmMessage()
        {
            // Only the first message at ERROR level is returned, even when several are present.
            return GetInnerText(XPathKeys.AlarmMessage);
        }

        public string AlarmNumber()
        {
            return GetInnerText(XPathKeys.AlarmNumber);
        }

        /// <summary>
        /// Builds nine labelled lines, one per field; a missing field still gets its line with
        /// empty brackets, for example "Axes Count: []".
        /// </summary>
        public string MachineInformation()
        {
            string serialNumber = GetInnerText(XPathKeys.MachineSerial);
            List<string> modalFunctions = GetAllInnerItems(XPathKeys.ModalFunctions);
            string axesCount = GetInnerText(XPathKeys.AxesCount);
            string configVersion = GetInnerText(XPathKeys.ConfigurationVersion);
            string hmiVersion = GetInnerText(XPathKeys.HMIVersion);
            string cncVersion = GetInnerText(XPathKeys.CNCVersion);
            string masterVersion = GetInnerText(XPathKeys.MasterVersion);
            string interpolatorVersion = GetInnerText(XPathKeys.InterpolatorVersion);
            string g63Version = GetInnerText(XPathKeys.G63Version);

            // Values are joined with ", ", so G01 and G90 become "G01, G90"; an empty list gives
            // an empty string.
            string modalFunctionString = string.Join(", ", modalFunctions).Trim().TrimEnd(',');


            string serialNumberString = string.Format("Machine Serial: [{0}]", serialNumber);
            string modalFunctionsString = string.Format("Modal Functions: [{0}]", modalFunctionString);
            string axesCountString = string.Format("Axes Count: [{0}]", axesCount);
            string configVersionString = string.Format("Configuration Version: [{0}]", configVersion);
            string hmiVersionString = string.Format("HMI Version: [{0}]", hmiVersion);
            string cncVersionString = string.Format("CNC Version: [{0}]", cncVersion);
            string masterVersionString = string.Format("Master Version: [{0}]", masterVersion);
            string interpolatorVersionString = string.Format("Interpolator Version: [{0}]", interpolatorVersion);
            string g63VersionString = string.Format("G63 Version: [{0}]", g63Version);

            // Each of the nine lines, including the last, ends with a CR LF pair.
            string info = "{0}\r\n" +
                          "{1}\r\n" +
                          "{2}\r\n" +
                          "{3}\r\n" +
                          "{4}\r\n" +
                          "{5}\r\n" +
                          "{6}\r\n" +
                          "{7}\r\n" +
                          "{8}\r\n";
            
            return string.Format(info, serialNumberString, modalFunctionsString, axesCountString,
                                       configVersionString, hmiVersionString, cncVersionString, masterVersionString,
                                       interpolatorVersionString, g63VersionString);
        }

        public string TeldazoState()
        {
            return GetInnerText(XPathKeys.TeldazoState);
        }

        public string SpindleSpeed()
        {
            return GetInnerText(XPathKeys.SpindleSpeed);
        }

        public string SpindleOverride()
        {
            return GetInnerText(XPathKeys.SpindleOverride);
        }

        public string SpindleLoad()
        {
            return GetInnerText(XPathKeys.SpindleLoad);
        }

        public string FeedRate()
        {
            return GetInnerText(XPathKeys.FeedRate);
        }

        public string FeedRateOverride()
        {
            return GetInnerText(XPathKeys.FeedRateOverride);
        }

        public string RapidOverride()
        {
            return GetInnerText(XPathKeys.RapidOverride);
        }

        #endregion
    }
}
