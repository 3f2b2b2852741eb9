/*
 * Turns raw text sections of the robot's status page into signal flags, digital I/O values, the
 * running program and a MachineState. Callers assign section strings. The safety and I/O setters
 * only store the text and clear their parsed flag, so parsing happens lazily when that section or
 * State is read, while the program setter parses at once. State parses any unparsed section and
 * returns Offline if neither parsed; otherwise ParseStatus picks a state from the flags, the I/O
 * values and the StatusPreferences given to the constructor.
 */
using System;
using System.Collections.Generic;

using Predator.CNCService.Plugins.State_Machines;

namespace FanucRobotComponent
{
    public class ParsedRobotStatus
    {
        #region Constructor

        /// <summary>
        /// ParseStatus reads this without a null check, so the constructor argument must be
        /// non-null before State is read with a parsed section.
        /// </summary>
        private StatusPreferences m_StatusPreference = null;


        /// <summary>
        /// Setting up the instance of the parsed page. Passing in "desired" state for the instance.
        /// </summary>
        /// <param name="statusPreference"></param>
        public ParsedRobotStatus( StatusPreferences statusPreference )
        {
            // The section setters are used here, so they also clear their parsed flags; the
            // explicit resets below repeat that.
            IOStatusInformationSection = String.Empty;
            SafetySignalsSection = String.Empty;
            StatusPageContent = String.Empty;
            CurrentProgram = String.Empty;

            m_StatusPreference = statusPreference;

            m_State = MachineState.Waiting;

            SafetySignalsParsed = false;
            IOStatusParsed = false;
            ProgramStatusParsed = false;
            HasActiveProgram = false;
            // Keyed by I/O type text and numeric offset as parsed from a line such as SO[1] ON,
            // which gives the key ("SO", 1).
            DigitalIOStatus = new Dictionary<Tuple<String,UInt32>, Boolean>();
        }

        #endregion

        #region Directly Accessible Info

        /// <summary>
        /// Set only when ParseStatus picks an Alarm case; other outcomes leave the previous text in
        /// place.
        /// </summary>
        public String AlarmMessage { get; set; }
        /// <summary>
        /// These sections are only stored; nothing in this class parses them.
        /// </summary>
        public String IOConfigurationSection { get; set; }
        public String VersionInformationSection { get; set; }
        public String MemoryUsageSection { get; set; }
        public String CurrentRobotPositionSection { get; set; }
        public String EthernetConfigurationSection { get; set; }
        public String PortSetupInformationSection { get; set; }
        public String MacroSetupInformationSection { get; set; }
        /// <summary>
        /// Each flag is true only after its parser ran without failing; setting one to false forces
        /// a reparse on the next read.
        /// </summary>
        public Boolean ProgramStatusParsed { get; set; }
        public Boolean IOStatusParsed { get; set; }
        public Boolean SafetySignalsParsed { get; set; }

        public Dictionary<Tuple<String, UInt32>, Boolean> DigitalIOStatus { get; private set; }

        /// <summary>
        /// Written only by ParseSafetySignalsSection, which clears all of them before each parse.
        /// </summary>
        public Boolean ExternalEStop { get; private set; }
        public Boolean HandBroken { get; private set; }
        public Boolean TPEstop { get; private set; }
        public Boolean SOPEstop { get; private set; }
        public Boolean OverTravel { get; private set; }
        public Boolean LowAirAlarm { get; private set; }
        public Boolean FenceOpen { get; private set; }
        public Boolean BeltBroken { get; private set; }
        public Boolean TPEnable { get; private set; }
        public Boolean TPDeadman { get; private set; }
        public Boolean SVOFFDetect { get; private set; }
        public Boolean ServoDisconnect { get; private set; }
        public Boolean NonTeacherEnb { get; private set; }
        /// <summary>
        /// Written only by ParseProgramStatus, which resets them before each search.
        /// </summary>
        public Boolean HasActiveProgram { get; private set; }
        public String CurrentProgram { get; private set; }
        public Int32 ProgramLineNumber { get; private set; }

        #endregion

        #region Current Machine State

