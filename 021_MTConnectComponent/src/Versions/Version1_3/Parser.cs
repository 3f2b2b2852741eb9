/*
 * Answers questions about one XML streams document by building namespace-qualified XPath queries,
 * then either checking that nodes exist or reading their text. The constructor keeps the
 * XmlDocument, parses a separate XDocument copy with a navigator, and fills one namespace manager
 * that every query passes. It also stores a prefix for the root's default namespace so that each
 * element step can be qualified. The Is...Valid methods test for a tag's presence through
 * IsTagValid and NodeExists, the mode and execution checks compare upper-cased text through
 * IsEvent, and the Get methods read text through GetTagInnerText and SelectFirstNodeText, trying
 * alternative tags in a fixed order until one gives non-blank text. An optional path narrows a
 * query to the ComponentStream whose name attribute equals it; an empty path searches the whole
 * document, and GetTagText and IsError query the XmlDocument while the other lookups query the
 * XDocument copy.
 */
using Predator.Policies;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Wmhelp.XPath2;
using System.Xml.Linq;
using System.Xml.XPath;

namespace MTConnectComponent.Versions.Version1_3
{
	public class Parser
	{
		/// <summary>
		/// Source document; GetTagText and IsError run their XPath 2.0 queries against this tree
		/// directly.
		/// </summary>
		public XmlDocument Doc { get; set; }
		/// <summary>
		/// Separate tree parsed from Doc's outer XML in the constructor, so later edits to Doc are
		/// not seen by queries run through XDoc or Navigator.
		/// </summary>
		public XDocument XDoc { get; set; }
		/// <summary>
		/// Shares Doc's name table and is filled in the constructor; every query passes it so the
		/// prefixes in the built expressions resolve.
		/// </summary>
		public XmlNamespaceManager NameManager { get; set; }
		/// <summary>
		/// Queries built here all start with //, so the navigator's position after construction
		/// does not change their results.
		/// </summary>
		public XPathNavigator Navigator { get; set; }
		/// <summary>
		/// Prefix placed before every element step; XPath has no default namespace, so unprefixed
		/// names would only match elements in no namespace.
		/// </summary>
		public string DefaultNameSpacePrefix { get; set; }

		/// <summary>
		/// True when there is no document or it has no root element; nothing else about the content
		/// is checked.
		/// </summary>
		public bool IsInvalidDoc
		{
			get
			{
				if (this.Doc == null)
				{
					return true;
				}
				if (this.Doc.DocumentElement == null)
				{
					return true;
				}
				return false;
			}
		}

		public Parser(XmlDocument doc)
		{
			this.Doc = doc;

			// Parse throws on text that is not well-formed, and a null doc fails already at
			// OuterXml, so construction needs a loaded document.
			this.XDoc = XDocument.Parse(doc.OuterXml);
			this.NameManager = new XmlNamespaceManager(this.Doc.NameTable);
			this.Navigator = this.XDoc.CreateNavigator();
			// Moves onto the first element so that the namespace scan below sees the declarations
			// in scope on the root.
			this.Navigator.MoveToFollowing(XPathNodeType.Element);
			var nameSpaces = this.Navigator.GetNamespacesInScope(XmlNamespaceScope.All);
			// Each in-scope namespace is registered under the document's own prefix, so a query
			// may also use those prefixes directly.
			foreach (var nameSpace in nameSpaces)
			{
				this.NameManager.AddNamespace(nameSpace.Key, nameSpace.Value);
			}
			// The prefix the document uses for the root's default namespace is looked up, so that
			// qualified queries match the unprefixed elements of a typical streams document.
			var defaultNamspace = this.XDoc.Root.GetDefaultNamespace();
			this.DefaultNameSpacePrefix = this.NameManager.LookupPrefix(defaultNamspace.NamespaceName);

			// When the default namespace has no usable prefix, as when it is declared only by a
			// bare xmlns, ns1 is registered for it; queries then read like
			// //ns1:Events/ns1:Execution.
			if (string.IsNullOrEmpty(this.DefaultNameSpacePrefix))
			{
				this.DefaultNameSpacePrefix = "ns1";
				this.NameManager.AddNamespace(this.DefaultNameSpacePrefix, defaultNamspace.NamespaceName);
			}
		}

		public bool IsPartCountValid(string path = "")
		{
			return this.IsTagValid("PartCount", path);
		}

		public bool IsPartIDValid(string path = "")
		{
			return this.IsTagValid("PartId", path);
		}

		public bool IsLineValid(string path = "")
		{
			return this.IsTagValid("Line", path);
		}

