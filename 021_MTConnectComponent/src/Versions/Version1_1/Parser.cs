using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using System.Xml.Linq;
using System.Xml.XPath;
using Wmhelp.XPath2;

namespace MTConnectComponent.Versions.Version1_1
{
    public class Parser
    {
        #region Constructor
        /// <summary>
        /// Construct a Parser
        /// Enables the checking of streams and return of streams information.
        /// All parameters are assumed to be correct and no error checking is
        /// performed.
        /// </summary>
        /// <param name="doc">The document to perform parsing on</param>
        public Parser(XmlDocument doc)
        {
            // Doc, XDoc and Navigator hold separate parsed copies of the same text. Changing Doc
            // after construction does not update the other two, and queries run against those.
            Doc = doc;

            // Grab the actual document out of the xmldocument
            string xmlStr = doc.OuterXml;

            // Load into a linq based xdocument
            XDoc = XDocument.Parse(xmlStr);

            // Sharing Doc's name table lets the manager be used with XPath2SelectNodes on Doc as
            // well as with the XDocument navigator.
            NameManager = new XmlNamespaceManager(Doc.NameTable);

            // Create a navigator
            Navigator = XDoc.CreateNavigator();

            // Find all the namespaces that belongs to the navigator
            Navigator.MoveToFollowing(XPathNodeType.Element);

            var namespaceDictionary = Navigator.GetNamespacesInScope(
                    XmlNamespaceScope.All);

            // Enter them into the namespace  manager
            foreach (KeyValuePair<string, string> kvp in namespaceDictionary)
            {
                // AddNamespace is called for each in-scope declaration, including the default
                // namespace under an empty prefix and the built-in xml prefix.
                NameManager.AddNamespace(kvp.Key, kvp.Value);
            }

            // Declare a default prefix
            XNamespace defaultNameSpace = XDoc.Root.GetDefaultNamespace();

            // XPath 1.0 and 2.0 name tests cannot use an unprefixed default namespace. Every query
            // therefore needs a prefix that is bound to the root's default namespace.
            DefaultNameSpacePrefix = NameManager.LookupPrefix(
                    defaultNameSpace.NamespaceName);

            // If we didn't find a prefix for the xml namespace we'll
            // have to just use our nme and add it to the doc
            if (String.IsNullOrEmpty(DefaultNameSpacePrefix))
            {
                // "ns1" is the fallback when the default namespace has no prefix of its own. If
                // the document already binds ns1 to another URI, AddNamespace replaces that
                // binding in the manager only.
                DefaultNameSpacePrefix = "ns1";

                // Add it to the namespace management object
                NameManager.AddNamespace(
                        DefaultNameSpacePrefix,
                        defaultNameSpace.NamespaceName);
            }
        }
        #endregion

        #region Properties
        /// <summary>
        /// Gets or sets the doc.
        /// </summary>
        /// <value>The doc.</value>
        public XmlDocument Doc
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the X doc.
        /// </summary>
        /// <value>The X doc.</value>
        public XDocument XDoc
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the name manager.
        /// </summary>
        /// <value>The name manager.</value>
        public XmlNamespaceManager NameManager
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the navigator.
        /// </summary>
        /// <value>The navigator.</value>
        public XPathNavigator Navigator
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the default name space prefix.
        /// </summary>
        /// <value>The default name space prefix.</value>
        public string DefaultNameSpacePrefix
        {
            get;
            set;
        }