        private MachineState m_State = MachineState.Waiting;

        /// <summary>
        /// Each read retries any section whose parse has not succeeded, so empty or failing text is
        /// parsed again every time. Example: two empty sections leave both flags false and the
        /// result is Offline; an empty safety section with a parsed I/O section leaves every safety
        /// flag false, so the state comes from the I/O values alone.
        /// </summary>
        public MachineState State
        {
            get
            {
                if (!SafetySignalsParsed)
                    ParseSafetySignalsSection();

                if (!IOStatusParsed)
                    ParseIOStatusInformationSection();

                if (!SafetySignalsParsed && !IOStatusParsed)
                    return MachineState.Offline;

                ParseStatus();

                return m_State;
            }
        }

        #endregion

        #region Program Check

        private String m_ProgramStatusInformationSection = String.Empty;
        /// <summary>
        /// Unlike the other section setters, assigning here reparses at once, so the program fields
        /// are current right after the set.
        /// </summary>
        public String ProgramStatusInformationSection
        {
            get
            {
                if (!ProgramStatusParsed)
                    ParseProgramStatus();

                return m_ProgramStatusInformationSection;
            }
            set
            {
                ProgramStatusParsed = false;
                m_ProgramStatusInformationSection = value;

                ParseProgramStatus();
            }
        }

        #endregion

        #region Status Page

        private String m_StatusPageContent = String.Empty;
        /// <summary>
        /// Non-blank page text sets the internal state to Unknown; blank text leaves it unchanged.
        /// </summary>
        public String StatusPageContent
        {
            get
            {
                return m_StatusPageContent;
            }
            set
            {
                m_StatusPageContent = value;

                if (!String.IsNullOrWhiteSpace(StatusPageContent))
                {
                    m_State = MachineState.Unknown;
                    return;
                }
            }
        }

        #endregion

        #region IO Status Section

        private String m_IOStatusInformationSection = String.Empty;
        /// <summary>
        /// I/O Status Information section for the FanucRobot machine.
        /// </summary>
        public String IOStatusInformationSection
        {
            get
            {
                if (!IOStatusParsed)
                    ParseIOStatusInformationSection();

                return m_IOStatusInformationSection;
            }
            set
            {
                // Clearing the flag forces a reparse on the next read, which replaces the entries
                // in DigitalIOStatus.
                m_IOStatusInformationSection = value;
                IOStatusParsed = false;
            }
        }

        #endregion

        #region Safety Signals Section

        private String m_SafetySignalsSection = String.Empty;
        /// <summary>
        /// Safety signals section
        /// </summary>
        public String SafetySignalsSection
        {
            get
            {
                if (!SafetySignalsParsed)
                {
                    ParseSafetySignalsSection();
                }

                return m_SafetySignalsSection;
            }
            // Only stores the text; the safety flags keep their old values until the next read of
            // this section or of State triggers a parse.
            set
            {
                m_SafetySignalsSection = value;
                SafetySignalsParsed = false;
            }
        }

        #endregion

        #region Program Parsing Functions

        /// <summary>
        /// Takes the first task that is not aborted, whose fourth line ends in "PC" and whose name
        /// does not start with "bg". If nothing matches, there is no active program.
        /// </summary>
        private void ParseProgramStatus()
        {
            HasActiveProgram = false;
            CurrentProgram = String.Empty;
            ProgramLineNumber = 0;

            List<List<String>> programSections = GetProgramSections(m_ProgramStatusInformationSection);

            // Sections are visited in text order and the break below stops at the first match, so
            // later tasks are ignored.
            foreach (List<String> section in programSections)
            {
                // A section without a fourth line is not an active program.
                if (!section[0].Contains("ABORTED") && section.Count > 3 && section[3].EndsWith("PC"))
                {
                    String[] splitLine = section[3].Replace("Line:", String.Empty).Split(new String[] { "Program:" }, 2, StringSplitOptions.RemoveEmptyEntries);

                    String lineNumber = splitLine[0].Trim();
                    String programName = splitLine[1].Replace("Type: PC", String.Empty).Trim();

                    // The name is compared in lower case, so a task named BgTask is skipped too
                    // and the search moves on to the next section.
                    if (!programName.ToLower().StartsWith("bg"))
                    {
                        CurrentProgram = programName;
                        HasActiveProgram = true;
                        // A line number that does not parse as an integer is reported as 0.
                        ProgramLineNumber = Int32.TryParse(lineNumber, out Int32 parsedLine) ? parsedLine : 0;
                        break;
                    }
                }
            }

            // Set even when no task matched, so reading the section does not reparse until it is
            // assigned again.
            ProgramStatusParsed = true;
        }