		/// <summary>
		/// Both checks look at Events/Execution under the same path; a present but UNAVAILABLE
		/// value counts as not valid.
		/// </summary>
		public bool IsExecutionValid(string path = "")
		{
			if (this.IsTagValid("Execution", path) && !this.IsTagUnAvailable("Execution", path))
			{
				return true;
			}
			return false;
		}

		public bool IsControllerModeValid(string path = "")
		{
			// Either tag may be present, because controllers report the mode as ControllerMode
			// or as Mode. Since a missing tag reads as not UNAVAILABLE, each tag counts only
			// when it is present and not UNAVAILABLE.
			if ((this.IsTagValid("ControllerMode", path) && !this.IsTagUnAvailable("ControllerMode", path)) || (this.IsTagValid("Mode", path) && !this.IsTagUnAvailable("Mode", path)))
			{
				return true;
			}
			return false;
		}

		public bool IsAvailableValid(string path = "")
		{
			return this.IsTagValid("Availability", path);
		}

		public bool IsAlarmValid(string path = "")
		{
			return this.IsTagValid("Alarm", path);
		}

		/// <summary>
		/// Takes no path, so an EmergencyStop in any component's Events makes this true.
		/// </summary>
		public bool IsEmergencyStopValid()
		{
			return this.IsTagValid("EmergencyStop");
		}

		public bool IsProgramNumberValid(string path = "")
		{
			return this.IsTagValid("Program", path);
		}

		/// <summary>
		/// Same three tags, in the same order, that GetToolNumber reads.
		/// </summary>
		public bool IsToolNumberValid(string path = "")
		{
			return this.IsTagValid("ToolId", path) || this.IsTagValid("ToolAssetId", path) || this.IsTagValid("ToolNumber", path);
		}

		/// <summary>
		/// Load is looked for under Samples rather than the Events default.
		/// </summary>
		public bool IsSpindleLoadValid(string path = "")
		{
			return this.IsTagValid("Load", path, "Samples");
		}

		public bool IsRapidOverrideValid(string path = "")
		{
			// Tests the same eight tag, category and subType combinations, in the same order, that
			// GetRapidOverride reads; here presence is enough, while the getter also needs
			// non-blank text.
			return this.IsTagValid("AxisFeedrate", path, "Samples", "[@subType='OVERRIDE']") || this.IsTagValid("AxisFeedrate", path, "Events", "[@subType='OVERRIDE']") || this.IsTagValid("RapidOverride", path, "Events") || this.IsTagValid("PathFeedrateOverride", path, "Samples", "[@subType='RAPID']") || this.IsTagValid("PathFeedrate", path, "Samples", "[@subType='OVERRIDE']") || this.IsTagValid("RapidOverride", path, "Samples") || this.IsTagValid("PathFeedrate", path, "Events", "[@subType='OVERRIDE']") || this.IsTagValid("PathFeedrateOverride", path, "Events", "[@subType='RAPID']");
		}

		public bool IsSpindleOverrideValid(string path = "")
		{
			// Two alternatives pass an empty path, so an override anywhere in the document counts
			// even when the named component has none.
			return this.IsTagValid("SpindleSpeed", path, "Samples", "[@subType='OVERRIDE']") || this.IsTagValid("SpindleSpeed", "", "Samples", "[@subType='OVERRIDE']") || this.IsTagValid("RotaryVelocity", path, "Events", "[@subType='OVERRIDE']") || this.IsTagValid("RotaryVelocityOverride", path, "Events", "[@subType='ACTUAL']") || this.IsTagValid("RotaryVelocityOverride", "", "Events", "[@subType='ACTUAL']");
		}

		public bool IsFeedrateOverrideValid(string path = "")
		{
			// Both fovr and Fovr are tried because XPath compares attribute values
			// case-sensitively.
			return this.IsTagValid("PathFeedrate", path, "Samples", "[@subType='OVERRIDE']") || this.IsTagValid("PathFeedrateOverride", path, "Events", "[@subType='ACTUAL']") || this.IsTagValid("JogOverride", path, "Events") || this.IsTagValid("PathFeedrate", path, "Samples", "[@name='fovr']") || this.IsTagValid("PathFeedrate", path, "Samples", "[@name='Fovr']");
		}

		public bool IsFeedrateValid(string path = "")
		{
			// The first alternative has no predicate and matches any AxisFeedrate under Samples
			// whatever its subType.
			return this.IsTagValid("AxisFeedrate", path, "Samples", "") || this.IsTagValid("AxisFeedrate", path, "Samples", "[@subType='ACTUAL']") || this.IsTagValid("PathFeedrate", path, "Samples", "[@subType='ACTUAL']") || this.IsTagValid("AxisFeedrate", path, "Samples", "[@subType='COMMANDED']") || this.IsTagValid("AxisFeedrate", path, "Samples", "[@subType='PROGRAMMED']");
		}

