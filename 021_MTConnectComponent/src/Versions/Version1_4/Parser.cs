/*
 * Answers questions about a streams XML document made of ComponentStream elements that hold
 * Events, Samples and Errors blocks: whether a data item is present, whether an event holds a
 * given state, and what text a data item carries. The constructor copies the XmlDocument into an
 * XDocument, builds a namespace manager from the root element's namespaces and picks the prefix
 * that every later XPath uses. Presence checks go through IsTagValid or IsError to NodeExists, and
 * value reads go through IsEvent, IsTagUnAvailable, GetTagText or GetTagInnerText to
 * SelectFirstNodeText. Both low-level methods try the XPath 2.0 evaluator with several result
 * shapes before falling back to the XDocument XPath search. Getters with several candidate tags
 * return the first result that is not blank.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using System.Collections;
using System.Xml.XPath;
using Wmhelp.XPath2;
using System.Xml.Linq;

namespace MTConnectComponent.Versions.Version1_4
{
    /// <summary>
    /// Nothing is cached between calls: each query rebuilds its XPath string and evaluates it
    /// afresh against Navigator or XDoc, both set up once in the constructor.
    /// </summary>
    public class Parser
    {
        #region PROPERTIES

        /// <summary>
        /// Source document as passed in. Queries do not read it; they run on XDoc and Navigator, so
        /// assigning a new Doc after construction changes only what IsInvalidDoc reports.
        /// </summary>
        public XmlDocument Doc { get; set; }
        /// <summary>
        /// Separate LINQ to XML copy parsed from Doc's OuterXml. Both the navigator and the
        /// last-resort XPath search in NodeExists and SelectFirstNodeText run on it.
        /// </summary>
        public XDocument XDoc { get; set; }
        /// <summary>
        /// Maps prefixes to namespace URIs for every XPath query. It holds the root element's
        /// in-scope namespaces, plus the DefaultNameSpacePrefix binding when the default namespace
        /// had no prefix of its own.
        /// </summary>
        public XmlNamespaceManager NameManager { get; set; }
        /// <summary>
        /// Navigator over XDoc, placed on the root element. The XPath 2.0 evaluations start here,
        /// and the leading // in every built path still searches the whole document.
        /// </summary>
        public XPathNavigator Navigator { get; set; }
        /// <summary>
        /// Put in front of each element step of every built XPath, as in ns1:Events. XPath treats
        /// an unprefixed name as having no namespace, so elements in the default namespace can only
        /// be matched through this prefix.
        /// </summary>
        public string DefaultNameSpacePrefix { get; set; }
        public bool IsInvalidDoc
        {
            get
            {
                if (Doc == null)
                    return true;
                if (Doc.DocumentElement == null)
                    return true;

                return false;
            }
        }

        #endregion

        #region CONSTRUCTORS

        /// <summary>
        /// doc must be non-null and have a root element, because OuterXml, XDoc.Root and the
        /// navigator move all rely on it. Order matters: the navigator must sit on the root before
        /// its namespaces are read, and the manager must be filled before the default prefix is
        /// looked up.
        /// </summary>
        public Parser(XmlDocument doc)
        {
            //set the document
            Doc = doc;

            //creates XML Linq object for wild card xpath queries
            string xmlContent = doc.OuterXml;
            // Reparsing the serialized text gives an XDocument that is independent of doc, so
            // later edits to doc are not seen by any query.
            XDoc = XDocument.Parse(xmlContent);

            //create namespace manager
            NameManager = new XmlNamespaceManager(Doc.NameTable);

            //creates navigator object
            Navigator = XDoc.CreateNavigator();
            // Moves from the document node to the first element, the root, so the namespace query
            // below returns the namespaces declared on the root.
            Navigator.MoveToFollowing(XPathNodeType.Element);

            //get namespaces
            IDictionary<string, string> namespaces = Navigator.GetNamespacesInScope(XmlNamespaceScope.All);

            //copy namespaces to name manager
            foreach (KeyValuePair<string, string> kvp in namespaces)
                NameManager.AddNamespace(kvp.Key, kvp.Value);

            //get the namespace in the root element
            XNamespace rootDefaultNamespace = XDoc.Root.GetDefaultNamespace();

            //lookup the namespace Prefix
            DefaultNameSpacePrefix = NameManager.LookupPrefix(rootDefaultNamespace.NamespaceName);

            //set a namespace for the default if one does not exist
            if (string.IsNullOrEmpty(DefaultNameSpacePrefix))
            {
                // LookupPrefix yields null or empty when the root namespace has no named prefix,
                // as with a plain default namespace, and XPath cannot address such elements
                // without one, so ns1 is bound to it. If the root namespace already has a named
                // prefix, that prefix is used as is.
                DefaultNameSpacePrefix = "ns1";

                //override the current namespace
                NameManager.AddNamespace(DefaultNameSpacePrefix, rootDefaultNamespace.NamespaceName);
            }
        }
        #endregion

        #region IS VALUE SUPPORTED
        /// <summary>
        /// The Is...Valid methods report only whether a data item exists, not what it holds. path
        /// names a ComponentStream, and an empty path searches every Events or Samples block in the
        /// document. Where several IsTagValid tests are or-ed, the first match ends the check.
        /// </summary>
        public bool IsEndOfPrimaryBarValid(string path = "")
        {
            return IsTagValid("EndOfBar", path, "Events", "[@subType='PRIMARY']");
        }
        public bool IsEndOfAuxiliaryBarValid(string path = "")
        {
            return IsTagValid("EndOfBar", path, "Events", "[@subType='AUXILIARY']");
        }
        public bool IsPoweredValid(string path = "")
        {
            return IsTagValid("EquipmentMode", path, "Events", "[@subType='POWERED']");
        }
        public bool IsLinePowerValid(string path = "")
        {
            // The second test has no predicate, so any PowerState element counts, whatever its
            // subType.
            return IsTagValid("PowerState", path, "Events", "[@subType='LINE']") || IsTagValid("PowerState", path, "Events", "");
        }
        public bool IsControlPowerValid(string path = "")
        {
            return IsTagValid("PowerState", path, "Events", "[@subType='CONTROL']");
        }
        public bool IsRadialOffsetValid(string path = "")
        {
            // ToolOffset and Tool_Offset are both accepted, under either Events or Samples. All
            // four tests require subType RADIAL.
            return IsTagValid("ToolOffset", path, "Events", "[@subType='RADIAL']") || IsTagValid("Tool_Offset", path, "Events", "[@subType='RADIAL']")
                || IsTagValid("ToolOffset", path, "Samples", "[@subType='RADIAL']") || IsTagValid("Tool_Offset", path, "Samples", "[@subType='RADIAL']");
        }
        public bool IsLengthOffsetValid(string path = "")
        {
            return IsTagValid("ToolOffset", path, "Events", "[@subType='LENGTH']") || IsTagValid("Tool_Offset", path, "Events", "[@subType='LENGTH']")
                || IsTagValid("ToolOffset", path, "Samples", "[@subType='LENGTH']") || IsTagValid("Tool_Offset", path, "Samples", "[@subType='LENGTH']");
        }
        public bool IsWorkOffsetValid(string path = "")
        {
            return IsTagValid("WorkOffset", path, "Events", "") || IsTagValid("Work_Offset", path, "Events", "");
        }
        public bool IsOperatingValid(string path = "")
        {
            return IsTagValid("EquipmentMode", path, "Events", "[@subType='OPERATING']");
        }
        public bool IsWorkingValid(string path = "")
        {
            return IsTagValid("EquipmentMode", path, "Events", "[@subType='WORKING']");
        }
        public bool IsLoadedValid(string path = "")
        {
            // A subType of either LOADED or LOADING counts as present.
            return IsTagValid("EquipmentMode", path, "Events", "[@subType='LOADED']") || IsTagValid("EquipmentMode", path, "Events", "[@subType='LOADING']");
        }
        public bool IsMaterialValid(string path = "")
        {
            return IsTagValid("Material", path, "Events", "");
        }
        public bool IsMaintenanceIDValid(string path = "")
        {
            return IsTagValid("User", path, "Events", "[@subType='MAINTENANCE']");
        }
        public bool IsSetupIDValid(string path = "")
        {
            return IsTagValid("User", path, "Events", "[@subType='SET_UP']");
        }
        public bool IsPartCountValid(string path = "")
        {
            return IsTagValid("PartCount", path, "Events", "");
        }
        public bool IsPartIDValid(string path = "")
        {
            return IsTagValid("PartId", path, "Events", "");
        }
        public bool IsLineNumberValid(string path = "")
        {
            // LineNumber and the shorter Line tag both count.
            return IsTagValid("LineNumber", path, "Events", "") || IsTagValid("Line", path, "Events", "");
        }
        public bool IsLineLabelValid(string path = "")
        {
            return IsTagValid("LineLabel", path, "Events", "");
        }
        public bool IsExecutionValid(string path = "")
        {
            // Presence alone is not enough here. The first Execution text in the same scope must
            // also differ from UNAVAILABLE, compared without regard to letter case.
            if(IsTagValid("Execution", path, "Events", "") && IsTagUnAvailable("Execution", path) == false)
                return true;
            
            return false;
        }
        /// <summary>
        /// Either tag name counts as present. A tag that is absent reads as not UNAVAILABLE in
        /// IsTagUnAvailable, so each name is tested for presence and value together.
        /// </summary>
        public bool IsControllerModeValid(string path = "")
        {
            if ((IsTagValid("ControllerMode", path, "Events", "") && IsTagUnAvailable("ControllerMode", path) == false)
                || (IsTagValid("Mode", path, "Events", "") && IsTagUnAvailable("Mode", path) == false))
                    return true;

            return false;
        }
        public bool IsAvailableValid(string path = "")
        {
            return IsTagValid("Availability", path, "Events", "");
        }
        public bool IsAlarmValid(string path = "")
        {
            return IsTagValid("Alarm", path, "Events", "");
        }
        /// <summary>
        /// Takes no path, so EmergencyStop is searched in every Events block in the document.
        /// </summary>
        public bool IsEmergencyStopValid()
        {
            return IsTagValid("EmergencyStop", string.Empty, "Events", "");
        }
        public bool IsFunctionalModeValid(string path = "")
        {
            return IsTagValid("FunctionalMode", path, "Events", "");
        }
        public bool IsProgramNumberValid(string path = "")
        {
            return IsTagValid("Program", path, "Events", "");
        }
        public bool IsToolNumberValid(string path = "")
        {
            // Any of ToolId, ToolAssetId or ToolNumber counts, the same tags GetToolNumber reads
            // in the same order.
            return IsTagValid("ToolId", path, "Events", "") || IsTagValid("ToolAssetId", path, "Events", "") || IsTagValid("ToolNumber", path, "Events", "");
        }
        public bool IsSpindleLoadValid(string path = "")
        {
            return IsTagValid("Load", path, "Samples", "");
        }
        public bool IsRapidOverrideValid(string path = "")
        {
            // Eight tag, block and predicate combinations are tried in turn. GetRapidOverride
            // reads the same combinations in the same order.
            return IsTagValid("AxisFeedrate", path, "Samples", "[@subType='OVERRIDE']") || IsTagValid("AxisFeedrate", path, "Events", "[@subType='OVERRIDE']") || IsTagValid("RapidOverride", path, "Events", "") || IsTagValid("PathFeedrateOverride", path, "Samples", "[@subType='RAPID']") || IsTagValid("PathFeedrate", path, "Samples", "[@subType='OVERRIDE']")
                || IsTagValid("RapidOverride", path, "Samples", "") || IsTagValid("PathFeedrate", path, "Events", "[@subType='OVERRIDE']") || IsTagValid("PathFeedrateOverride", path, "Events", "[@subType='RAPID']");
        }
        public bool IsSpindleOverrideValid(string path = "")
        {
            // Two of the tests pass an empty path instead of path, so a matching SpindleSpeed or
            // RotaryVelocityOverride anywhere in the document counts even when a ComponentStream
            // name is given. GetSpindleOverride reads only two of these five combinations.
            return IsTagValid("SpindleSpeed", path, "Samples", "[@subType='OVERRIDE']") || IsTagValid("SpindleSpeed", "", "Samples", "[@subType='OVERRIDE']") || IsTagValid("RotaryVelocity", path, "Events", "[@subType='OVERRIDE']")
                || IsTagValid("RotaryVelocityOverride", path, "Events", "[@subType='ACTUAL']") || IsTagValid("RotaryVelocityOverride", "", "Events", "[@subType='ACTUAL']");
        }
        public bool IsFeedrateOverrideValid(string path = "")
        {
            // XPath compares attribute values case-sensitively, so the name attribute is tested as
            // both fovr and Fovr.
            return IsTagValid("PathFeedrate", path, "Samples", "[@subType='OVERRIDE']") || IsTagValid("PathFeedrateOverride", path, "Events", "[@subType='ACTUAL']") || IsTagValid("JogOverride", path, "Events", "")
                || IsTagValid("PathFeedrate", path, "Samples", "[@name='fovr']") || IsTagValid("PathFeedrate", path, "Samples", "[@name='Fovr']");
        }
        public bool IsFeedrateValid(string path = "")
        {
            // The first test has no predicate and matches any AxisFeedrate under Samples, so the
            // later AxisFeedrate tests can only match elements it already matches.
            return IsTagValid("AxisFeedrate", path, "Samples", "") || IsTagValid("AxisFeedrate", path, "Samples", "[@subType='ACTUAL']") || IsTagValid("PathFeedrate", path, "Samples", "[@subType='ACTUAL']") || IsTagValid("AxisFeedrate", path, "Samples", "[@subType='COMMANDED']") || IsTagValid("AxisFeedrate", path, "Samples", "[@subType='PROGRAMMED']");
        }
        public bool IsSpindleSpeedValid(string path = "")
        {
            // Any of the three forms suffices. GetSpindleSpeed reads them in a different order,
            // starting with RotaryVelocity SPINDLE.
            return IsTagValid("SpindleSpeed", path, "Samples", "[@subType='ACTUAL']") || IsTagValid("RotaryVelocity", path, "Samples", "[@subType='SPINDLE']") || IsTagValid("RotaryVelocity", path, "Samples", "[@subType='ACTUAL']");
        }
        public bool IsPalletIDValid(string path = "")
        {
            // Both the Id and ID spellings count, under Events or Samples.
            return IsTagValid("PalletId", path, "Events", "") || IsTagValid("PalletID", path, "Events", "") || IsTagValid("PalletId", path, "Samples", "") || IsTagValid("PalletID", path, "Samples", "");
        }
        public bool IsWorkHoldingIDValid(string path = "")
        {
            return IsTagValid("WorkHoldingId", path, "Events", "");
        }
        public bool IsOperatorIDValid(string path = "")
        {
            // A User with subType OPERATOR, or an OperatorId or OperatorID tag, counts.
            return IsTagValid("User", path, "Events", "[@subType='OPERATOR']") || IsTagValid("OperatorId", path, "Events", "") || IsTagValid("OperatorID", path, "Events", "");
        }

        public bool IsTagValid(string eventType, string path = "", string subComponent = "Events", string attributeRequirement = "")
        {
            string xpath;
            // A null path is not equal to string.Empty, so it takes the ComponentStream branch and
            // concatenates as an empty name.
            if (path == string.Empty)
                xpath = "//" + DefaultNameSpacePrefix + ":" + subComponent + "/" + DefaultNameSpacePrefix + ":" + eventType
                    + attributeRequirement;
            else
                xpath = "//" + DefaultNameSpacePrefix + ":ComponentStream[@name='" + path + "']/" + DefaultNameSpacePrefix + ":" + subComponent + "/" + DefaultNameSpacePrefix + ":" + eventType
                    + attributeRequirement;

            return NodeExists(xpath);
        }

        /// <summary>
        /// Reads the first matching Events text, so only that element's value decides. An absent
        /// tag reads as an empty string and gives false, which is why callers pair this with
        /// IsTagValid.
        /// </summary>
        public bool IsTagUnAvailable(string eventType, string path = "")
        {
            string xpath;
            if (path == string.Empty)
                xpath = "//" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + eventType;
            else
                xpath = "//" + DefaultNameSpacePrefix + ":ComponentStream[@name='" + path + "']/" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + eventType;

            string value = SelectFirstNodeText(xpath);

            // Upper-casing first makes Unavailable or unavailable match too.
            return (value.ToUpper() == "UNAVAILABLE");
        }

        /// <summary>
        /// With eventTag null, any non-empty text gives true, and empty text gives false because an
        /// empty string never equals null. Otherwise only the document text is upper-cased, so
        /// eventTag must be written in upper case: text Auto becomes AUTO and matches the AUTO test
        /// in IsAutomatic.
        /// </summary>
        public bool IsEvent(string eventType, string eventTag = null, string path = "")
        {
            string xpath;

            if (path == string.Empty)
                xpath = "//" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + eventType;
            else
                xpath = "//" + DefaultNameSpacePrefix + ":ComponentStream[@name='" + path + "']/" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + eventType;

            // When several elements match, SelectFirstNodeText reduces them to one text, so with
            // an empty path the first one found decides.
            string result = SelectFirstNodeText(xpath);

            if (eventTag == null)
            {
                if (result != string.Empty)
                    return true;
            }

            return (result.ToUpper() == eventTag);
        }

        //inner text is the text between start and end tags
        public string GetTagInnerText(string eventType, string path = "", string attributeRequirement = "", string componentType = "Events")
        {
            // Same XPath shape as IsTagValid, with componentType naming the Events or Samples
            // block. Example: ("Load", "C1", "", "Samples") gives
            // //ns1:ComponentStream[@name='C1']/ns1:Samples/ns1:Load.
            string xpath;

            if (path == string.Empty)
                xpath = "//" + DefaultNameSpacePrefix + ":" + componentType + "/" + DefaultNameSpacePrefix + ":" + eventType
                    + attributeRequirement;
            else
                xpath = "//" + DefaultNameSpacePrefix + ":ComponentStream[@name='" + path + "']/" + DefaultNameSpacePrefix + ":" + componentType +
                    "/" + DefaultNameSpacePrefix + ":" + eventType + attributeRequirement;

            string result = SelectFirstNodeText(xpath);

            // When a named ComponentStream reports UNAVAILABLE in any letter case, the method
            // calls itself with an empty path and searches the whole document. That call cannot
            // recurse again, and its result is returned as is, even if it is also UNAVAILABLE or
            // empty. Because UNAVAILABLE is not blank, the fallback chains in the getters stop on
            // it.
            if ((result.ToUpper() == "UNAVAILABLE") && (path != ""))
            {
                //search entire device for value
                return this.GetTagInnerText(eventType, string.Empty, attributeRequirement, componentType);
            }

            return result;
        }

        /// <summary>
        /// Reads the first Events tag text with no predicate and no whole-document fallback, unlike
        /// GetTagInnerText.
        /// </summary>
        public string GetTagText(string tag, string path = "")
        {
            string xpath;

            if (path == string.Empty)
                xpath = "//" + this.DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + tag;
            else
                xpath = "//" + this.DefaultNameSpacePrefix + ":ComponentStream[@name='" + path + "']/" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + tag;

            string result = SelectFirstNodeText(xpath);

            return result;
        }

        /// <summary>
        /// Looks for any Error element inside an Errors block, either anywhere in the document or
        /// under the named ComponentStream.
        /// </summary>
        public bool IsError(string path = "")
        {
            string xpath;
            if (path == string.Empty)
                xpath = "//" + this.DefaultNameSpacePrefix + ":Errors/" + DefaultNameSpacePrefix + ":Error";
            else
                xpath = "//" + this.DefaultNameSpacePrefix + ":ComponentStream[@name='" + path + "']/" + DefaultNameSpacePrefix + ":Errors/" + DefaultNameSpacePrefix + ":Error";

            return NodeExists(xpath);
        }

        public bool IsAlarm(string path = "")
        {
            // eventTag is left null, so any non-empty Alarm text counts as an alarm.
            return IsEvent("Alarm", path: path);
        }
        public bool IsAvailable(string path = "")
        {
            // Only the text AVAILABLE, in any letter case, gives true. An absent Availability tag
            // gives false.
            return IsEvent("Availability", "AVAILABLE", path);
        }
        public bool IsEmergencyStop()
        {
            // Always searches the whole document, like IsEmergencyStopValid.
            return IsEvent("EmergencyStop", "TRIGGERED", "");
        }
        public bool IsManual(string path = "")
        {
            // Each IsEvent call evaluates its XPath afresh. The four tests cover the
            // ControllerMode and Mode tag names with both the long and short spellings.
            return IsEvent("ControllerMode", "MANUAL", path) || IsEvent("ControllerMode", "MAN", path) || IsEvent("Mode", "MANUAL", path) || IsEvent("Mode", "MAN", path);
        }
        public bool IsAutomatic(string path = "")
        {
            return (IsEvent("ControllerMode", "AUTOMATIC", path) || IsEvent("ControllerMode", "AUTO", path) || IsEvent("Mode", "AUTOMATIC", path) || IsEvent("Mode", "AUTO", path));
        }
        public bool IsMDI(string path = "")
        {
            return IsEvent("ControllerMode", "MANUAL_DATA_INPUT", path) || IsEvent("ControllerMode", "MDI", path) || IsEvent("Mode", "MANUAL_DATA_INPUT", path) || IsEvent("Mode", "MDI", path);
        }
        public bool IsSemiAutomatic(string path = "")
        {
            // Eight spellings of the semi-automatic state are accepted under each of the two tag
            // names, so up to sixteen evaluations run before false is returned.
            return IsEvent("ControllerMode", "SEMI_AUTOMATIC", path) || IsEvent("ControllerMode", "SEMI", path) || IsEvent("ControllerMode", "SEMI_AUTO", path) || IsEvent("ControllerMode", "SEMIAUTOMATIC", path) || IsEvent("ControllerMode", "SEMI-AUTOMATIC", path) || IsEvent("ControllerMode", "SEMI-AUTO", path) || IsEvent("ControllerMode", "SEMIAUTO", path) || IsEvent("ControllerMode", "SAUTO", path)
                || IsEvent("Mode", "SEMI_AUTOMATIC", path) || IsEvent("Mode", "SEMI", path) || IsEvent("Mode", "SEMI_AUTO", path) || IsEvent("Mode", "SEMIAUTOMATIC", path) || IsEvent("Mode", "SEMI-AUTOMATIC", path) || IsEvent("Mode", "SEMI-AUTO", path) || IsEvent("Mode", "SEMIAUTO", path) || IsEvent("Mode", "SAUTO", path);
        }
        public bool IsEdit(string path = "")
        {
            return IsEvent("ControllerMode", "EDIT", path) || IsEvent("Mode", "EDIT", path);
        }
        public bool IsFeedHold(string path = "")
        {
            // The bare words FEED and HOLD each count as a feed hold as well.
            return IsEvent("Execution", "FEED_HOLD", path) || IsEvent("Execution", "FEED", path) || IsEvent("Execution", "HOLD", path) ||
            IsEvent("Execution", "FHOLD", path) || IsEvent("Execution", "FEED-HOLD", path);
        }
        public bool IsInterrupted(string path = "")
        {
            return IsEvent("Execution", "INTERRUPTED", path) || IsEvent("Execution", "INTERRUPT", path);
        }
        public bool IsStopped(string path = "")
        {
            return IsEvent("Execution", "STOPPED", path) || IsEvent("Execution", "STOP", path);
        }
        public bool IsPrgStopped(string path = "")
        {
            // Accepts thirteen spellings of a program stop, each compared with the upper-cased
            // Execution text.
            return IsEvent("Execution", "PROGRAM_STOPPED", path) || IsEvent("Execution", "PROGRAM-STOPPED", path) || IsEvent("Execution", "PROGRAM STOPPED", path) ||
            IsEvent("Execution", "PRG_STOPPED", path) || IsEvent("Execution", "PRG-STOPPED", path) || IsEvent("Execution", "PRG STOPPED", path) ||
            IsEvent("Execution", "PRGSTOPPED", path) || IsEvent("Execution", "PSTOPPED", path) || IsEvent("Execution", "PRG_STOP", path) ||
            IsEvent("Execution", "PRG-STOP", path) || IsEvent("Execution", "PRG STOP", path) || IsEvent("Execution", "PRGSTOP", path) ||
            IsEvent("Execution", "PSTOP", path);
        }
        public bool IsPrgOptionalStop(string path = "")
        {
            // Compares the upper-cased Execution text with twenty-six spellings of an optional
            // stop. The first match ends the check.
            return IsEvent("Execution", "PROGRAM_OPTIONAL_STOP", path) || IsEvent("Execution", "PROGRAM OPTIONAL STOP", path) || IsEvent("Execution", "PROGRAM-OPTIONAL-STOP", path) || IsEvent("Execution", "PROGRAMOPTIONALSTOP", path) ||
            IsEvent("Execution", "PROGRAM_OPTIONAL_STOPPED", path) || IsEvent("Execution", "PROGRAM OPTIONAL STOPPED", path) || IsEvent("Execution", "PROGRAM-OPTIONAL-STOPPED", path) ||
            IsEvent("Execution", "PROGRAMED_OPTIONAL_STOP", path) || IsEvent("Execution", "PROGRAMED OPTIONAL STOP", path) || IsEvent("Execution", "PROGRAMED-OPTIONAL-STOP", path) ||
            IsEvent("Execution", "PRG_OPTIONAL_STOP", path) || IsEvent("Execution", "PRG OPTIONAL STOP", path) || IsEvent("Execution", "PRG-OPTIONAL-STOP", path) || IsEvent("Execution", "PRGOPTIONALSTOP", path) ||
            IsEvent("Execution", "PRG_OPTION_STOP", path) || IsEvent("Execution", "PRG OPTION STOP", path) || IsEvent("Execution", "PRG-OPTION-STOP", path) || IsEvent("Execution", "PRGOPTIONSTOP", path) ||
            IsEvent("Execution", "P_OPTION_STOP", path) || IsEvent("Execution", "P OPTION STOP", path) || IsEvent("Execution", "P-OPTION-STOP", path) || IsEvent("Execution", "POPTIONSTOP", path) ||
            IsEvent("Execution", "PRG_OPTIONAL_STOPPPED", path) || IsEvent("Execution", "PRG OPTIONAL STOPPED", path) || IsEvent("Execution", "PRG-OPTIONAL-STOPPED", path) || IsEvent("Execution", "PRGOPTIONALSTOPPED", path);

        }
        public bool IsPrgCompleted(string path = "")
        {
            // Nine spellings, each with an underscore, hyphen or space between its words.
            return IsEvent("Execution", "PROGRAM_COMPLETED", path) || IsEvent("Execution", "PROGRAM-COMPLETED", path) || IsEvent("Execution", "PROGRAM COMPLETED", path) ||
            IsEvent("Execution", "PRG_COMPLETED", path) || IsEvent("Execution", "PRG-COMPLETED", path) || IsEvent("Execution", "PRG COMPLETED", path) ||
            IsEvent("Execution", "PRG_COMPLETE", path) || IsEvent("Execution", "PRG-COMPLETE", path) || IsEvent("Execution", "PRG COMPLETE", path);

        }
        public bool IsReady(string path = "")
        {
            return IsEvent("Execution", "READY", path);
        }
        public bool IsActive(string path = "")
        {
            return IsEvent("Execution", "ACTIVE", path);
        }
        #endregion

        #region XPATH SELECT
        /// <summary>
        /// Returns true on the first evaluation that yields something. The XPath 2.0 evaluator runs
        /// up to four times on the same expression, and each result is cast to a different shape:
        /// node iterator, string sequence, single XObject, XObject sequence. The System.Xml.XPath
        /// search on XDoc runs last, and an expression that selects nothing falls through every
        /// step to false.
        /// </summary>
        public bool NodeExists(string xpath)
        {
            //XPATH 2.0 methods
            //check for value
            object node1 = Navigator.XPath2Evaluate(xpath, NameManager);
            if (node1 != null)
            {
                XPath2NodeIterator iterator = node1 as XPath2NodeIterator;
                // An empty iterator falls through to the remaining checks instead of returning
                // false.
                if (iterator != null && iterator.Count > 0)
                    return true;
            }

            //check for text string
            IEnumerable<String> textString = Navigator.XPath2Evaluate(xpath, NameManager) as IEnumerable<String>;
            // A string sequence counts only when its first item is not null.
            if ((textString != null) && (textString.Count() > 0))
                if (textString.First() != null)
                    return true;

            //check for XML content value
            XObject xObj = Navigator.XPath2Evaluate(xpath, NameManager) as XObject;
            if (xObj != null)
                return true;

            IEnumerable<XObject> xObjEnum = Navigator.XPath2Evaluate(xpath, NameManager) as IEnumerable<XObject>;
            if (xObjEnum != null)
                if (xObjEnum.Count() > 0)
                    return true;

            //use XDocument search
            IEnumerable<object> resultEnum = XDoc.XPathEvaluate(xpath, NameManager) as IEnumerable<object>;
            // XPathEvaluate returns a sequence for node-set expressions. For a number, string or
            // boolean result the cast gives null and this step is skipped.
            if ((resultEnum != null) && (resultEnum.Count() > 0))
                return true;

            return false;
        }

        /// <summary>
        /// Tries the same result shapes in the same order as NodeExists and returns the text of the
        /// first usable one. Elements give their Value, which joins the text of all descendants,
        /// and text nodes give their string form. When nothing usable is found it returns an empty
        /// string, which lets callers call ToUpper on the result directly.
        /// </summary>
        public string SelectFirstNodeText(string xpath)
        {
            //XPATH 2.0 methods
            //check for value
            object node1 = Navigator.XPath2Evaluate(xpath, NameManager);
            if (node1 != null)
            {
                XPath2NodeIterator iterator = node1 as XPath2NodeIterator;
                if (iterator != null)
                {
                    // Only a single-node iterator is turned into text here, through its own
                    // ToString. An iterator with zero or several nodes falls through to the later
                    // steps.
                    if (iterator.Count == 1)
                    {
                        return node1.ToString();
                    }
                }
            }

            //check for text string
            IEnumerable<String> textString = Navigator.XPath2Evaluate(xpath, NameManager) as IEnumerable<String>;
            if (textString != null)
            {
                // An empty string sequence ends the search at once with an empty string, so the
                // later steps are not tried.
                if (textString.Count() == 0)
                {
                    return string.Empty;
                }

                String text = textString.First();
                if (text != null)
                    return text;
            }

            //check for XML content value
            XObject xObj = Navigator.XPath2Evaluate(xpath, NameManager) as XObject;
            if (xObj != null)
            {
                if (xObj.NodeType == XmlNodeType.Element)
                {
                    XElement element = xObj as XElement;
                    return element.Value;
                }

                if (xObj.NodeType == XmlNodeType.Text)
                {
                    return xObj.ToString();
                }
            }

            IEnumerable<XObject> xObjEnumTemp = Navigator.XPath2Evaluate(xpath, NameManager) as IEnumerable<XObject>;
            // Only the first node of the sequence is read, and a null first item gives an empty
            // string.
            if ((xObjEnumTemp != null) && (xObjEnumTemp.Count() > 0))
            {
                XObject node = xObjEnumTemp.First();
                if (node == null)
                    return string.Empty;
                if (node.NodeType == XmlNodeType.Element)
                {
                    XElement element = node as XElement;
                    return element.Value;
                }

                if (node.NodeType == XmlNodeType.Text)
                {
                    return node.ToString();
                }
            }

            //use XDocument search
            IEnumerable<object> resultEnum = XDoc.XPathEvaluate(xpath, NameManager) as IEnumerable<object>;
            // The XDocument search runs only when every XPath 2.0 shape above gave nothing usable.
            if ((resultEnum != null) && (resultEnum.Count() > 0))
            {
                XObject node = resultEnum.First() as XObject;
                if (node == null)
                    return string.Empty;
                if (node.NodeType == XmlNodeType.Element)
                {
                    XElement element = node as XElement;
                    return element.Value;
                }

                // This is the only step that reads an XAttribute's Value. Other node types, such
                // as comments, fall through to an empty string.
                if (node.NodeType == XmlNodeType.Attribute)
                {
                    return (node as XAttribute).Value;
                }

                if (node.NodeType == XmlNodeType.Text)
                {
                    return node.ToString();
                }
            }

            return string.Empty;
        }
        #endregion

        #region GET VALUE
        //get the direction
        public DirectionEnum? GetDirection(string dataItemID)
        {
            // Looks up the Direction event by its dataItemId across the whole document, so the
            // UNAVAILABLE fallback never applies. Example: dataItemID d5 builds the predicate
            // [@dataItemId='d5']. Blank or whitespace text gives null, so no conversion is
            // attempted.
            string text = GetTagInnerText("Direction", string.Empty, string.Format("[@dataItemId='{0}']", dataItemID), "Events");

            if (string.IsNullOrWhiteSpace(text))
                return null;
            
            return text.ToDirectionEnum();
        }
        public string GetAlarmType(string path = "")
        {
            // The requirement is appended as an extra step, giving //ns1:Events/ns1:Alarm/@code,
            // so the code attribute is read rather than the element text.
            return GetTagInnerText("Alarm", path, "/@code", "Events");
        }
        public string GetAlarmMessage(string path = "")
        {
            // An empty requirement returns the Alarm element's own text.
            return GetTagInnerText("Alarm", path, "", "Events");
        }
        public string GetAlarmCode(string path = "")
        {
            // Reads the nativeCode attribute instead of code.
            return GetTagInnerText("Alarm", path, "/@nativeCode", "Events");
        }
        public string GetFunctionalMode(string path = "")
        {
            return GetTagInnerText("FunctionalMode", path);
        }
        public string GetPartCount(string path = "")
        {
            return GetTagInnerText("PartCount", path);
        }
        public string GetPartID(string path = "")
        {
            return GetTagInnerText("PartId", path);
        }
        public string GetLineNumber(string path = "")
        {
            // Blank or whitespace-only text counts as missing and moves on to the Line tag. The
            // text UNAVAILABLE does not count as missing, so it is returned as is.
            string textValue = GetTagInnerText("LineNumber", path);

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("Line", path);

            return textValue;
        }
        public string GetLineLabel(string path = "")
        {
            return GetTagInnerText("LineLabel", path);
        }
        public string GetProgramNumber(string path = "")
        {
            return GetTagInnerText("Program", path);
        }
        public string GetToolNumber(string path = "")
        {
            // Fallback order is ToolId, then ToolAssetId, then ToolNumber. The first text that is
            // not blank wins.
            string textValue = GetTagInnerText("ToolId", path);

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("ToolAssetId", path);

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("ToolNumber", path);

            return textValue;
        }
        public string GetEndOfPrimaryBar(string path = "")
        {
            return GetTagInnerText("EndOfBar", path, "[@subType='PRIMARY']", "Events");
        }
        public string GetEndOfAuxiliaryBar(string path = "")
        {
            return GetTagInnerText("EndOfBar", path, "[@subType='AUXILIARY']", "Events");
        }
        public string GetPowered(string path = "")
        {
            return GetTagInnerText("EquipmentMode", path, "[@subType='POWERED']");
        }
        public string GetLinePower(string path = "")
        {
            // Falls back to a PowerState with any subType, which can also pick up a CONTROL
            // reading when no LINE value is found.
            string textValue = GetTagInnerText("PowerState", path, "[@subType='LINE']");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PowerState", path);
            return textValue;
        }
        public string GetControlPower(string path = "")
        {
            return GetTagInnerText("PowerState", path, "[@subType='CONTROL']");
        }
        public string GetRadialOffset(string path = "")
        {
            // Tries both spellings under Events first, then under Samples, all with subType
            // RADIAL. The first text that is not blank wins.
            string textValue = GetTagInnerText("ToolOffset", path, "[@subType='RADIAL']");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("Tool_Offset", path, "[@subType='RADIAL']");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("ToolOffset", path, "[@subType='RADIAL']", "Samples");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("Tool_Offset", path, "[@subType='RADIAL']", "Samples");

            return textValue;
        }
        public string GetLengthOffset(string path = "")
        {
            // Same four-step order as GetRadialOffset, with subType LENGTH.
            string textValue = GetTagInnerText("ToolOffset", path, "[@subType='LENGTH']");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("Tool_Offset", path, "[@subType='LENGTH']");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("ToolOffset", path, "[@subType='LENGTH']", "Samples");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("Tool_Offset", path, "[@subType='LENGTH']", "Samples");

            return textValue;
        }
        public string GetWorkOffset(string path = "")
        {
            string textValue = GetTagInnerText("WorkOffset", path);
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("Work_Offset", path);

            return textValue;
        }
        public string GetOperating(string path = "")
        {
            return GetTagInnerText("EquipmentMode", path, "[@subType='OPERATING']", "Events");
        }
        public string GetWorking(string path = "")
        {
            return GetTagInnerText("EquipmentMode", path, "[@subType='WORKING']", "Events");
        }
        public string GetLoaded(string path = "")
        {
            // LOADED is preferred. LOADING is read only when the LOADED text is blank.
            string textValue = GetTagInnerText("EquipmentMode", path, "[@subType='LOADED']", "Events");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("EquipmentMode", path, "[@subType='LOADING']", "Events");

            return textValue;
        }
        public string GetRapidOverride(string path = "")
        {
            // Tries the eight combinations tested by IsRapidOverrideValid in the same order. Only
            // blank results move on, so an UNAVAILABLE early in the chain is returned.
            string textValue = GetTagInnerText("AxisFeedrate", path, "[@subType='OVERRIDE']", "Samples");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("AxisFeedrate", path, "[@subType='OVERRIDE']", "Events");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("RapidOverride", path);

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PathFeedrateOverride", path, "[@subType='RAPID']", "Samples");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Samples");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("RapidOverride", path, "", "Samples");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Events");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PathFeedrateOverride", path, "[@subType='RAPID']", "Events");

            return textValue;
        }
        public string GetSpindleLoad(string path = "")
        {
            // Reads Load from Samples rather than the default Events block.
            return GetTagInnerText("Load", path, "", "Samples");
        }
        public string GetSpindleOverride(string path = "")
        {
            // Reads SpindleSpeed OVERRIDE under Samples, then RotaryVelocityOverride ACTUAL under
            // Events, both scoped to path. If both are blank, that blank text is returned.
            string textValue = GetTagInnerText("SpindleSpeed", path, "[@subType='OVERRIDE']", "Samples");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("RotaryVelocityOverride", path, "[@subType='ACTUAL']", "Events");
            return textValue;
        }
        public string GetFeedrateOverride(string path = "")
        {
            // Starts with PathFeedrateOverride, whereas IsFeedrateOverrideValid tests PathFeedrate
            // first. The result is the first text that is not blank.
            string textValue = GetTagInnerText("PathFeedrateOverride", path, "[@subType='ACTUAL']", "Events");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Samples");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("JogOverride", path);
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PathFeedrate", path, "[@name='fovr']", "Samples");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PathFeedrate", path, "[@name='Fovr']", "Samples");

            return textValue;
        }
        public string GetPalletID(string path = "")
        {
            // Id is tried before ID, and Events before Samples.
            string textValue = GetTagInnerText("PalletId", path);
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PalletID", path);
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PalletId", path, "", "Samples");
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PalletID", path, "", "Samples");

            return textValue;
        }
        public string GetOperatorID(string path = "")
        {
            // OperatorId and OperatorID are tried before a User with subType OPERATOR.
            string textValue = GetTagInnerText("OperatorId", path);
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("OperatorID", path);
            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("User", path, "[@subType='OPERATOR']");

            return textValue;
        }
        public string GetMaterial(string path = "")
        {
            string textValue = GetTagInnerText("Material", path);
            return textValue;
        }
        public string GetMaintenanceID(string path = "")
        {
            string textValue = GetTagInnerText("User", path, "[@subType='MAINTENANCE']");
            return textValue;
        }
        public string GetSetupID(string path = "")
        {
            string textValue = GetTagInnerText("User", path, "[@subType='SET_UP']");
            return textValue;
        }
        public string GetWorkHoldingID(string path = "")
        {
            // WorkHoldingID is tried first, then WorkHoldingId.
            string textValue = GetTagInnerText("WorkHoldingID", path);

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("WorkHoldingId", path);

            return textValue;
        }
        public string GetFeedrate(string path = "")
        {
            // The first lookup has no predicate, so it reads an AxisFeedrate of any subType. The
            // subType-specific lookups run only when that text is blank.
            string textValue = GetTagInnerText("AxisFeedrate", path, "", "Samples");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("AxisFeedrate", path, "[@subType='ACTUAL']", "Samples");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("PathFeedrate", path, "[@subType='ACTUAL']", "Samples");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("AxisFeedrate", path, "[@subType='COMMANDED']", "Samples");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("AxisFeedrate", path, "[@subType='PROGRAMMED']", "Samples");

            return textValue;
        }
        public string GetSpindleSpeed(string path = "")
        {
            // Tries subType SPINDLE first, then RotaryVelocity ACTUAL, then the SpindleSpeed tag
            // with subType ACTUAL.
            string textValue = GetTagInnerText("RotaryVelocity", path, "[@subType='SPINDLE']", "Samples");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("RotaryVelocity", path, "[@subType='ACTUAL']", "Samples");

            if (string.IsNullOrWhiteSpace(textValue))
                textValue = GetTagInnerText("SpindleSpeed", path, "[@subType='ACTUAL']", "Samples");

            return textValue;
        }
        #endregion
    }
}