        /// <summary>
        /// Groups the lines into one list per task: a trimmed line starting with a digit opens a
        /// new list, and the lines after it join that list until the next such line.
        /// </summary>
        private List<List<String>> GetProgramSections(String programSection)
        {
            List<List<String>> taskSections = new List<List<string>>();

            String[] sectionLines = programSection.Split(new String[] { "\n" }, StringSplitOptions.None);

            List<String> sectionLine = new List<string>();

            foreach (String initialLine in sectionLines)
            {
                String sanitizedLine = initialLine.Trim();

                if (String.IsNullOrWhiteSpace(sanitizedLine))
                    continue;

                if (sanitizedLine == "<p>")
                    continue;

                int programNumber = 0;

                // Only the first character is tested, so any line that begins with 0 to 9 opens a
                // section, whatever follows it.
                if (Int32.TryParse(new String(sanitizedLine[0], 1), out programNumber))
                {
                    // The section being collected is stored when the next numbered line appears;
                    // the last one after the loop.
                    taskSections.Add(sectionLine);
                    sectionLine = new List<string>();

                    sectionLine.Add(sanitizedLine);
                    continue;
                }

                sectionLine.Add(sanitizedLine);
            }


            taskSections.Add(sectionLine);

            // The first list holds the lines before the first numbered line, often none, and is
            // dropped. Example: lines "header", "1 A", "x", "2 B" build [header], [1 A, x], [2 B],
            // and the last two are returned. With no numbered line the result is empty.
            if (taskSections.Count > 0)
                taskSections.RemoveAt(0);
            return taskSections;
        }

        #endregion

        #region Parsing Functions

        /// <summary>
        /// Checks conditions in a fixed priority and stops at the first that holds and whose
        /// preference is on: emergency stops, the safety alarms, SO 4, hand broken, fence open, SO
        /// 2, SO 3, SO 1, teach pendant enabled without deadman, then Idle. Example with every
        /// preference on: FenceOpen together with SO 1 ON gives SafetyFault, because the fence is
        /// checked before SO 1.
        /// </summary>
        private void ParseStatus()
        {
            Boolean bVal = false;

            if (TPEstop || SOPEstop || ExternalEStop)
            {
                // With the EmergencyStop preference off, an active stop does not end the checks;
                // the later cases decide the state.
                if (m_StatusPreference.EmergencyStop)
                {
                    m_State = MachineState.EmergencyStop;
                    return;
                }
            }

            if (TPEnable && TPDeadman && m_StatusPreference.Alarm)
            {
                m_State = MachineState.Alarm;
                AlarmMessage = @"TP Deadman Switch released";
                return;
            }
            if (LowAirAlarm && m_StatusPreference.Alarm)
            {
                m_State = MachineState.Alarm;
                AlarmMessage = @"Low Air";
                return;
            }
            if (SVOFFDetect && m_StatusPreference.Alarm)
            {
                m_State = MachineState.Alarm;
                AlarmMessage = @"Servo Detection Off";
                return;
            }
            if (OverTravel && m_StatusPreference.Alarm)
            {
                m_State = MachineState.Alarm;
                AlarmMessage = @"Overtravel";
                return;
            }
            if (BeltBroken && m_StatusPreference.Alarm)
            {
                m_State = MachineState.Alarm;
                AlarmMessage = @"Belt Broken";
                return;
            }
            if (ServoDisconnect && m_StatusPreference.Alarm)
            {
                m_State = MachineState.Alarm;
                AlarmMessage = @"Servo Disconnected";
                return;
            }

            // A key missing from DigitalIOStatus, as after an empty or failed I/O section, skips
            // this case.
            if (DigitalIOStatus.TryGetValue(m_BatteryAlarm_Key, out bVal))
            {
                if (bVal && m_StatusPreference.Alarm)
                {
                    m_State = MachineState.Alarm;
                    AlarmMessage = @"Battery Alarm";
                    return;
                }
            }
            if (HandBroken && m_StatusPreference.HandBroken)
            {
                m_State = MachineState.Maintenance;
                return;
            }
            if (FenceOpen && m_StatusPreference.FenceBroken)
            {
                m_State = MachineState.SafetyFault;
                return;
            }
            if (DigitalIOStatus.TryGetValue(m_FeedHold_Key, out bVal))
            {
                if (bVal && m_StatusPreference.FeedHold)
                {
                    m_State = MachineState.Paused;
                    return;
                }
            }
            if (DigitalIOStatus.TryGetValue(m_FaultLED_Key, out bVal))
            {
                if (bVal && m_StatusPreference.Alarm)
                {
                    m_State = MachineState.Alarm;
                    AlarmMessage = @"Fault Led";
                    return;
                }
            }
            if (DigitalIOStatus.TryGetValue(m_CycleStart_Key, out bVal))
            {
                if (bVal && m_StatusPreference.Cycle)
                {
                    m_State = MachineState.Running;
                    return;
                }
            }
            if (TPEnable && !TPDeadman && m_StatusPreference.TeachPendant)
            {
                m_State = MachineState.Engineering;
                return;
            }
            
            m_State = MachineState.Idle;
        }