        /// <summary>
        /// Indicates that the document we're try to parse around in is invalid
        /// </summary>
        public bool IsInvalidDoc
        {
            // Construction already dereferences doc, so a null document fails in the constructor
            // before this can be read. It only matters when Doc is reassigned later.
            get
            {
                // We bow out if the doc is null and we have no work to do.
                if (Doc == null)
                {
                    // Bail
                    return true;
                }

                // Bail if there is no root element
                if (Doc.DocumentElement == null)
                {
                    // Bail
                    return true;
                }

                return false;
            }
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// Determines if MTConnect stream represents an error. 
        /// </summary>
        /// <returns>True if the MTConnect stream represents an error. </returns>
        public bool IsError(string path = "")
        {
            // Looks for Error elements under Errors in the device-level form of the query. With a
            // non-empty path, it requires a ComponentStream with that name.
            return IsTagValid("Error", path, "Errors", "");
        }

        /// <summary>
        /// Determines whether a MTConnect stream has a valid part ID in
        /// the stream.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is part numner valid the specified path; otherwise, <c>false</c>.
        /// </returns>
        public bool IsPartIDValid(string path = "")
        {
            return IsTagValid("PartId", path, "Events", "");
        }
         
        /// <summary>
        /// Determines whether MTConnect stream contains a valid line number
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is line number valid for the specified path; otherwise, <c>false</c>.
        /// </returns>
        public bool IsLineValid(string path = "")
        {
            return IsTagValid("Line", path, "Events", "");
        }

        /// <summary>
        /// Determines whether the specified stream has a valid ExecutionTag.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is execution valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsExecutionValid(string path = "")
        {
            // Ensure that there is an execution tag and it's not in an UNAVAILABLE
            // state
            return IsTagValid("Execution", path, "Events", "")
                   && !IsTagUnAvailable("Execution", path);
        }

        /// <summary>
        /// Determines whether the specified stream has a valid controller mode
        /// tag.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is controller mode valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsControllerModeValid(string path = "")
        {
            // Ensure that there is a controller mode tag and it's not in 
            // an UNAVAILABLE state
            // A missing tag yields empty text, which is not UNAVAILABLE, so each tag counts
            // only when it is present and not UNAVAILABLE.
            if ((IsTagValid("ControllerMode", path, "Events", "") && !IsTagUnAvailable("ControllerMode", path)) ||
                (IsTagValid("Mode", path, "Events", "") && !IsTagUnAvailable("Mode", path)))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Determines whether the specified path is available. 
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is available valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsAvailableValid(string path = "")
        {
            return IsTagValid("Availability", path, "Events", "");
        }

        /// <summary>
        /// Determines whether an alarm is indicated in the specified stream.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is alarm valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsAlarmValid(string path = "")
        {
            return IsTagValid("Alarm", path, "Events", "");
        }

        /// <summary>
        /// Determines whether the device stream indicates an emergency stop.
        /// </summary>
        /// <returns>
        ///     <c>true</c> if is emergency stop valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsEmergencyStopValid()
        {
            // Always checks the device-level stream, since EmergencyStop is queried without a
            // component path.
            return IsTagValid("EmergencyStop", string.Empty, "Events", "");
        }

        /// <summary>
        /// Determines whether the path contains a valid program number
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is program number valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsProgramNumberValid(string path = "")
        {
            return IsTagValid("Program", path, "Events", "");
        }

        /// <summary>
        /// Determines whether the path contains a valid tool number.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is tool number valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsToolNumberValid(string path = "")
        {
            return IsTagValid("ToolId", path, "Events", "")
                   || IsTagValid("ToolAssetId", path, "Events", "")
                   || IsTagValid("ToolNumber", path, "Events", "");
        }

        /// <summary>
        /// Determines whether the specifed stream contains spindle
        /// load information
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is spindle load valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsSpindleLoadValid(string path = "")
        {
            return IsTagValid("Load", path, "Samples", "");
        }

        /// <summary>
        /// Determines whether the specified stream contains a valid
        /// rapid over ride value.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is rapid override valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsRapidOverrideValid(string path = "")
        {
            // This order matches the fallback order in GetRapidOverride, so a true result here
            // means one of those queries can find a node. Keep the two lists in the same order
            // when adding a source.
            return IsTagValid("AxisFeedrate", path, "Samples", "[@subType='OVERRIDE']")
                    || IsTagValid("AxisFeedrate", path, "Events", "[@subType='OVERRIDE']")
                    || IsTagValid("RapidOverride", path, "Events", "")
                    || IsTagValid("PathFeedrateOverride", path, "Samples", "[@subType='RAPID']")
                    || IsTagValid("PathFeedrate", path, "Samples", "[@subType='OVERRIDE']")
                    || IsTagValid("RapidOverride", path, "Samples", "")
                    || IsTagValid("PathFeedrate", path, "Events", "[@subType='OVERRIDE']")
                    || IsTagValid("PathFeedrateOverride", path, "Events", "[@subType='RAPID']");
        }

        /// <summary>
        /// Determines whether the spindle over ride is valid for the specified
        /// stream path.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if [is spindle override valid] [the specified path]; otherwise, <c>false</c>.
        /// </returns>
        public bool IsSpindleOverrideValid(string path = "")
        {
            return IsTagValid("SpindleSpeed", path, "Samples", "[@subType='OVERRIDE']")
                || IsTagValid("SpindleSpeed", "", "Samples", "[@subType='OVERRIDE']");
        }

        /// <summary>
        /// Determines whether the feedrate over ride is valid for the specified
        /// stream path.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if [is feedrate override valid] [the specified path]; otherwise, <c>false</c>.
        /// </returns>
        public bool IsFeedrateOverrideValid(string path = "")
        {
            // The order and filters here do not match GetFeedrateOverride. That method tries
            // PathFeedrateOverride ACTUAL before PathFeedrate OVERRIDE.
            return IsTagValid("PathFeedrate", path, "Samples", "[@subType='OVERRIDE']")
                || IsTagValid("PathFeedrateOverride", path, "Samples", "[@subType='ACTUAL']")
                || IsTagValid("JogOverride", path, "Events", "")
                || IsTagValid("PathFeedrate", path, "Samples", "[@name='fovr']")
                || IsTagValid("PathFeedrate", path, "Samples", "[@name='Fovr']");
        }

        /// <summary>
        /// Determines whether the specified stream contains a valid feedrate
        /// value.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is valid feedrate; otherwise, <c>false</c>.
        /// </returns>
        public bool IsFeedrateValid(string path = "")
        {
            return IsTagValid("PathFeedrate", path, "Samples", "[@subType='ACTUAL']");
        }

        /// <summary>
        /// Determines whether the specified stream contains a valid spindle
        /// speed value.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is valid spindle speed; otherwise, <c>false</c>.
        /// </returns>
        public bool IsSpindleSpeedValid(string path = "")
        {
            return IsTagValid("SpindleSpeed", path, "Samples", "[@subType='ACTUAL']");
        }

        /// <summary>
        /// Determines whether the specified stream contains a valid pallet
        /// ID.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is pallet ID valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsPalletIDValid(string path = "")
        {
            return IsTagValid("PalletId", path, "Events", "");
        }

        /// <summary>
        /// Determines whether the specified stream contains a valid operator
        /// ID.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is operator ID valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsOperatorIDValid(string path = "")
        {
            return IsTagValid("OperatorId", path, "Events", "");
        }

        /// <summary>
        /// Determines whether the specified stream containa a valid power state.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is power state valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsPowerStateValid(string path = "")
        {
            return IsTagValid("PowerState", path, "Events", "");
        }

        /// <summary>
        /// Determines whether the specified stream contains a valid
        /// count of parts.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        ///     <c>true</c> if is part count valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsPartCountValid(string path = "")
        {
            return IsTagValid("PartCount", path, "Events", "");
        }

        /// <summary> Determines if MTConnect probe data item (Alarm) indicates alarm is currently active. </summary>
        /// <returns> True if MTConnect probe data item (Alarm) indicates active state. </returns> 
        public bool IsAlarm(string path = "")
        {
            return IsEvent("Alarm", path: path);
        }

        /// <summary> Determines if MTConnect probe data item (Availability) indicates available. </summary>
        /// <returns> True if MTConnect probe data item (Availability) indicates available. </returns> 
        public bool IsAvailable(string path = "")
        {
            // True only when the value equals AVAILABLE, ignoring case. UNAVAILABLE fails this
            // test because the comparison is for equality, not containment.
            return IsEvent("Availability", "AVAILABLE", path);
        }

        /// <summary>
        /// Determines whether the device stream indicates a triggered
        /// EmergencyStop. 
        /// </summary>
        /// <returns>
        ///     <c>true</c> if is emergency stop valid; otherwise, <c>false</c>.
        /// </returns>
        public bool IsEmergencyStop()
        {
            // Only an upper-case comparison with "TRIGGERED" counts. ARMED, UNAVAILABLE or a
            // missing tag all return false.
            return IsEvent("EmergencyStop", "TRIGGERED", "");
        }

        /// <summary>
        /// Determines if  MTConnect probe data item (ControllerMode) indicates
        /// Manual.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        /// 	<c>true</c> if the specified path is manual; otherwise, 
        /// 	<c>false</c>.
        /// </returns>
        public bool IsManual(string path = "")
        {
            // Each accepted value is tried on ControllerMode first, then on Mode. The first match
            // wins, so a component reporting both is checked by ControllerMode first.
            return IsEvent("ControllerMode", "MANUAL", path)
                   || IsEvent("ControllerMode", "MAN", path)
                   || IsEvent("Mode", "MANUAL", path)
                   || IsEvent("Mode", "MAN", path);
        }

        /// <summary>
        /// Determines if  MTConnect probe data item (ControllerMode) indicates
        /// Auto.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        /// 	<c>true</c> if the specified path is automatic; otherwise, 
        /// 	<c>false</c>.
        /// </returns>
        public bool IsAutomatic(string path = "")
        {
            return IsEvent("ControllerMode", "AUTOMATIC", path) ||
                   IsEvent("ControllerMode", "AUTO", path) ||
                   IsEvent("Mode", "AUTOMATIC", path) ||
                   IsEvent("Mode", "AUTO", path);
        }

        /// <summary>
        /// Determines if  MTConnect probe data item (ControllerMode) indicates
        /// Manual Data Input.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        /// 	<c>true</c> if the specified path is MDI; otherwise, 
        /// 	<c>false</c>.
        /// </returns>
        public bool IsMDI(string path = "")
        {
            return IsEvent("ControllerMode", "MANUAL_DATA_INPUT", path) ||
                   IsEvent("ControllerMode", "MDI", path) ||
                   IsEvent("Mode", "MANUAL_DATA_INPUT", path) ||
                   IsEvent("Mode", "MDI", path);
        }

        /// <summary>
        /// Determines if  MTConnect probe data item (ControllerMode) indicates
        /// Semi Automatic.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        /// 	<c>true</c> if the specified path is semi-automatic; otherwise, 
        /// 	<c>false</c>.
        /// </returns>
        public bool IsSemiAutomatic(string path = "")
        {
            return IsEvent("ControllerMode", "SEMI_AUTOMATIC", path) ||
                   IsEvent("ControllerMode", "SEMI", path) ||
                   IsEvent("ControllerMode", "SEMI_AUTO", path) ||
                   IsEvent("ControllerMode", "SEMIAUTOMATIC", path) ||
                   IsEvent("ControllerMode", "SEMI-AUTOMATIC", path) ||
                   IsEvent("ControllerMode", "SEMI-AUTO", path) ||
                   IsEvent("ControllerMode", "SEMIAUTO", path) ||
                   IsEvent("ControllerMode", "SAUTO", path) ||
                   IsEvent("Mode", "SEMI_AUTOMATIC", path) ||
                   IsEvent("Mode", "SEMI", path) ||
                   IsEvent("Mode", "SEMI_AUTO", path) ||
                   IsEvent("Mode", "SEMIAUTOMATIC", path) ||
                   IsEvent("Mode", "SEMI-AUTOMATIC", path) ||
                   IsEvent("Mode", "SEMI-AUTO", path) ||
                   IsEvent("Mode", "SEMIAUTO", path) ||
                   IsEvent("Mode", "SAUTO", path);
        }

        /// <summary>
        /// Determines if  MTConnect probe data item (ControllerMode) indicates
        /// Feed Hold.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        /// 	<c>true</c> if the specified path is feed hold; otherwise, 
        /// 	<c>false</c>.
        /// </returns>
        public bool IsFeedHold(string path = "")
        {
            // Plain "FEED" and "HOLD" are accepted as feed hold as well as the full spellings.
            return IsEvent("ControllerMode", "FEED_HOLD", path) ||
                   IsEvent("ControllerMode", "FEED", path) ||
                   IsEvent("ControllerMode", "HOLD", path) ||
                   IsEvent("ControllerMode", "FHOLD", path) ||
                   IsEvent("ControllerMode", "FEED-HOLD", path) ||
                   IsEvent("Mode", "FEED_HOLD", path) ||
                   IsEvent("Mode", "FEED", path) ||
                   IsEvent("Mode", "HOLD", path) ||
                   IsEvent("Mode", "FHOLD", path) ||
                   IsEvent("Mode", "FEED-HOLD", path);
        }

        /// <summary>
        /// Determines if  MTConnect probe data item (Execution) indicates
        /// Interrupted.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        /// 	<c>true</c> if the specified path is interrupted; otherwise, 
        /// 	<c>false</c>.
        /// </returns>
        public bool IsInterrupted(string path = "")
        {
            // Only the Events Execution value is checked, with no device-level fallback. A
            // component reporting UNAVAILABLE is therefore never seen as interrupted.
            return IsEvent("Execution", "INTERRUPTED", path) ||
                   IsEvent("Execution", "INTERRUPT", path);
        }

        /// <summary>
        /// Determines if  MTConnect probe data item (Execution) indicates
        /// Stopped.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        /// 	<c>true</c> if the specified path is stopped; otherwise, 
        /// 	<c>false</c>.
        /// </returns>
        public bool IsStopped(string path = "")
        {
            return IsEvent("Execution", "STOPPED", path) ||
                   IsEvent("Execution", "STOP", path);
        }

        /// <summary>
        /// Determines if  MTConnect probe data item (Execution) indicates Ready.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        /// 	<c>true</c> if the specified path is ready; otherwise, 
        /// 	<c>false</c>.
        /// </returns>
        public bool IsReady(string path = "")
        {
            return IsEvent("Execution", "READY", path);
        }

        /// <summary>
        /// Determines if  MTConnect probe data item (Execution) indicates
        /// Active.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>
        /// 	<c>true</c> if the specified path is active; otherwise, 
        /// 	<c>false</c>.
        /// </returns>
        public bool IsActive(string path = "")
        {
            return IsEvent("Execution", "ACTIVE", path);
        }

        /// <summary>
        /// Gets the alarm type from the Alarm tag's code attribute.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        public string GetAlarmType(string path = "")
        { 
            // The attribute step is appended directly after the element step. For example,
            // "…:Alarm/@code" selects the attribute node, and its text is the code value.
            return GetTagInnerText("Alarm", path, "/@code");
        }

        /// <summary>
        /// Gets the alarm message.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        public string GetAlarmMessage(string path = "")
        { 
            return GetTagInnerText("Alarm", path);
        }

        /// <summary>
        /// Gets the alarm code from the Alarm tag's nativeCode attribute.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        public string GetAlarmCode(string path = "")
        {
            return GetTagInnerText("Alarm", path, "/@nativeCode");
        }

        public string GetPartCount(string path = "")
        {
            return GetTagInnerText("PartCount", path);
        }
        
        /// <summary>
        /// Gets the current part ID from the specified path.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns></returns>
        public string GetPartID(string path = "")
        {
            return GetTagInnerText("PartId", path);
        }

        /// <summary>
        /// Gets the current line number from the specified path.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        public string GetLineNumber(string path = "")
        { 
            return GetTagInnerText("Line", path);
        }

        /// <summary>
        /// Gets the program number value.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        public string GetProgramNumber(string path = "")
        {
            return GetTagInnerText("Program", path);
        }

        /// <summary>
        /// Gets the tool number from the specified path stream.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        public string GetToolNumber(string path = "")
        {
            // ToolId is tried first, then ToolAssetId, then ToolNumber. Whitespace-only text
            // counts as missing and moves on to the next source.
            string tool = GetTagInnerText("ToolId", path);

            if (string.IsNullOrWhiteSpace(tool))
            {
                tool = GetTagInnerText("ToolAssetId", path);
            }

            if (string.IsNullOrWhiteSpace(tool))
            {
                tool = GetTagInnerText("ToolNumber", path);
            }
            return tool;
        }

        /// <summary>
        /// Gets the rapid over ride value.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns>The rapid over ride value</returns>
        public string GetRapidOverride(string path = "")
        {
            // Each source is tried in turn until one gives non-whitespace text. Because
            // GetTagInnerText falls back to the device on UNAVAILABLE, one source's device-level
            // value can win over a later source that the component reports directly.
            string rapid = GetTagInnerText("AxisFeedrate", path, "[@subType='OVERRIDE']", "Samples");

            if (string.IsNullOrWhiteSpace(rapid))
            {
                rapid = GetTagInnerText("AxisFeedrate", path, "[@subType='OVERRIDE']", "Events");
            }

            if (string.IsNullOrWhiteSpace(rapid))
            {
                rapid = GetTagInnerText("RapidOverride", path);
            }

            if (string.IsNullOrWhiteSpace(rapid))
            {
                rapid = GetTagInnerText("PathFeedrateOverride", path, "[@subType='RAPID']", "Samples");
            }

            if (string.IsNullOrWhiteSpace(rapid))
            {
                rapid = GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Samples");
            }

            if (string.IsNullOrWhiteSpace(rapid))
            {
                rapid = GetTagInnerText("RapidOverride", path, "", "Samples");
            }

            if (string.IsNullOrWhiteSpace(rapid))
            {
                rapid = GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Events");
            }

            if (string.IsNullOrWhiteSpace(rapid))
            {
                rapid = GetTagInnerText("PathFeedrateOverride", path, "[@subType='RAPID']", "Events");
            }
            return rapid;
        }

        /// <summary>
        /// Gets the spindle load value.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns></returns>
        public string GetSpindleLoad(string path = "")
        {
            // Load is read from Samples without any filter. The first Load element in that
            // component is returned, whichever axis or spindle it belongs to.
            return GetTagInnerText("Load", path, "", "Samples");
        }

        /// <summary>
        /// Gets the spindle over ride value.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns></returns>
        public string GetSpindleOverride(string path = "")
        {
            return GetTagInnerText("SpindleSpeed", path, "[@subType='OVERRIDE']", "Samples");
        }

        /// <summary>
        /// Gets the feedrate over ride value.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns></returns>
        public string GetFeedrateOverride(string path = "")
        {
            // The sources are tried in order, and the first non-whitespace value wins. The two
            // name filters are needed because XPath attribute comparison is case-sensitive, so
            // "fovr" and "Fovr" need separate queries.
            string feedrate = GetTagInnerText("PathFeedrateOverride", path, "[@subType='ACTUAL']", "Samples");

            if (string.IsNullOrWhiteSpace(feedrate))
            {
                feedrate = GetTagInnerText("PathFeedrate", path, "[@subType='OVERRIDE']", "Samples");
            }

            if (string.IsNullOrWhiteSpace(feedrate))
            {
                feedrate = GetTagInnerText("JogOverride", path);
            }

            if (string.IsNullOrWhiteSpace(feedrate))
            {
                feedrate = GetTagInnerText("PathFeedrate", path, "[@name='fovr']", "Samples");
            }

            if (string.IsNullOrWhiteSpace(feedrate))
            {
                feedrate = GetTagInnerText("PathFeedrate", path, "[@name='Fovr']", "Samples");
            }
            return feedrate;
        }

        /// <summary>
        /// Gets the pallet ID.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns></returns>
        public string GetPalletID(string path = "")
        {
            // This reads from Samples first, then from Events, where IsPalletIDValid looks.
            string palletID = GetTagInnerText("PalletId", path, "", "Samples");
            if (String.IsNullOrWhiteSpace(palletID))
                palletID = GetTagInnerText("PalletId", path);
            return palletID;
        }

        /// <summary>
        /// Gets the operator ID.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns></returns>
        public string GetOperatorID(string path = "")
        {
            string operatorID = GetTagInnerText("OperatorId", path, "", "Samples");
            if (String.IsNullOrWhiteSpace(operatorID))
                operatorID = GetTagInnerText("OperatorId", path);
            return operatorID;
        }

        /// <summary>
        /// Gets the spindle speed.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns></returns>
        public string GetSpindleSpeed(string path = "")
        {
            return GetTagInnerText("SpindleSpeed", path, "[@subType='ACTUAL']", "Samples");
        }

        /// <summary>
        /// Gets the active feedrate.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns></returns> 
        public string GetFeedrate(string path = "")
        {
            return GetTagInnerText("PathFeedrate", path, "[@subType='ACTUAL']", "Samples");
        }

        public string GetExecutionTagText(string path = "")
        {
            // This returns the raw text of the first Execution element without the UNAVAILABLE
            // fallback. Callers see UNAVAILABLE when the component reports it.
            return GetTagText("Execution", path);
        }

        /// <summary>
        /// Gets power state.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns></returns>
        public string GetPowerState(string path = "")
        {
            return GetTagInnerText("PowerState", path);
        }

        /// <summary>
        /// Gets ControllerMode/Mode.
        /// </summary>
        /// <param name="path">Path to a stream.</param>
        /// <returns></returns>
        public string GetControllerModeTagText(string path = "")
        {
            // Mode is read only when ControllerMode gives empty or whitespace text. Unlike
            // GetTagInnerText, GetTagText has no device-level fallback on UNAVAILABLE, so that
            // literal text is returned.
            string mode = GetTagText("ControllerMode", path);
            if (string.IsNullOrWhiteSpace(mode))
            {
                mode = GetTagText("Mode", path);
            }
            return mode;
        }
        #endregion

        #region Non-Public Methods
        /// <summary>
        /// Return the inner text of a requested tag from a requested component(Events,Sample,Conditions)</summary>
        /// <param name="eventType"> Event Name.</param>
        /// <param name="path">The path. Default value is empty</param>
        /// <param name="attributeRequirement"> Attribut requirment, default value is empty</param>
        /// <param name="componentType">Type of the component. Default component type is Events.</param> 
        /// <returns></returns>
        private string GetTagInnerText(string eventType, String path = "",
                                       String attributeRequirement = "", String componentType = "Events")
        {
            string xpath;

            // if path is not provided assume the data item belongs to Device Xml stream
            if (path == String.Empty)
            {
                // With an empty path, "//" matches the data item anywhere in the document. If
                // several components report it, the first match in document order is used.
                xpath = "//" + DefaultNameSpacePrefix + ":"
                        + componentType + "/" + DefaultNameSpacePrefix + ":"
                        + eventType + attributeRequirement;
            }
            else
            {
                // The path is inserted between single quotes without escaping. A component name
                // that contains an apostrophe produces an invalid XPath expression.
                xpath = "//" + DefaultNameSpacePrefix
                       + ":ComponentStream[@name='" + path + "']/"
                       + DefaultNameSpacePrefix + ":" + componentType + "/"
                       + DefaultNameSpacePrefix + ":" + eventType
                       + attributeRequirement;
            }


            // Execute xpath & check node exists
            string returnValue = SelectFirstNodeText(xpath);

            // Check if path is not empty and result string UNAVAILABLE 
            // iteratively getInnerText using the Deivice Xml stream path
            if (returnValue.ToUpper() == "UNAVAILABLE" && path != "")
            {
                // When a component reports UNAVAILABLE, the same query is retried once against the
                // device-level stream, keeping the same attribute filter and component type. The
                // retry passes an empty path, so it cannot recurse again; the device value is
                // returned as is, even if it is also UNAVAILABLE.
                return GetTagInnerText(eventType, "", attributeRequirement, componentType);
            }

            return returnValue;
        }

        /// <summary>
        /// Return the innertext of the requested tag from the requested Component or Device Xml
        /// </summary>
        /// <param name="tag">Element tag.</param>
        /// <param name="path">Path to the component (if applicable).</param>
        /// <returns></returns>
        private String GetTagText(string tag, string path = "")
        {
            string xpath;

            // if path is not provided assume the path equlas the Device Xml
            if (path == String.Empty)
            {
                xpath = "//" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + tag;
            }
            else
            {
                xpath = "//" + DefaultNameSpacePrefix + ":ComponentStream" + "[@name='"
                       + path + "']/" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + tag;
            }

            
            // Execute the path           
            XmlNodeList nodeList = Doc.XPath2SelectNodes(xpath, NameManager);

            // Test for a null list or empty list (no nodes found)
            if (nodeList == null || nodeList.Count == 0)
            {
                // Bail!
                return String.Empty;
            }

            // Return the inner text of the first node.
            foreach (XmlNode node in nodeList)
            {
                // Returns the first node's inner text, which concatenates all descendant text.
                return node.InnerText;
            }

            // Another token return since we theoritically shouldn't
            // get here.
            return String.Empty;
        }

        /// <summary>
        /// Check whether the indicated tag is present in the document 
        /// Eg: Execution
        /// </summary>
        /// <param name="eventType">Event Name.</param>
        /// <param name="path">The path. Default value is empty</param>
        /// <param name="subComponent">Type of the component. Default component type is Events.</param>
        /// <param name="attributeRequirement"> Attribut requirment, default value is empty</param>
        /// <returns>Returns true if the tag is present</returns>
        public bool IsTagValid(String eventType, String path = "",
                               String subComponent = "Events",
                               String attributeRequirement = "")
        {
            string xpath;

            // if path is not provided assume the data item belongs to Device Xml stream
            if (path == String.Empty)
            {
                // The same query shape as GetTagInnerText, but the component type parameter comes
                // before the attribute filter here. Callers must pass arguments in this order.
                xpath = "//" + DefaultNameSpacePrefix + ":" + subComponent + "/" + DefaultNameSpacePrefix + ":"
                        + eventType + attributeRequirement;
            }
            else
            {
                xpath = "//" + DefaultNameSpacePrefix + ":ComponentStream" + "[@name='" + path + "']/"
                       + DefaultNameSpacePrefix + ":" + subComponent + "/"
                       + DefaultNameSpacePrefix + ":" + eventType + attributeRequirement;
            }

            
            return NodeExists(xpath);
        }

        /// <summary>
        /// Check whether tag is UNAVAILABLE.
        /// </summary>
        /// <param name="eventType">Event Name.</param>
        /// <param name="path">The path. Default value is empty</param>
        /// <returns>Returns true, if tag is UNAVAILABLE</returns>
        public bool IsTagUnAvailable(string eventType, String path = "")
        {
            string xpath;

            // if path is not provided assume the data item belongs to Device Xml stream
            if (path == String.Empty)
            {
                xpath = "//" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + eventType;
            }
            else
            {
                xpath = "//" + DefaultNameSpacePrefix + ":ComponentStream" + "[@name='"
                       + path + "']/" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + eventType;
            }

            // Execute the tag & check whether the tag is 'UNAVAILABLE'
            string result = SelectFirstNodeText(xpath);

            // Empty text, meaning the tag is missing, is not UNAVAILABLE, so this returns false
            // for a missing tag.
            return (result.ToUpper() == "UNAVAILABLE");
        }

        /// <summary>
        /// Check whether event type refers to tag <event type attribute>
        /// Just XML inner text will NOT help us, eg: Execution Interrupted.     
        /// </summary>
        /// <param name="eventType">Event Name.</param>
        /// <param name="eventTag">Event Attribute Name. Default is null</param>
        /// <param name="path">The path. Default value is empty</param>
        /// <returns>Returns true if event matches the event attribute</returns>
        public bool IsEvent(String eventType, String eventTag = null, String path = "")
        {
            string xpath;

            // if path is not provided assume the data item belongs to Device Xml stream
            if (path == String.Empty)
            {
                xpath = "//" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + eventType;
            }
            else
            {
                xpath = "//" + DefaultNameSpacePrefix + ":ComponentStream" + "[@name='"
                       + path + "']/" + DefaultNameSpacePrefix + ":Events/" + DefaultNameSpacePrefix + ":" + eventType;
            }

            // Execute the path           
            string result = SelectFirstNodeText(xpath);

            // if tag attribute is provided, check against the result with tag attribute
            if (eventTag == null && !String.IsNullOrEmpty(result))
            {
                return true;
            }

            // Values are compared after ToUpper, so eventTag must be given in upper case or it can
            // never match. With a null eventTag and an empty result, this compares "" with null
            // and returns false, so a missing or empty tag never counts as an event.
            return result.ToUpper() == eventTag;
        }

        /// <summary>
        /// Check whether a node exist for the given xpath expression
        /// </summary>
        /// <param name="xpath">XPath expression - need not include doc namepace.test</param>
        /// <returns>Returns true if a node exist for the given xpath expression</returns>
        public bool NodeExists(string xpath)
        {
            // The XPath2 result type varies: a node iterator, a sequence of strings, a single
            // XObject or a sequence of XObjects. Each form is tested in turn.
            object result = Navigator.XPath2Evaluate(xpath, NameManager);

            // Could return null
            if (result != null)
            {
                // Could be a 2 based iterator
                Wmhelp.XPath2.XPath2NodeIterator iter =
                        result as Wmhelp.XPath2.XPath2NodeIterator;

                // Simple node iterator exists and contains at
                // least one iterator
                if (iter != null && iter.Count != 0)
                {
                    return true;
                }

                // IEnumerable gathered
                IEnumerable<string> enumOfStrings =
                        result as IEnumerable<string>;

                // IEnumerable exists and contains items
                if (enumOfStrings != null && enumOfStrings.Count() != 0)
                {
                    // Grab the first one
                    string str = enumOfStrings.First();

                    // Non empty string is returned
                    if (str != null)
                    {
                        return true;
                    }
                }

                // XNode could exist (untested)
                XObject navNode = Navigator.XPath2Evaluate(
                        xpath, NameManager) as XObject;

                // XNode found, must be valid
                if (navNode != null)
                {
                    return true;
                }

                IEnumerable<XObject> nodes = Navigator.XPath2Evaluate(
                        xpath, NameManager) as IEnumerable<XObject>;

                if (nodes != null && nodes.Count() != 0)
                {
                    return true;
                }
            }

            // Last resort: the same expression is evaluated with the LINQ to XML XPath 1.0 engine.
            // The query is built only from plain paths and predicates, so both engines accept it.
            IEnumerable<object> objs =
                    XDoc.XPathEvaluate(xpath, NameManager) as 
                    IEnumerable<object>;

            if (objs != null && objs.Count() != 0)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Performs an XPath query and returns the first node's inner text value for the supplied
        /// expression.
        /// </summary>
        /// <param name="xpath">XPath expression - need not include doc namepace.</param>
        public string SelectFirstNodeText(string xpath)
        {
            object result = Navigator.XPath2Evaluate(xpath, NameManager);

            if (result != null)
            {
                XPath2NodeIterator iter = result as XPath2NodeIterator;

                // An iterator is only used directly when it holds exactly one node. With several
                // matches, the iterator's ToString would not give a single value, so those fall
                // through to the later forms and the first element is taken.
                if (iter != null && iter.Count == 1)
                {
                    // ToString on a one-item iterator is relied on to give that node's string
                    // value.
                    return result.ToString(); 
                }

                // IEnumerable gathered
                IEnumerable<string> enumOfStrings =
                        result as IEnumerable<string>;

                // IEnumerable exists and contains items
                if (enumOfStrings != null)
                {
                    if (enumOfStrings.Count() == 0)
                    {
                        return String.Empty;
                    }

                    // Grab the first one
                    string str = enumOfStrings.First();

                    // Non empty string is returned
                    if (str != null)
                    {
                        return str;
                    }
                }

                // XNode could exist (untested)
                XObject navNode = Navigator.XPath2Evaluate(
                        xpath, NameManager) as XObject;

                // XNode found, must be valid
                if (navNode != null)
                {
                    if (navNode.NodeType == XmlNodeType.Element)
                    {
                        // For an element, Value concatenates all descendant text, which matches
                        // the InnerText used by GetTagText.
                        return (navNode as XElement).Value;
                    }
                    if (navNode.NodeType == XmlNodeType.Text)
                    {
                        // XText.ToString returns the text as XML, so characters such as & come
                        // back escaped, unlike Value.
                        return navNode.ToString();
                    }
                }

                IEnumerable<XObject> nodes = Navigator.XPath2Evaluate(
                        xpath, NameManager) as IEnumerable<XObject>;

                if (nodes != null && nodes.Count() != 0)
                {
                    XObject navNode2 = nodes.First();

                    if (navNode2 == null)
                    {
                        return String.Empty;
                    }

                    if (navNode2.NodeType == XmlNodeType.Element)
                    {
                        return (navNode2 as XElement).Value;
                    }
                    if (navNode2.NodeType == XmlNodeType.Text)
                    {
                        return navNode2.ToString();
                    }
                }
            }


            IEnumerable<object> objs =
                    XDoc.XPathEvaluate(xpath, NameManager) as 
                    IEnumerable<object>;

            if (objs != null && objs.Count() != 0)
            {
                XObject obj = objs.First() as XObject;

                if (obj == null)
                {
                    return String.Empty;
                }

                if (obj.NodeType == XmlNodeType.Element)
                {
                    XElement element = (obj as XElement);

                    return element.Value;
                }
                if (obj.NodeType == XmlNodeType.Attribute)
                {
                    return (obj as XAttribute).Value;
                }
                // As above, text-node results are returned in escaped XML form.
                if (obj.NodeType == XmlNodeType.Text)
                {
                    return obj.ToString();
                }
            }            

            // Indicate an empty return
            return String.Empty;
        }
        #endregion
    }
}
