/*
 * Answers questions about an XML device-status document: whether a data item exists, what its
 * first value is, and whether it holds a given state. The constructor must run first, because
 * every query depends on the namespace manager, navigator and default prefix it sets up. Each
 * public check or getter builds an XPath with BuildTagPath. It then either tests for presence
 * through NodeExists or reads text through SelectFirstNodeText, GetTagText or GetTagInnerText.
 * Getters with several candidate tags try them in a fixed order and keep the first value that is
 * not blank, so the order of those calls decides which source wins.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using System.Xml.Linq;
using System.Xml.XPath;
using Wmhelp.XPath2;

namespace MTConnectComponent.Versions.Version1_2
{
    public class Parser
    {
        /// <summary>
        /// The document as passed in. GetTagText and IsError query it directly, while the other
        /// lookups go through XDoc and Navigator.
        /// </summary>
        public XmlDocument Doc { get; set; }
        /// <summary>
        /// An independent LINQ to XML copy parsed from Doc's markup, so changes made to Doc after
        /// construction are not seen by queries that use Navigator or XDoc.
        /// </summary>
        public XDocument XDoc { get; set; }
        public XmlNamespaceManager NameManager { get; set; }
        /// <summary>
        /// The constructor positions it on the root element, and every XPath2Evaluate call starts
        /// from it. The // paths still search the whole document.
        /// </summary>
        public XPathNavigator Navigator { get; set; }
        /// <summary>
        /// The prefix that BuildTagPath puts before every step, such as ns1 in
        /// //ns1:Events/ns1:Execution.
        /// </summary>
        public string DefaultNameSpacePrefix { get; set; }
        
        public Parser(XmlDocument doc)
        {
            this.Doc = doc;
            string sDoc = doc.OuterXml;
            this.XDoc = XDocument.Parse(sDoc);

            NameManager = new XmlNamespaceManager(Doc.NameTable);
            Navigator = XDoc.CreateNavigator();
            // Moves from the document node to the root element, so the namespaces collected below
            // are those in scope on the root. Namespaces declared only on deeper elements are not
            // registered.
            Navigator.MoveToFollowing(XPathNodeType.Element);

            IDictionary<string, string> namespaceList = Navigator.GetNamespacesInScope(XmlNamespaceScope.All);

            foreach (var nameSpace in namespaceList)
            {
                NameManager.AddNamespace(nameSpace.Key, nameSpace.Value);
            }

            // In XPath an unprefixed name matches only elements in no namespace, so elements in
            // the root's default namespace need a prefix. If a prefix is already mapped to that
            // URI, it is reused; otherwise ns1 is registered. For example, a root with
            // xmlns="urn:a" and no prefix gives DefaultNameSpacePrefix = "ns1".
            var defaultNameSpace = XDoc.Root.GetDefaultNamespace();
            DefaultNameSpacePrefix = NameManager.LookupPrefix(defaultNameSpace.NamespaceName);
            if (string.IsNullOrEmpty(DefaultNameSpacePrefix))
            {
                DefaultNameSpacePrefix = "ns1";
                NameManager.AddNamespace(DefaultNameSpacePrefix, defaultNameSpace.NamespaceName);
            }
        }

        /// <summary>
        /// Checks only Doc and its root element; XDoc and the namespace setup are not examined.
        /// </summary>
        public bool IsInvalidDoc
        {
            get
            {
                if (Doc == null)
                {
                    return true;
                }
                if (Doc.DocumentElement == null)
                {
                    return true;
                }

                return false;
            }
        }

        #region SelectFirstNodeText
        /// <summary>
        /// Returns the text of the first match, or an empty string when nothing matches or the
        /// match is neither an element, an attribute nor a text node. The result is never null, so callers can
        /// call ToUpper on it without checking.
        /// </summary>
        public string SelectFirstNodeText(string xpath)
        {
            // The same expression is evaluated again for each result shape tried below, and the
            // first shape that yields an answer decides the text. Here a single-item XPath2
            // iterator returns its own string form, while two or more matches fall through to the
            // later checks.
            object oObject = Navigator.XPath2Evaluate(xpath, NameManager);

            XPath2NodeIterator xpath2 = oObject as XPath2NodeIterator;
            if (oObject != null && xpath2 != null && xpath2.Count == 1)
            {
                return oObject.ToString();
            }

            IEnumerable<string> lObject = (Navigator.XPath2Evaluate(xpath, NameManager) as IEnumerable<string>);
            if (lObject != null)
            {
                // An empty string sequence ends the search with an empty string instead of trying
                // the node-based shapes.
                if (lObject.Count() == 0)
                {
                    return string.Empty;
                }

                string sName = lObject.First();
                // A null first item is not returned, so evaluation moves on to the XObject checks.
                if (sName != null)
                {
                    return sName;
                }    
            }            

            XObject node = (Navigator.XPath2Evaluate(xpath, NameManager) as XObject);
            if (node != null)
            {
                // Element text is its Value, the concatenated text of all descendants. Other
                // single nodes, such as attributes, fall through.
                if (node.NodeType == XmlNodeType.Element)
                {
                    return ((XElement)node).Value;
                }
                else if (node.NodeType == XmlNodeType.Text)
                {
                    return node.ToString();
                }
            }

            IEnumerable<XObject> nodeList = (Navigator.XPath2Evaluate(xpath, NameManager) as IEnumerable<XObject>);
            if (nodeList != null && nodeList.Count() > 0)
            {
                // Only the first node of a sequence counts; later matches are ignored.
                XObject xObj = nodeList.First();
                if (xObj == null)
                {
                    return string.Empty;
                }

                if (xObj.NodeType == XmlNodeType.Element)
                {
                    XElement xElem = xObj as XElement;

                    return xElem.Value;
                }
                else if (xObj.NodeType == XmlNodeType.Text)
                {
                    return xObj.ToString();
                }
            }

            // Last resort: the LINQ to XML XPath 1.0 evaluator on XDoc. This is the only branch
            // here that reads an XAttribute's Value, which the /@code and /@nativeCode alarm paths
            // rely on.
            IEnumerable<object> result = (XDoc.XPathEvaluate(xpath, NameManager) as IEnumerable<object>);

            // A number, boolean or string result from XPathEvaluate is not an IEnumerable<object>,
            // so result is null and the method ends with an empty string.
            if (result != null && result.Count() != 0)
            {
                // A first item that is not an XObject, or a node other than an element, attribute
                // or text node (a comment, for example), gives an empty string.
                XObject xObj = result.First() as XObject;
                if (xObj == null)
                {
                    return string.Empty;
                }

                if (xObj.NodeType == XmlNodeType.Element)
                {
                    var xElem = xObj as XElement;
                    return xElem.Value;
                }
                else if (xObj.NodeType == XmlNodeType.Attribute)
                {
                    return (xObj as XAttribute).Value;
                }
                else if (xObj.NodeType == XmlNodeType.Text)
                {
                    return xObj.ToString();
                }
            }

            return String.Empty;            
        }
        #endregion

        #region IsTagValid
        /// <summary>
        /// Presence checks like this one look under Events by default and count a tag even when its
        /// value is UNAVAILABLE. Only IsExecutionValid and IsControllerModeValid also reject that
        /// value.
        /// </summary>
        public bool IsPartIDValid(string path = "")
        {
            return IsTagValid("PartId", path);
        }

        public bool IsLineValid(string path = "")
        {
            return IsTagValid("Line", path);
        }

        public bool IsExecutionValid(string path="")
        {
            // IsTagUnAvailable looks at the first matching Execution only, so when there are
            // several components the result follows the first one in document order.
            if (IsTagValid("Execution", path) && !IsTagUnAvailable("Execution", path))
            {
                return true;
            }

            return false;
        }

        public bool IsControllerModeValid(string path="")
        {
            // Either tag name is accepted. A missing tag reads as empty rather than
            // UNAVAILABLE, so each tag counts only when it is present and not UNAVAILABLE.
            if ((IsTagValid("ControllerMode", path) && !IsTagUnAvailable("ControllerMode", path))
                || (IsTagValid("Mode", path) && !IsTagUnAvailable("Mode", path)))
            {
                return true;
            }
            
            return false;
        }

        public bool IsAvailableValid(string path = "")
        {
            return IsTagValid("Availability", path);
        }

        public bool IsAlarmValid(string path = "")
        {
            return IsTagValid("Alarm", path);
        }

        /// <summary>
        /// Takes no path, so it always searches every component stream.
        /// </summary>
        public bool IsEmergencyStopValid()
        {
            return IsTagValid("EmergencyStop");
        }

        public bool IsProgramNumberValid(string path = "")
        {
            return IsTagValid("Program", path);
        }

        public bool IsToolNumberValid(string path = "")
        {
            // These are the same three tags, in the same order, that GetToolNumber reads from.
            return IsTagValid("ToolId", path)
                || IsTagValid("ToolAssetId", path)
                || IsTagValid("ToolNumber", path);
        }

        /// <summary>
        /// Load is looked for under Samples, not Events.
        /// </summary>
        public bool IsSpindleLoadValid(string path = "")
        {
            return IsTagValid("Load", path, "Samples");
        }

        public bool IsRapidOverrideValid(string path = "")
        {
            // Any one of these eight tag, section and subType combinations is enough.
            // GetRapidOverride tries the same eight in this order to pick the value.
            return IsTagValid("AxisFeedrate", path, "Samples", "[@subType='OVERRIDE']")
                || IsTagValid("AxisFeedrate", path, "Events", "[@subType='OVERRIDE']")
                || IsTagValid("RapidOverride", path, "Events")
                || IsTagValid("PathFeedrateOverride", path, "Samples", "[@subType='RAPID']")
                || IsTagValid("PathFeedrate", path, "Samples", "[@subType='OVERRIDE']")
                || IsTagValid("RapidOverride", path, "Samples")
                || IsTagValid("PathFeedrate", path, "Events", "[@subType='OVERRIDE']")
                || IsTagValid("PathFeedrateOverride", path, "Events", "[@subType='RAPID']");
        }

        public bool IsSpindleOverrideValid(string path = "")
        {
            // Any of the four sources counts. GetSpindleOverride reads them in a different order,
            // taking RotaryVelocityOverride before RotaryVelocity.
            return IsTagValid("SpindleSpeed", path, "Samples", "[@subType='OVERRIDE']")
                || IsTagValid("SpindleSpeed", path, "Events", "[@subType='OVERRIDE']")
                || IsTagValid("RotaryVelocity", path, "Samples", "[@subType='OVERRIDE']")
                || IsTagValid("RotaryVelocityOverride", path, "Samples", "[@subType='ACTUAL']");
        }

        public bool IsFeedrateOverrideValid(string path = "")
        {
            // The name predicate compares case-sensitively, so both fovr and Fovr are tried.
            return IsTagValid("PathFeedrate", path, "Samples", "[@subType='OVERRIDE']")
                || IsTagValid("PathFeedrateOverride", path, "Samples", "[@subType='ACTUAL']")
                || IsTagValid("JogOverride", path)
                || IsTagValid("PathFeedrate", path, "Samples", "[@name='fovr']")
                || IsTagValid("PathFeedrate", path, "Samples", "[@name='Fovr']");
        }

        public bool IsFeedrateValid(string path = "")
        {
            // The first check has no subType filter, so it already accepts an AxisFeedrate sample
            // of any subType.
            return IsTagValid("AxisFeedrate", path, "Samples")
                || IsTagValid("AxisFeedrate", path, "Samples", "[@subType='ACTUAL']")
                || IsTagValid("PathFeedrate", path, "Samples", "[@subType='ACTUAL']")
                || IsTagValid("AxisFeedrate", path, "Samples", "[@subType='COMMANDED']")
                || IsTagValid("AxisFeedrate", path, "Samples", "[@subType='PROGRAMMED']");

        }

        public bool IsSpindleSpeedValid(string path ="")
        {
            // GetSpindleSpeed reads these sources in another order: RotaryVelocity SPINDLE first
            // and SpindleSpeed ACTUAL last.
            return IsTagValid("SpindleSpeed", path, "Samples", "[@subType='ACTUAL']")
                || IsTagValid("RotaryVelocity", path, "Samples", "[@subType='SPINDLE']")
                || IsTagValid("RotaryVelocity", path, "Samples", "[@subType='ACTUAL']");
        }

        public bool IsPalletIDValid(string path = "")
        {
            return IsTagValid("PalletId", path);
        }

        public bool IsOperatorIDValid(string path = "")
        {
            return IsTagValid("OperatorId", path);
        }

        public bool IsPartCountValid(string path = "")
        {
            return IsTagValid("PartCount", path);
        }

        /// <summary>
        /// With a null expected value, IsEvent returns true as soon as the first Alarm has any
        /// non-empty text, whatever that text is.
        /// </summary>
        public bool IsAlarm(string path="")
        {
            return IsEvent("Alarm", null, path);
        }

        public bool IsAvailable(string path = "")
        {
            // Matching is on the whole upper-cased text, so available matches but UNAVAILABLE does
            // not.
            return IsEvent("Availability", "AVAILABLE", path);
        }

        public bool IsEmergencyStop()
        {
            return IsEvent("EmergencyStop", "TRIGGERED");
        }

        public bool IsManual(string path = "")
        {
            // Each tag name and spelling runs its own query. Values compare case-insensitively,
            // and a match on either tag name counts.
            return IsEvent("ControllerMode", "MANUAL", path)
                || IsEvent("ControllerMode", "MAN", path)
                || IsEvent("Mode", "MANUAL", path)
                || IsEvent("Mode", "MAN", path);
        }

        public bool IsAutomatic(string path = "")
        {
            return IsEvent("ControllerMode", "AUTOMATIC", path)
                || IsEvent("ControllerMode", "AUTO", path)
                || IsEvent("Mode", "AUTOMATIC", path)
                || IsEvent("Mode", "AUTO", path);
        }

        //Manual Data Input
        public bool IsMDI(string path = "")
        {
            return IsEvent("ControllerMode", "MANUAL_DATA_INPUT", path)
                || IsEvent("ControllerMode", "MDI", path)
                || IsEvent("Mode", "MANUAL_DATA_INPUT", path)
                || IsEvent("Mode", "MDI", path);
        }

        public bool IsSemiAutomatic(string path = "")
        {
            // After upper-casing, the first ControllerMode or Mode value must equal one of these
            // eight spellings exactly. A value such as SEMI AUTO, with a space, does not match.
            return IsEvent("ControllerMode", "SEMI_AUTOMATIC", path)
                || IsEvent("ControllerMode", "SEMI", path)
                || IsEvent("ControllerMode", "SEMI_AUTO", path)
                || IsEvent("ControllerMode", "SEMIAUTOMATIC", path)
                || IsEvent("ControllerMode", "SEMI-AUTOMATIC", path)
                || IsEvent("ControllerMode", "SEMI-AUTO", path)
                || IsEvent("ControllerMode", "SEMIAUTO", path)
                || IsEvent("ControllerMode", "SAUTO", path)
                || IsEvent("Mode", "SEMI_AUTOMATIC", path)
                || IsEvent("Mode", "SEMI", path)
                || IsEvent("Mode", "SEMI_AUTO", path)
                || IsEvent("Mode", "SEMIAUTOMATIC", path)
                || IsEvent("Mode", "SEMI-AUTOMATIC", path)
                || IsEvent("Mode", "SEMI-AUTO", path)
                || IsEvent("Mode", "SEMIAUTO", path)
                || IsEvent("Mode", "SAUTO", path);
        }

        public bool IsFeedHold(string path = "")
        {
            // FEED or HOLD on its own also counts as feed hold.
            return IsEvent("ControllerMode", "FEED_HOLD", path)
                || IsEvent("ControllerMode", "FEED", path)
                || IsEvent("ControllerMode", "HOLD", path)
                || IsEvent("ControllerMode", "FHOLD", path)
                || IsEvent("ControllerMode", "FEED-HOLD", path)
                || IsEvent("Mode", "FEED_HOLD", path)
                || IsEvent("Mode", "FEED", path)
                || IsEvent("Mode", "HOLD", path)
                || IsEvent("Mode", "FHOLD", path)
                || IsEvent("Mode", "FEED-HOLD", path);
        }

        public bool IsPowerStateValid(string path = "")
        {
            return IsTagValid("PowerState", path);
        }

        public bool IsInterrupted(string path = "")
        {
            // Execution checks compare only the first Execution value in scope.
            return IsEvent("Execution", "INTERRUPTED", path) || IsEvent("Execution", "INTERRUPT", path);
        }

        public bool IsStopped(string path = "")
        {
            return IsEvent("Execution", "STOPPED",path) || IsEvent("Execution", "STOP", path);
        }

        public bool IsReady(string path = "")
        {            
            return IsEvent("Execution", "READY", path);
        }

        public bool IsActive(string path = "")
        {
            return IsEvent("Execution", "ACTIVE", path);
        }

        public string GetAlarmType(string path = "")
        {
            return GetTagInnerText("Alarm", path, "/@code");
        }

        public string GetAlarmMessage(string path = "")
        {
            return GetTagInnerText("Alarm", path);
        }

        public string GetAlarmCode(string path = "")
        {
            return GetTagInnerText("Alarm", path, "/@nativeCode");
        }

        #endregion


        #region Get Tag Inner Text
        public string GetPartCount(string path ="")
        {
            return GetTagInnerText("PartCount", path);
        }

        public string GetPartID(string path = "")
        {
            return GetTagInnerText("PartId", path);
        }

        public string GetLineNumber(string path = "")
        {
            return GetTagInnerText("Line", path);
        }

        public string GetProgramNumber(string path = "")
        {
            return GetTagInnerText("Program", path);
        }

        public string GetToolNumber(string path = "")
        {
            // Moves to the next tag only when the result is empty or whitespace. An UNAVAILABLE
            // value is not blank, so it stops the search and is returned.
            string toolNumber = GetTagInnerText("ToolId", path);

            if (String.IsNullOrWhiteSpace(toolNumber))
                toolNumber = GetTagInnerText("ToolAssetId", path);

            //Default  
            if (String.IsNullOrWhiteSpace(toolNumber))
                toolNumber = GetTagInnerText("ToolNumber", path);

            return toolNumber;
        }

        public string GetRapidOverride(string path = "")
        {
            // GetTagInnerText takes the predicate before the section, the reverse of IsTagValid,
            // so the arguments here read (tag, path, predicate, section). An empty predicate with
            // no section means Events.
            string ovr = GetTagInnerText("AxisFeedrate", path, "[@subType='OVERRIDE']", "Samples");
            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("AxisFeedrate", path, "[@subType='OVERRIDE']", "Events");
            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("RapidOverride", path, "");
            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("PathFeedrateOverride", path, "[@subType='RAPID']", "Samples");
            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Samples");

            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("RapidOverride", path, "", "Samples");

            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Events");

            if (String.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("PathFeedrateOverride", path, "[@subType='RAPID']", "Events");

            return ovr;
        }

        public string GetSpindleLoad(string path = "")
        {
            return GetTagInnerText("Load",path, "", "Samples");
        }

        public string GetSpindleOverride(string path = "")
        {
            string ovr = GetTagInnerText("SpindleSpeed", path, "[@subType='OVERRIDE']", "Samples");

            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("SpindleSpeed", path, "[@subType='OVERRIDE']", "Events");

            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("RotaryVelocityOverride", path, "[@subType='ACTUAL']", "Samples");

            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("RotaryVelocity", path, "[@subType='OVERRIDE']", "Samples");

            return ovr;
        }

        public string GetFeedrateOverride(string path = "")
        {
            // PathFeedrateOverride with subType ACTUAL is read ahead of PathFeedrate OVERRIDE,
            // though IsFeedrateOverrideValid lists them the other way round. The first non-blank
            // value wins.
            string ovr = GetTagInnerText("PathFeedrateOverride", path, "[@subType='ACTUAL']", "Samples");

            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Samples");

            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("JogOverride", path, "");
            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("PathFeedrate", path, "[@name='fovr']", "Samples");

            if (string.IsNullOrWhiteSpace(ovr))
                ovr = GetTagInnerText("PathFeedrate", path, "[@name='Fovr']", "Samples");
            return ovr;
        }

        public string GetPalletID(string path = "")
        {
            // Pallet and operator IDs are read from Samples first, then from Events, where
            // IsPalletIDValid and IsOperatorIDValid look.
            string palletId = GetTagInnerText("PalletId",path, "", "Samples");
            if (string.IsNullOrWhiteSpace(palletId))
                palletId = GetTagInnerText("PalletId", path);
            return palletId;
        }

        public string GetOperatorID(string path = "")
        {
            string operatorId = GetTagInnerText("OperatorId",path, "", "Samples");
            if (string.IsNullOrWhiteSpace(operatorId))
                operatorId = GetTagInnerText("OperatorId", path);
            return operatorId;
        }

        public string GetSpindleSpeed(string path = "")
        {
            string spindleSpeed = GetTagInnerText("RotaryVelocity", path, "[@subType='SPINDLE']", "Samples");

            if (string.IsNullOrWhiteSpace(spindleSpeed))
                spindleSpeed = GetTagInnerText("RotaryVelocity", path, "[@subType='ACTUAL']", "Samples");

            if (string.IsNullOrWhiteSpace(spindleSpeed))
                spindleSpeed = GetTagInnerText("SpindleSpeed", path, "[@subType='ACTUAL']", "Samples");

            return spindleSpeed;
        }

        public string GetPowerState(string path = "")
        {
            return GetTagInnerText("PowerState", path);
        }

        public string GetFeedrate(string path = "")
        {
            // The unfiltered first read takes the first AxisFeedrate sample of any subType, so the
            // subType-specific reads below run only when that value is blank.
            string feedrate = GetTagInnerText("AxisFeedrate", path, "", "Samples");           

            if (string.IsNullOrWhiteSpace(feedrate))
                feedrate = GetTagInnerText("AxisFeedrate", path, "[@subType='ACTUAL']", "Samples");

            if (string.IsNullOrWhiteSpace(feedrate))
                feedrate = GetTagInnerText("PathFeedrate", path, "[@subType='ACTUAL']", "Samples");

            if (string.IsNullOrWhiteSpace(feedrate))
                feedrate = GetTagInnerText("AxisFeedrate", path, "[@subType='COMMANDED']", "Samples");

            if (string.IsNullOrWhiteSpace(feedrate))
                feedrate = GetTagInnerText("AxisFeedrate", path, "[@subType='PROGRAMMED']", "Samples");

            return feedrate;
        }

        public string GetExecutionTagText(string path = "")
        {
            // Returns the raw first Execution text from Doc, without the UNAVAILABLE retry that
            // GetTagInnerText does.
            return GetTagText("Execution", path);
        }

        public string GetControllerModeTagText(string path = "")
        {
            // Mode is read only when ControllerMode is missing or blank.
            string mode = GetTagText("ControllerMode", path);

            if (string.IsNullOrWhiteSpace(mode))
                mode = GetTagText("Mode", path);

            return mode;
        }
        #endregion

        #region XPath Helpers
        private string BuildTagPath(string path, string componentType, string tag)
        {
            if (path == string.Empty)
            {
                return "//" + DefaultNameSpacePrefix + ":" + componentType + "/" + DefaultNameSpacePrefix + ":" + tag;
            }

            return "//" + DefaultNameSpacePrefix + ":ComponentStream[@name='" + path + "']/"
                + DefaultNameSpacePrefix + ":" + componentType + "/" + DefaultNameSpacePrefix + ":" + tag;
        }

        public bool IsTagValid(string eventType, string path = "", string subComponent = "Events", string attributeRequirement = "")
        {
            // The attribute requirement is appended verbatim, so a predicate like
            // [@subType='OVERRIDE'] filters the tag step, and a suffix like /@code selects an
            // attribute. Only presence is tested; the value is not read.
            string xpath = BuildTagPath(path, subComponent, eventType) + attributeRequirement;
            return NodeExists(xpath);
        }

        public bool IsTagUnAvailable(string eventType, string path = "")
        {
            string xpath = BuildTagPath(path, "Events", eventType);
            // Reads only the first match and compares case-insensitively. A missing tag gives an
            // empty string and so returns false.
            string text = SelectFirstNodeText(xpath);
            return text.ToUpper() == "UNAVAILABLE";
        }

        public bool IsEvent(string eventType, string eventTag = null, string path = "")
        {
            string xpath = BuildTagPath(path, "Events", eventType);
            string text = SelectFirstNodeText(xpath);

            // With no expected value, any non-empty text is a match. Otherwise the upper-cased
            // text must equal eventTag exactly, so eventTag must be given in upper case. Empty
            // text never matches a non-null eventTag.
            if (eventTag == null && text != string.Empty)
            {
                return true;
            }

            return text.ToUpper() == eventTag;
        }

        public string GetTagInnerText(string eventType, string path = "", string attributeRequirement = "", string componentType = "Events")
        {
            string xpath = BuildTagPath(path, componentType, eventType) + attributeRequirement;
            string text = SelectFirstNodeText(xpath);

            // If the value under a named component is UNAVAILABLE, the same query is rerun once
            // across all components. The retry passes an empty path, which ends the recursion. For
            // example, Load UNAVAILABLE under Mill reruns //ns1:Samples/ns1:Load and returns
            // whatever the first Load in the document holds, which may itself be UNAVAILABLE.
            if (text.ToUpper() == "UNAVAILABLE" && path != "")
            {
                return GetTagInnerText(eventType, "", attributeRequirement, componentType);
            }

            return text;
        }

        public string GetTagText(string tag, string path = "")
        {
            string xpath = BuildTagPath(path, "Events", tag);
            // Queries Doc rather than Navigator, so the result is an XmlNodeList from
            // XPath2SelectNodes.
            XmlNodeList nodes = Doc.XPath2SelectNodes(xpath, NameManager);

            if (nodes == null || nodes.Count == 0)
            {
                return string.Empty;
            }

            // The loop returns on its first pass, giving the InnerText of the first match, which
            // joins all of its descendant text.
            foreach (XmlNode node in nodes)
            {
                return node.InnerText;
            }

            return string.Empty;
        }

        public bool NodeExists(string xpath)
        {
            // Tries the same result shapes as SelectFirstNodeText, but here any non-empty iterator
            // counts, not only one with exactly one item.
            object oObject = Navigator.XPath2Evaluate(xpath, NameManager);

            XPath2NodeIterator xpath2 = oObject as XPath2NodeIterator;
            if (oObject != null && xpath2 != null && xpath2.Count != 0)
            {
                return true;
            }

            IEnumerable<string> lObject = (Navigator.XPath2Evaluate(xpath, NameManager) as IEnumerable<string>);
            if (lObject != null && lObject.Count() != 0)
            {
                string sName = lObject.First();
                if (sName != null)
                {
                    return true;
                }
            }

            XObject node = (Navigator.XPath2Evaluate(xpath, NameManager) as XObject);
            if (node != null)
            {
                return true;
            }

            IEnumerable<XObject> nodeList = (Navigator.XPath2Evaluate(xpath, NameManager) as IEnumerable<XObject>);
            if (nodeList != null && nodeList.Count() != 0)
            {
                return true;
            }

            // Scalar results from XPathEvaluate, such as a boolean or a number, are not sequences
            // and give false here.
            IEnumerable<object> result = (XDoc.XPathEvaluate(xpath, NameManager) as IEnumerable<object>);
            if (result != null && result.Count() != 0)
            {
                return true;
            }

            return false;
        }

        public bool IsError(string path = "")
        {
            // True when at least one Error element sits under an Errors section, either in the
            // named component or anywhere in the document when path is empty.
            string xpath = BuildTagPath(path, "Errors", "Error");
            XmlNodeList nodes = Doc.XPath2SelectNodes(xpath, NameManager);

            if (nodes == null)
            {
                return false;
            }

            if (nodes.Count != 0)
            {
                return true;
            }

            return false;
        }
        #endregion
    }
}