        /// <summary>
        /// Lookup keys for DigitalIOStatus; the type text compares case-sensitively, so it must
        /// match the parsed text exactly.
        /// </summary>
        private static readonly Tuple<String, UInt32> m_CycleStart_Key = new Tuple<string, uint>("SO", 1);
        private static readonly Tuple<String, UInt32> m_FeedHold_Key = new Tuple<string, uint>("SO", 2);
        private static readonly Tuple<String, UInt32> m_FaultLED_Key = new Tuple<string, uint>("SO", 3);
        private static readonly Tuple<String, UInt32> m_BatteryAlarm_Key = new Tuple<string, uint>("SO", 4);
	
        private void ParseIOStatusInformationSection()
        {
            Boolean failed = false;

            // Cleared first, so entries from earlier text never survive a reparse; an empty
            // section returns with the parsed flag still false.
            DigitalIOStatus.Clear();

            if ( String.IsNullOrWhiteSpace( m_IOStatusInformationSection ) )
                return;

            // Lines starting with a space, with <, or with the header are skipped, so only
            // unindented entries are read.
            foreach (String line in m_IOStatusInformationSection.Split(new Char[] { '\n' }))
            {
                if (line.StartsWith("<"))
                    continue;

                if (line.StartsWith("IO STATUS::"))
                    continue;

                if (line.StartsWith(" "))
                    continue;

                if (String.IsNullOrWhiteSpace(line))
                    continue;

                try
                {
                    // Example: "SO[1] ON" splits into "SO" and "1] ON", then into "1" and "ON",
                    // giving key ("SO", 1) with true; any word other than ON gives false. The type
                    // is not trimmed, so "SO [1] ON" yields the type "SO ".
                    String[] ioComponents = line.Split(new Char[] { '[' }, 2 );

                    String ioType = ioComponents[0];

                    String[] ioAddressSections = ioComponents[1].Trim().Split(new Char[] { ']' }, 2 );

                    String ioOffset = ioAddressSections[0];

                    String[] ioValueComponents = ioAddressSections[1].Trim().Split(new Char[] { ' ' }, 2 );

                    Boolean state = ioValueComponents[0] == "ON";

                    Tuple<String, UInt32> ioEntry = new Tuple<String, UInt32>( ioType, UInt32.Parse( ioOffset ) );

                    // Add throws on a repeated key; like any other malformed line, that marks the
                    // parse failed, and the remaining lines are still read.
                    DigitalIOStatus.Add(ioEntry, state);
                                     
                }
                catch
                {
                    failed = true;
                }
            }

            // Entries read around a failure stay in the dictionary, but the flag stays false, so
            // the next read clears them and parses again.
            if (!failed)
                IOStatusParsed = true;
        }