		public bool IsSpindleSpeedValid(string path = "")
		{
			return this.IsTagValid("SpindleSpeed", path, "Samples", "[@subType='ACTUAL']") || this.IsTagValid("RotaryVelocity", path, "Samples", "[@subType='SPINDLE']") || this.IsTagValid("RotaryVelocity", path, "Samples", "[@subType='ACTUAL']");
		}

		public bool IsPalletIDValid(string path = "")
		{
			return this.IsTagValid("PalletId", path);
		}

		public bool IsOperatorIDValid(string path = "")
		{
			return this.IsTagValid("OperatorId", path);
		}

		public bool IsTagValid(string eventType, string path = "", string subComponent = "Events", string attributeRequirement = "")
		{
			string xPath;
			if (path == string.Empty)
			{
				xPath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":", subComponent, "/", this.DefaultNameSpacePrefix, ":", eventType, attributeRequirement });
			}
			else
			{
				xPath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":ComponentStream[@name='", path, "']/", this.DefaultNameSpacePrefix, ":", subComponent, "/", this.DefaultNameSpacePrefix, ":", eventType, attributeRequirement });
			}
			return this.NodeExists(xPath);
		}

		/// <summary>
		/// Only Events are searched; a missing tag yields empty text and so false. The comparison
		/// is case-insensitive, so unavailable also counts.
		/// </summary>
		public bool IsTagUnAvailable(string eventType, string path = "")
		{
			string xpath;
			if (path == string.Empty)
			{
				xpath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":Events/", this.DefaultNameSpacePrefix, ":", eventType });
			}
			else
			{
				xpath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":ComponentStream[@name='", path, "']/", this.DefaultNameSpacePrefix, ":Events/", this.DefaultNameSpacePrefix, ":", eventType });
			}
			var text = this.SelectFirstNodeText(xpath);
			return text.ToUpper() == "UNAVAILABLE";
		}

		/// <summary>
		/// With a null eventTag, any non-empty text counts; otherwise the upper-cased text must
		/// equal eventTag exactly, so callers pass uppercase tags. Example: text Auto becomes AUTO
		/// and matches IsAutomatic's AUTO, while a lowercase tag could never match. Empty text with
		/// a null tag compares empty to null and gives false.
		/// </summary>
		public bool IsEvent(string eventType, string eventTag = null, string path = "")
		{
			string xpath;
			if (path == string.Empty)
			{
				xpath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":Events/", this.DefaultNameSpacePrefix, ":", eventType });
			}
			else
			{
				xpath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":ComponentStream[@name='", path, "']/", this.DefaultNameSpacePrefix, ":Events/", this.DefaultNameSpacePrefix, ":", eventType });
			}
			var text = this.SelectFirstNodeText(xpath);
			if (eventTag == null && text != string.Empty)
			{
				return true;
			}
			return text.ToUpper() == eventTag;
		}

		public string GetTagInnerText(string eventType, string path = "", string attributeRequirement = "", string componentType = "Events")
		{
			string xpath;
			if (path == string.Empty)
			{
				xpath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":", componentType, "/", this.DefaultNameSpacePrefix, ":", eventType, attributeRequirement });
			}
			else
			{
				xpath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":ComponentStream[@name='", path, "']/", this.DefaultNameSpacePrefix, ":", componentType, "/", this.DefaultNameSpacePrefix, ":", eventType, attributeRequirement });
			}
			var str = this.SelectFirstNodeText(xpath);
			// An UNAVAILABLE value inside a named component is retried once across the whole
			// document, returning the first match anywhere; the retry has an empty path, so it
			// cannot recurse again, and without a path UNAVAILABLE is returned as is.
			if (str.ToUpper() == "UNAVAILABLE" && path != "")
			{
				return this.GetTagInnerText(eventType, "", attributeRequirement, componentType);
			}
			return str;
		}

		/// <summary>
		/// Reads Events only and returns the InnerText of the first matching node in the
		/// XmlDocument, or empty when nothing matches; unlike GetTagInnerText it has no UNAVAILABLE
		/// fallback.
		/// </summary>
		public string GetTagText(string tag, string path = "")
		{
			string xPath;
			if (path == string.Empty)
			{
				xPath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":Events/", this.DefaultNameSpacePrefix, ":", tag });
			}
			else
			{
				xPath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":ComponentStream[@name='", path, "']/", this.DefaultNameSpacePrefix, ":Events/", this.DefaultNameSpacePrefix, ":", tag });
			}
			var xmlNodeList = this.Doc.XPath2SelectNodes(xPath, this.NameManager);
			if (xmlNodeList == null || xmlNodeList.Count == 0)
			{
				return string.Empty;
			}
			// The loop body returns on its first pass, so only the first node is read.
			foreach (XmlNode xmlNode in xmlNodeList)
			{
				return xmlNode.InnerText;
			}
			return string.Empty;
		}

		/// <summary>
		/// True when at least one Error element sits under Errors, in the named component or
		/// anywhere when the path is empty.
		/// </summary>
		public bool IsError(string path = "")
		{
			string xPath;
			if (path == string.Empty)
			{
				xPath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":Errors/", this.DefaultNameSpacePrefix, ":Error" });
			}
			else
			{
				xPath = string.Concat(new string[] { "//", this.DefaultNameSpacePrefix, ":ComponentStream[@name='", path, "']/", this.DefaultNameSpacePrefix, ":Errors/", this.DefaultNameSpacePrefix, ":Error" });
			}
			var xmlNodeList = this.Doc.XPath2SelectNodes(xPath, this.NameManager);
			if (xmlNodeList == null)
			{
				return false;
			}
			if (xmlNodeList.Count != 0)
			{
				return true;
			}
			return false;
		}

		public bool IsAlarm(string path = "") {
			return this.IsEvent("Alarm", null, path);
		}

		/// <summary>
		/// Only the exact text AVAILABLE, in any letter case, counts; UNAVAILABLE does not.
		/// </summary>
		public bool IsAvailable(string path = "") {
			return this.IsEvent("Availability", "AVAILABLE", path);
		}
        
		/// <summary>
		/// Takes no path, so the first EmergencyStop found anywhere decides.
		/// </summary>
		public bool IsEmergencyStop() {
			return this.IsEvent("EmergencyStop", "TRIGGERED");
		}
        
		/// <summary>
		/// ControllerMode spellings are tried before Mode; each IsEvent call builds and runs its
		/// query again, so a single check can cost several evaluations.
		/// </summary>
		public bool IsManual(string path = "") {
			return this.IsEvent("ControllerMode", "MANUAL", path) || this.IsEvent("ControllerMode", "MAN", path) || this.IsEvent("Mode", "MANUAL", path) || this.IsEvent("Mode", "MAN", path);
		}

		public bool IsAutomatic(string path = "") {
			return this.IsEvent("ControllerMode", "AUTOMATIC", path) || this.IsEvent("ControllerMode", "AUTO", path) || this.IsEvent("Mode", "AUTOMATIC", path) || this.IsEvent("Mode", "AUTO", path);
		}

		public bool IsMDI(string path = "") {
			return this.IsEvent("ControllerMode", "MANUAL_DATA_INPUT", path) || this.IsEvent("ControllerMode", "MDI", path) || this.IsEvent("Mode", "MANUAL_DATA_INPUT", path) || this.IsEvent("Mode", "MDI", path);
		}

		public bool IsSemiAutomatic(string path = "") {
			// Because IsEvent upper-cases the document text, only uppercase spellings are listed;
			// the variants cover underscore, hyphen, space and no separator.
			return this.IsEvent("ControllerMode", "SEMI_AUTOMATIC", path) || this.IsEvent("ControllerMode", "SEMI", path) || this.IsEvent("ControllerMode", "SEMI_AUTO", path) || this.IsEvent("ControllerMode", "SEMIAUTOMATIC", path) || this.IsEvent("ControllerMode", "SEMI-AUTOMATIC", path) || this.IsEvent("ControllerMode", "SEMI-AUTO", path) || this.IsEvent("ControllerMode", "SEMIAUTO", path) || this.IsEvent("ControllerMode", "SAUTO", path) || this.IsEvent("Mode", "SEMI_AUTOMATIC", path) || this.IsEvent("Mode", "SEMI", path) || this.IsEvent("Mode", "SEMI_AUTO", path) || this.IsEvent("Mode", "SEMIAUTOMATIC", path) || this.IsEvent("Mode", "SEMI-AUTOMATIC", path) || this.IsEvent("Mode", "SEMI-AUTO", path) || this.IsEvent("Mode", "SEMIAUTO", path) || this.IsEvent("Mode", "SAUTO", path);
		}

		public bool IsEdit(string path = "") {
			return this.IsEvent("ControllerMode", "EDIT", path) || this.IsEvent("Mode", "EDIT", path);
		}

		public bool IsSingleBlock(string path = "") {
			return this.IsEvent("ControllerMode", "SINGLE_BLOCK", path) || this.IsEvent("ControllerMode", "SINGLE-BLOCK", path) || this.IsEvent("ControllerMode", "SINGLE BLOCK", path) || this.IsEvent("ControllerMode", "SINGLEBLOCK", path) || this.IsEvent("ControllerMode", "SBLOCK", path) || this.IsEvent("Mode", "SINGLE_BLOCK", path) || this.IsEvent("Mode", "SINGLE-BLOCK", path) || this.IsEvent("Mode", "SINGLE BLOCK", path) || this.IsEvent("Mode", "SINGLEBLOCK", path) || this.IsEvent("Mode", "SBLOCK", path);
		}

		public bool IsFeedHold(string path = "") {
			// Bare FEED and HOLD are accepted as well as the full forms.
			return this.IsEvent("Execution", "FEED_HOLD", path) || this.IsEvent("Execution", "FEED", path) || this.IsEvent("Execution", "HOLD", path) || this.IsEvent("Execution", "FHOLD", path) || this.IsEvent("Execution", "FEED-HOLD", path);
		}

		public bool IsInterrupted(string path = "") {
			return this.IsEvent("Execution", "INTERRUPTED", path) || this.IsEvent("Execution", "INTERRUPT", path);
		}

		public bool IsEndOfPrimaryBarValid(string path = "")
		{
			return this.IsTagValid("EndOfBar", path, "Events", "[@subType='PRIMARY']");
		}

		public bool IsFunctionalModeValid(string path = "")
		{
			return this.IsTagValid("FunctionalMode", path, "Events", "");
		}

		public bool IsEndOfAuxiliaryBarValid(string path = "")
		{
			return this.IsTagValid("EndOfBar", path, "Events", "[@subType='AUXILIARY']");
		}

		public bool IsPowerStateValid(string path = "")
		{
			return this.IsTagValid("PowerState", path, "Events", "");
		}

		public bool IsPrgStopped(string path = "") {
			return this.IsEvent("Execution", "PROGRAM_STOPPED", path) || this.IsEvent("Execution", "PROGRAM-STOPPED", path) || this.IsEvent("Execution", "PROGRAM STOPPED", path) || this.IsEvent("Execution", "PRG_STOPPED", path) || this.IsEvent("Execution", "PRG-STOPPED", path) || this.IsEvent("Execution", "PRG STOPPED", path) || this.IsEvent("Execution", "PRGSTOPPED", path) || this.IsEvent("Execution", "PSTOPPED", path) || this.IsEvent("Execution", "PRG_STOP", path) || this.IsEvent("Execution", "PRG-STOP", path) || this.IsEvent("Execution", "PRG STOP", path) || this.IsEvent("Execution", "PRGSTOP", path) || this.IsEvent("Execution", "PSTOP", path);
		}

		public bool IsPrgOptionalStop(string path = "") {
			return this.IsEvent("Execution", "PROGRAM_OPTIONAL_STOP", path) || this.IsEvent("Execution", "PROGRAM-OPTIONAL-STOP", path) || this.IsEvent("Execution", "PROGRAM OPTIONAL STOP", path) || this.IsEvent("Execution", "PRG_OPTIONAL_STOP", path) || this.IsEvent("Execution", "PRG-OPTIONAL-STOP", path) || this.IsEvent("Execution", "PRG OPTIONAL STOP", path) || this.IsEvent("Execution", "PROGRAM_OPTIONAL_STOPPED", path) || this.IsEvent("Execution", "PROGRAM-OPTIONAL-STOPPED", path) || this.IsEvent("Execution", "PROGRAM OPTIONAL STOPPED", path) || this.IsEvent("Execution", "PRG_OPTIONAL_STOPPED", path) || this.IsEvent("Execution", "PRG-OPTIONAL-STOPPED", path) || this.IsEvent("Execution", "PRG OPTIONAL STOPPED", path) || this.IsEvent("Execution", "PRGOPTIONALSTOPPED", path) || this.IsEvent("Execution", "POPTIONALSTOPPED", path) || this.IsEvent("Execution", "PRG_OPTIONAL_STOP", path) || this.IsEvent("Execution", "PRG-OPTIONAL-STOP", path) || this.IsEvent("Execution", "PRG OPTIONAL STOP", path) || this.IsEvent("Execution", "PRGOPTIONALSTOP", path) || this.IsEvent("Execution", "POPTIONALSTOP", path);
		}

		public bool IsStopped(string path = "") {
			// Whole-text equality means PROGRAM_STOPPED does not match here; that value is
			// reported by IsPrgStopped.
			return this.IsEvent("Execution", "STOPPED", path) || this.IsEvent("Execution", "STOP", path) || this.IsEvent("Execution", "STOPPING", path);
		}

		public bool IsPrgCompleted(string path = "") {
			return this.IsEvent("Execution", "PROGRAM_COMPLETED", path) || this.IsEvent("Execution", "PROGRAM-COMPLETED", path) || this.IsEvent("Execution", "PROGRAM COMPLETED", path) || this.IsEvent("Execution", "PRG_COMPLETED", path) || this.IsEvent("Execution", "PRG-COMPLETED", path) || this.IsEvent("Execution", "PRG COMPLETED", path) || this.IsEvent("Execution", "PRGCOMPLETED", path) || this.IsEvent("Execution", "PCOMPLETED", path) || this.IsEvent("Execution", "PRG_COMPLETE", path) || this.IsEvent("Execution", "PRG-COMPLETE", path) || this.IsEvent("Execution", "PRG COMPLETE", path) || this.IsEvent("Execution", "PRGCOMPLETE", path) || this.IsEvent("Execution", "PCOMPLETE", path);
		}

		public bool IsReady(string path = "") {
			return this.IsEvent("Execution", "READY", path);
		}

		public bool IsActive(string path = "") {
			return this.IsEvent("Execution", "ACTIVE", path);
		}

		/// <summary>
		/// Probes the result of an XPath 2.0 evaluation as each of several shapes in turn and
		/// returns text from the first shape that fits, or empty when none does; each probe
		/// evaluates the expression again.
		/// </summary>
		public string XPathEvaluate(string xpath)
		{
			var result = this.Navigator.XPath2Evaluate(xpath, this.NameManager);
            var iterator = result as XPath2NodeIterator;
			// A node iterator holding any nodes is turned into text through its ToString.
			if (result != null && iterator != null && iterator.Count != 0)
			{
				return result.ToString();
			}
			var evaluatedStrings = this.Navigator.XPath2Evaluate(xpath, this.NameManager) as IEnumerable<string>;
			if (evaluatedStrings != null)
			{
				if (evaluatedStrings.Count() == 0)
				{
					return string.Empty;
				}
				var eveluatedString = evaluatedStrings.First();
				if (eveluatedString != null)
				{
					return eveluatedString;
				}
			}
			// A single node result: an element gives its concatenated text, and a text node gives
			// its ToString.
			var node = this.Navigator.XPath2Evaluate(xpath, this.NameManager) as XObject;
			if (node != null)
			{
				if (node.NodeType == XmlNodeType.Element)
				{
					return (node as XElement).Value;
				}
				if (node.NodeType == XmlNodeType.Text)
				{
					return node.ToString();
				}
			}
			// A node sequence: only its first item is read.
			var nodes = this.Navigator.XPath2Evaluate(xpath, this.NameManager) as IEnumerable<XObject>;
			if (nodes != null && nodes.Count() != 0)
			{
				var node2 = nodes.First();
				if (node2 == null)
				{
					return string.Empty;
				}
				if (node2.NodeType == XmlNodeType.Element)
				{
					return (node2 as XElement).Value;
				}
				if (node2.NodeType == XmlNodeType.Text)
				{
					return node2.ToString();
				}
			}
			// The last attempt uses the standard XPath evaluation on XDoc; this branch is the only
			// one that reads an attribute value.
			var evaluatedValues = this.XDoc.XPathEvaluate(xpath, this.NameManager) as IEnumerable<object>;
			if (evaluatedValues != null && evaluatedValues.Count() != 0)
			{
				var node3 = evaluatedValues.First() as XObject;
				if (node3 == null)
				{
					return string.Empty;
				}
				if (node3.NodeType == XmlNodeType.Element)
				{
                    var element = node3 as XElement;
                    return element.Value;
				}
				if (node3.NodeType == XmlNodeType.Attribute)
				{
					return (node3 as XAttribute).Value;
				}
				if (node3.NodeType == XmlNodeType.Text)
				{
					return node3.ToString();
				}
			}
			return string.Empty;
		}

		/// <summary>
		/// Looks up a Direction event by its dataItemId in the whole document. Blank text gives
		/// null, and any other text, UNAVAILABLE included, is passed to ToDirectionEnum.
		/// </summary>
		public DirectionEnum? GetDirection(string dataItemID)
		{
			var res = this.GetTagInnerText("Direction", string.Empty, string.Format("[@dataItemId='{0}']", dataItemID));
			if (string.IsNullOrWhiteSpace(res))
			{
				return null;
			}
			return res.ToDirectionEnum();
		}

		public string GetAlarmType(string path = "")
		{
			// The appended /@code step selects the code attribute of the Alarm element rather than
			// the element itself.
			return this.GetTagInnerText("Alarm", path, "/@code");
		}

		public string GetAlarmMessage(string path = "")
		{
			// No requirement is appended, so the Alarm element's own text is read.
			return this.GetTagInnerText("Alarm", path);
		}

		public string GetAlarmCode(string path = "")
		{
			// Same as GetAlarmType but selects the nativeCode attribute.
			return this.GetTagInnerText("Alarm", path, "/@nativeCode");
		}

		public string GetPartCount(string path = "")
		{
			return this.GetTagInnerText("PartCount", path);
		}

		public string GetFunctionalMode(string path = "")
		{
			return this.GetTagInnerText("FunctionalMode", path);
		}

		public string GetPartID(string path = "")
		{
			return this.GetTagInnerText("PartId", path);
		}

		public string GetLineNumber(string path = "")
		{
			return this.GetTagInnerText("Line", path);
		}

		public string GetProgramNumber(string path = "")
		{
			return this.GetTagInnerText("Program", path);
		}

		public string GetToolNumber(string path = "")
		{
			// The fallback runs only on blank text; an UNAVAILABLE ToolId is not blank, so it ends
			// the chain and ToolAssetId is never tried.
			var tagText = this.GetTagInnerText("ToolId", path);
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("ToolAssetId", path);
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("ToolNumber", path);
			}
			return tagText;
		}

		public string GetRapidOverride(string path = "")
		{
			// Samples are tried before Events for AxisFeedrate; every later step runs only when
			// all earlier ones gave blank text.
			var tagText = this.GetTagInnerText("AxisFeedrate", path, "[@subType='OVERRIDE']", "Samples");
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("AxisFeedrate", path, "[@subType='OVERRIDE']");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("RapidOverride", path);
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("PathFeedrateOverride", path, "[@subType='RAPID']", "Samples");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Samples");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("RapidOverride", path, "", "Samples");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("PathFeedrateOverride", path, "[@subType='RAPID']");
			}
			return tagText;
		}

		public string GetEndOfPrimaryBar(string path = "")
		{
			return this.GetTagInnerText("EndOfBar", path, "[@subType='PRIMARY']");
		}

		public string GetEndOfAuxiliaryBar(string path = "")
		{
			return this.GetTagInnerText("EndOfBar", path, "[@subType='AUXILIARY']");
		}

		public string GetSpindleLoad(string path = "")
		{
			return this.GetTagInnerText("Load", path, "", "Samples");
		}

		public string GetSpindleOverride(string path = "")
		{
			// An OVERRIDE SpindleSpeed sample is preferred, then an ACTUAL RotaryVelocityOverride
			// event.
			var tagText = this.GetTagInnerText("SpindleSpeed", path, "[@subType='OVERRIDE']", "Samples");
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("RotaryVelocityOverride", path, "[@subType='ACTUAL']");
			}
			return tagText;
		}

		public string GetFeedrateOverride(string path = "")
		{
			// The Events tag PathFeedrateOverride is tried first here, even though
			// IsFeedrateOverrideValid checks the PathFeedrate sample first.
			var tagText = this.GetTagInnerText("PathFeedrateOverride", path, "[@subType='ACTUAL']");
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Samples");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("JogOverride", path);
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("PathFeedrate", path, "[@name='fovr']", "Samples");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("PathFeedrate", path, "[@name='Fovr']", "Samples");
			}
			return tagText;
		}

		/// <summary>
		/// Pallet and operator IDs are read from Events, which IsPalletIDValid and
		/// IsOperatorIDValid check, and then from Samples when Events give no text.
		/// </summary>
		public string GetPalletID(string path = "")
		{
			var tagText = this.GetTagInnerText("PalletId", path);
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("PalletId", path, "", "Samples");
			}
			return tagText;
		}

		public string GetOperatorID(string path = "")
		{
			var tagText = this.GetTagInnerText("OperatorId", path);
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("OperatorId", path, "", "Samples");
			}
			return tagText;
		}

		public string GetPowerState(string path = "")
		{
			return this.GetTagInnerText("PowerState", path);
		}

		public string GetSpindleSpeed(string path = "")
		{
			// A SPINDLE subType RotaryVelocity is preferred over an ACTUAL one, and SpindleSpeed
			// is the last resort.
			var tagText = this.GetTagInnerText("RotaryVelocity", path, "[@subType='SPINDLE']", "Samples");
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("RotaryVelocity", path, "[@subType='ACTUAL']", "Samples");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("SpindleSpeed", path, "[@subType='ACTUAL']", "Samples");
			}
			return tagText;
		}

		public string GetFeedrate(string path = "")
		{
			// The unfiltered lookup takes the first AxisFeedrate sample of any subType, so a
			// filtered lookup is used only when that first value is blank.
			var tagText = this.GetTagInnerText("AxisFeedrate", path, "", "Samples");
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("AxisFeedrate", path, "[@subType='ACTUAL']", "Samples");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("PathFeedrate", path, "[@subType='ACTUAL']", "Samples");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("AxisFeedrate", path, "[@subType='COMMANDED']", "Samples");
			}
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagInnerText("AxisFeedrate", path, "[@subType='PROGRAMMED']", "Samples");
			}
			return tagText;
		}

		public string GetControllerModeTagText(string path = "")
		{
			// Uses GetTagText, so an UNAVAILABLE ControllerMode is returned as is, and Mode is
			// read only when ControllerMode gives blank text.
			var tagText = this.GetTagText("ControllerMode", path);
			if (string.IsNullOrWhiteSpace(tagText))
			{
				tagText = this.GetTagText("Mode", path);
			}
			return tagText;
		}

		/// <summary>
		/// Runs the same shape probes as XPathEvaluate; any shape with at least one item counts as
		/// present. A non-null string counts even when it is empty.
		/// </summary>
		public bool NodeExists(string xpath)
		{
            var result = this.Navigator.XPath2Evaluate(xpath, this.NameManager);
            var iterator = result as XPath2NodeIterator;
            if (result != null && iterator != null && iterator.Count != 0)
			{
				return true;
			}
			var evaluatedStrings = this.Navigator.XPath2Evaluate(xpath, this.NameManager) as IEnumerable<string>;
			if (evaluatedStrings != null && evaluatedStrings.Count() != 0)
			{
				var evaluatedString = evaluatedStrings.First();
				if (evaluatedString != null)
				{
					return true;
				}
			}
			var node = this.Navigator.XPath2Evaluate(xpath, this.NameManager) as XObject;
			if (node != null)
			{
				return true;
			}
			var nodes = this.Navigator.XPath2Evaluate(xpath, this.NameManager) as IEnumerable<XObject>;
			if (nodes != null && nodes.Count() != 0)
			{
				return true;
			}
			var evaluatedValues = this.XDoc.XPathEvaluate(xpath, this.NameManager) as IEnumerable<object>;
			if (evaluatedValues != null && evaluatedValues.Count() != 0)
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// Same probe chain as XPathEvaluate, except the first branch accepts an iterator only when
		/// it holds exactly one node. When there are several, that branch is skipped and the later
		/// probes decide. Returns string.Empty when no probe yields text, which callers such as
		/// IsEvent rely on before calling ToUpper.
		/// </summary>
		public string SelectFirstNodeText(string xpath)
		{
			var result = this.Navigator.XPath2Evaluate(xpath, this.NameManager);
            var iterator = result as XPath2NodeIterator;
            if (result != null && iterator != null && iterator.Count == 1)
			{
				return result.ToString();
			}
			var evaluatedStrings = this.Navigator.XPath2Evaluate(xpath, this.NameManager) as IEnumerable<string>;
			if (evaluatedStrings != null)
			{
				if (evaluatedStrings.Count() == 0)
				{
					return string.Empty;
				}
				var eveluatedString = evaluatedStrings.First();
				if (eveluatedString != null)
				{
					return eveluatedString;
				}
			}
			var node = this.Navigator.XPath2Evaluate(xpath, this.NameManager) as XObject;
			if (node != null)
			{
				if (node.NodeType == XmlNodeType.Element)
				{
					return (node as XElement).Value;
				}
				if (node.NodeType == XmlNodeType.Text)
				{
					return node.ToString();
				}
			}
			var nodes = this.Navigator.XPath2Evaluate(xpath, this.NameManager) as IEnumerable<XObject>;
			if (nodes != null && nodes.Count() != 0)
			{
				var node2 = nodes.First();
				if (node2 == null)
				{
					return string.Empty;
				}
				if (node2.NodeType == XmlNodeType.Element)
				{
					return (node2 as XElement).Value;
				}
				if (node2.NodeType == XmlNodeType.Text)
				{
					return node2.ToString();
				}
			}
			// The last resort is the standard XPath evaluation on XDoc, which is needed for
			// queries ending in an attribute step such as /@code.
			var evaluatedValues = this.XDoc.XPathEvaluate(xpath, this.NameManager) as IEnumerable<object>;
			if (evaluatedValues != null && evaluatedValues.Count() != 0)
			{
				var node3 = evaluatedValues.First() as XObject;
				if (node3 == null)
				{
					return string.Empty;
				}
				if (node3.NodeType == XmlNodeType.Element)
				{
					var element = node3 as XElement;
					return element.Value;
				}
				if (node3.NodeType == XmlNodeType.Attribute)
				{
					return (node3 as XAttribute).Value;
				}
				if (node3.NodeType == XmlNodeType.Text)
				{
					return node3.ToString();
				}
			}
			return string.Empty;
		}
	}
}