        /// <summary>
        /// Returns true only when the line contains check and the rest of the line, trimmed, is
        /// exactly TRUE; for example, "TP ESTOP TRUE" gives true and "TP ESTOP FALSE" gives false.
        /// </summary>
        private Boolean SafetySignalCheck(Boolean signal, String line, String check)
        {
            if (!line.Contains(check))
                return false;

            signal = line.Replace(check, String.Empty).Trim() == "TRUE";

            return signal;
        }

        /// <summary>
        /// Parsing all "safety signals" that may cause the machine to transition into a specific state
        /// </summary>
        private void ParseSafetySignalsSection()
        {
            Boolean failed = false;

            // Every flag is cleared first, so it is set only while this section reports it TRUE.
            ExternalEStop = SOPEstop = TPEstop = HandBroken = OverTravel = LowAirAlarm = FenceOpen = false;
            BeltBroken = TPEnable = TPDeadman = SVOFFDetect = ServoDisconnect = NonTeacherEnb = false;

            // An empty section leaves every flag false and the parsed flag unset.
            if (String.IsNullOrWhiteSpace(m_SafetySignalsSection))
                return;

            foreach (String line in m_SafetySignalsSection.Split(new Char[] { '\n' }))
            {
                if (line.StartsWith("<"))
                    continue;

                if (line.StartsWith("SAFETY SIGNALS::"))
                    continue;

                if (String.IsNullOrWhiteSpace(line))
                    continue;
                Boolean boolResult = false;
                try
                {   
                    // The labels are tried in this order, and the first one reporting TRUE sets
                    // its flag and ends the line; a line saying FALSE matches none and leaves the
                    // cleared flag false. Contains is case-sensitive, so "TP ESTOP" and "SOP
                    // Estop" never match each other's lines.
                    boolResult = SafetySignalCheck(ExternalEStop, line, "External ESTOP");

                    if (boolResult)
                    {
                        this.ExternalEStop = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(SOPEstop, line, "SOP Estop");

                    if (boolResult )
                    {
                        this.SOPEstop = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(TPEstop, line, "TP ESTOP");

                    if (boolResult)
                    {
                        this.TPEstop = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(HandBroken, line, "Hand Broken");

                    if (boolResult)
                    {
                        this.HandBroken = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(OverTravel, line, "OverTravel");

                    if (boolResult)
                    {
                        this.OverTravel = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(LowAirAlarm, line, "Low Air Alarm");

                    if (boolResult)
                    {
                        this.LowAirAlarm = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(FenceOpen, line, "Fence Open");

                    if (boolResult)
                    {
                        this.FenceOpen = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(BeltBroken, line, "Belt Broken");

                    if (boolResult)
                    {
                        this.BeltBroken = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(TPEnable, line, "TP Enable");

                    if ( boolResult )
                    {
                        this.TPEnable = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(TPDeadman, line, "TP Deadman");

                    if (boolResult)
                    {
                        this.TPDeadman = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(SVOFFDetect, line, "SVOFF Detect");

                    if (boolResult)
                    {
                        this.SVOFFDetect = boolResult;
                        continue;
                    }

                    boolResult = SafetySignalCheck(ServoDisconnect, line, "Servo Disconnect");

                    if (boolResult)
                    {
                        this.ServoDisconnect = boolResult;
                        continue;
                    }


                    boolResult = SafetySignalCheck(NonTeacherEnb, line, "Non Teacher Enb");

                    if (boolResult)
                    {
                        this.NonTeacherEnb = boolResult;
                        continue;
                    }
                }
                catch
                {
                    failed = true;
                }
            }

            // Set only when no line threw; otherwise the next read parses the section again.
            if (!failed)
                SafetySignalsParsed = true;
        }

        #endregion
    }
}
