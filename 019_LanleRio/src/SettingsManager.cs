/*
 * Holds an application's settings as properties and copies them to and from one XML file whose
 * path is given at construction. SaveSettings writes a Settings root with one child element per
 * persisted property, turning each value into text with ToString. LoadSettings reads that file
 * back and matches each child element by name to set the property, parsing numbers with Convert.
 * The two methods share only the properties and XMLfileName, and nothing is read from disk until
 * LoadSettings is called, so a fresh instance holds type defaults. Connected, CanConnect,
 * Spindles, SelectedForce and SelectedRPM have no element in either method and live only in
 * memory.
 */
using System;
using System.IO;
using System.Xml;
using System.Windows.Forms;

namespace LanleRio
{
    /// <summary>
    /// Element names mostly equal the property names, but MainFormWidth and MainFormHeight are
    /// stored as MainFormSizeWidth and MainFormSizeHeight, ComPortName as COMportName and
    /// SensorUnits as Units; renaming an element on only one side makes LoadSettings skip it
    /// without notice.
    /// </summary>
    public class SettingsManager
    {
        /// <summary>
        /// Only records the path; the file is neither opened nor checked here, so a missing or
        /// invalid path first shows up when SaveSettings or LoadSettings uses it.
        /// </summary>
        public SettingsManager(string filename)
        {
            XMLfileName = filename;
        }

        public string AppVersion { get; set; }
        public string SerialNumber { get; set; }
        public bool FirstRun { get; set; }
        public bool Connected { get; set; }
        public bool CanConnect { get; set; }
        /// <summary>
        /// Saved as the enum member name; LoadSettings recognises only the texts N, kgf and lbf, so
        /// any other stored text leaves this property at its prior value.
        /// </summary>
        public MainForm.Units SensorUnits { get; set; }
        public string ComPortName { get; set; }
        public int MainFormXloc { get; set; }
        public int MainFormYloc { get; set; }
        public int MainFormWidth { get; set; }
        public int MainFormHeight { get; set; }
        public int Spindles { get; set; }
        public int LeftGearNum { get; set; }
        public int RightGearNum { get; set; }

        /// <summary>
        /// The Gear1 to Gear4 left and right max and min values, sixteen properties in all, each
        /// map to an element of the same name; adding one needs a property, a WriteElementString
        /// call and a case in LoadSettings.
        /// </summary>
        public int Gear1leftMaxRPM { get; set; }
        public int Gear2leftMaxRPM { get; set; }
        public int Gear3leftMaxRPM { get; set; }
        public int Gear4leftMaxRPM { get; set; }
        public int Gear1leftMinRPM { get; set; }
        public int Gear2leftMinRPM { get; set; }
        public int Gear3leftMinRPM { get; set; }
        public int Gear4leftMinRPM { get; set; }

        public int Gear1rightMaxRPM { get; set; }
        public int Gear2rightMaxRPM { get; set; }
        public int Gear3rightMaxRPM { get; set; }
        public int Gear4rightMaxRPM { get; set; }
        public int Gear1rightMinRPM { get; set; }
        public int Gear2rightMinRPM { get; set; }
        public int Gear3rightMinRPM { get; set; }
        public int Gear4rightMinRPM { get; set; }

        public int LeftMainSpindleMaxRPM { get; set; }
        public int RightSubSpindleMaxRPM { get; set; }
        public int AutomaticTestMaxRPM { get; set; }
        public int AutomaticTestMinRPM { get; set; }
        public int AutomaticTestStepsRPM { get; set; }
        public int AutomaticTestDwellRPM { get; set; }
        public bool LeftSpindleSelected { get; set; }
        public double SelectedForce { get; set; }
        public double SelectedRPM { get; set; }

        public bool EnableDataCollection { get; set; }
        public string ExcelFileName { get; set; }
        public string ExcelFilePath { get; set; }

        public bool WriteLogFile { get; set; }
        public string LogFileName { get; set; }
        public string LogFilePath { get; set; }

        public bool AlwaysOnTop { get; set; }
        public bool StartSamplingAutomatically { get; set; }
        public bool StopSamplingAutomatically { get; set; }
        public double SamplingInterval { get; set; }

        /// <summary>
        /// Used as the path by both SaveSettings and LoadSettings; since it is settable, it can be
        /// changed after construction to save to or load from another file.
        /// </summary>
        public string XMLfileName { get; set; }

        /// <summary>
        /// Replaces the whole file on each call, writing the persisted properties in a fixed order;
        /// LoadSettings does not depend on that order because it matches by element name.
        /// </summary>
        public void SaveSettings()
        {
            // Indent puts each element on its own line, and keeping the declaration lets
            // WriteStartDocument emit the XML declaration at the top of the file.
            XmlWriterSettings set = new XmlWriterSettings()
            {
                Indent = true,
                OmitXmlDeclaration = false,
                NewLineOnAttributes = true,
            };
            // Only XmlException, FileNotFoundException and ArgumentException are caught, and
            // silently, so for example an empty XMLfileName gives no sign; other failures such as
            // access being denied or a missing directory propagate to the caller.
            try
            {
                // Creating the writer opens the file at XMLfileName and replaces any previous
                // content.
                XmlWriter writer = XmlWriter.Create(XMLfileName, set);
                writer.WriteStartDocument();
                // LoadSettings does not check this root name; it reads the children of whatever
                // root element the file has.
                writer.WriteStartElement("Settings");
                writer.WriteElementString("AppVersion", AppVersion);
                writer.WriteElementString("SerialNumber", SerialNumber);
                // bool.ToString yields True or False with a capital first letter, which is exactly
                // the text LoadSettings compares against.
                writer.WriteElementString("FirstRun", FirstRun.ToString());
                writer.WriteElementString("MainFormXloc", MainFormXloc.ToString());
                writer.WriteElementString("MainFormYloc", MainFormYloc.ToString());
                writer.WriteElementString("MainFormSizeWidth", MainFormWidth.ToString());
                writer.WriteElementString("MainFormSizeHeight", MainFormHeight.ToString());
                writer.WriteElementString("COMportName", ComPortName);
                // Enum ToString writes the member name, for example kgf, which the nested switch
                // in LoadSettings maps back to the enum value.
                writer.WriteElementString("Units", SensorUnits.ToString());
                writer.WriteElementString("LeftGearNum", LeftGearNum.ToString());
                writer.WriteElementString("RightGearNum", RightGearNum.ToString());

                writer.WriteElementString("Gear1leftMaxRPM", Gear1leftMaxRPM.ToString());
                writer.WriteElementString("Gear2leftMaxRPM", Gear2leftMaxRPM.ToString());
                writer.WriteElementString("Gear3leftMaxRPM", Gear3leftMaxRPM.ToString());
                writer.WriteElementString("Gear4leftMaxRPM", Gear4leftMaxRPM.ToString());
                writer.WriteElementString("Gear1rightMaxRPM", Gear1rightMaxRPM.ToString());
                writer.WriteElementString("Gear2rightMaxRPM", Gear2rightMaxRPM.ToString());
                writer.WriteElementString("Gear3rightMaxRPM", Gear3rightMaxRPM.ToString());
                writer.WriteElementString("Gear4rightMaxRPM", Gear4rightMaxRPM.ToString());

                writer.WriteElementString("Gear1leftMinRPM", Gear1leftMinRPM.ToString());
                writer.WriteElementString("Gear2leftMinRPM", Gear2leftMinRPM.ToString());
                writer.WriteElementString("Gear3leftMinRPM", Gear3leftMinRPM.ToString());
                writer.WriteElementString("Gear4leftMinRPM", Gear4leftMinRPM.ToString());
                writer.WriteElementString("Gear1rightMinRPM", Gear1rightMinRPM.ToString());
                writer.WriteElementString("Gear2rightMinRPM", Gear2rightMinRPM.ToString());
                writer.WriteElementString("Gear3rightMinRPM", Gear3rightMinRPM.ToString());
                writer.WriteElementString("Gear4rightMinRPM", Gear4rightMinRPM.ToString());

                writer.WriteElementString("LeftMainSpindleMaxRPM", LeftMainSpindleMaxRPM.ToString());
                writer.WriteElementString("RightSubSpindleMaxRPM", RightSubSpindleMaxRPM.ToString());
                writer.WriteElementString("AutomaticTestMaxRPM", AutomaticTestMaxRPM.ToString());
                writer.WriteElementString("AutomaticTestMinRPM", AutomaticTestMinRPM.ToString());
                writer.WriteElementString("AutomaticTestStepsRPM", AutomaticTestStepsRPM.ToString());
                writer.WriteElementString("AutomaticTestDwellRPM", AutomaticTestDwellRPM.ToString());
                writer.WriteElementString("LeftSpindleSelected", LeftSpindleSelected.ToString());

                writer.WriteElementString("EnableDataCollection", EnableDataCollection.ToString());
                writer.WriteElementString("ExcelFileName", ExcelFileName);
                writer.WriteElementString("ExcelFilePath", ExcelFilePath);
                writer.WriteElementString("WriteLogFile", WriteLogFile.ToString());
                writer.WriteElementString("LogFileName", LogFileName);
                writer.WriteElementString("LogFilePath", LogFilePath);

                writer.WriteElementString("AlwaysOnTop", AlwaysOnTop.ToString());
                writer.WriteElementString("StartSamplingAutomatically", StartSamplingAutomatically.ToString());
                writer.WriteElementString("StopSamplingAutomatically", StopSamplingAutomatically.ToString());
                writer.WriteElementString("SamplingInterval", SamplingInterval.ToString());

                writer.WriteEndElement();
                writer.WriteEndDocument();
                // Close flushes the buffered output and releases the file, so the document is only
                // complete on disk after this call.
                writer.Close();

            }
            catch (XmlException) { }
            catch (FileNotFoundException) { }
            catch (ArgumentException) { }
        }

        /// <summary>
        /// Properties change one element at a time in file order: an element missing from the file
        /// leaves its property unchanged, an unknown element is ignored, and if a name appears
        /// twice the later one wins.
        /// </summary>
        public void LoadSettings()
        {
            XmlDocument doc = new XmlDocument();
            // With no resolver, XmlDocument does not fetch any external DTD or entity that the
            // file refers to.
            doc.XmlResolver = null;

            // The three specific catches end the load silently, as for a missing file or malformed
            // XML; anything else, including FormatException or OverflowException from Convert, is
            // shown in a message box. Either way the loop stops at the failing element: if
            // Gear1leftMaxRPM holds abc, its message is shown, elements before it in the file are
            // already applied and all those after it keep their previous values.
            try
            {
                // Load parses the whole file before any property is touched, so malformed XML
                // leaves every property as it was.
                doc.Load(XMLfileName);
                // Comment nodes among the children are named #comment and fall through the switch
                // untouched.
                foreach (XmlNode node in doc.DocumentElement.ChildNodes)
                {
                    // Names are matched case-sensitively and must equal the names written by
                    // SaveSettings exactly.
                    switch (node.Name)
                    {
                        case "AppVersion":
                            // String settings take InnerText as is, so an empty element sets the
                            // property to an empty string.
                            AppVersion = node.InnerText;
                            break;
                        case "SerialNumber":
                            SerialNumber = node.InnerText;
                            break;

                        case "FirstRun":
                            // Exact comparison: True sets the flag, while anything else, including
                            // lower-case true or an empty element, sets it false rather than
                            // leaving it unchanged.
                            if (node.InnerText == "True")
                                FirstRun = true;
                            else
                                FirstRun = false;
                            break;
                        case "MainFormXloc":
                            // Convert.ToInt32 accepts only integer text within int range; an empty
                            // element, 12.5 or 3000000000 throws and ends the load through the
                            // message-box catch.
                            MainFormXloc = Convert.ToInt32(node.InnerText);
                            break;
                        case "MainFormYloc":
                            MainFormYloc = Convert.ToInt32(node.InnerText);
                            break;
                        case "MainFormSizeWidth":
                            MainFormWidth = Convert.ToInt32(node.InnerText);
                            break;
                        case "MainFormSizeHeight":
                            MainFormHeight = Convert.ToInt32(node.InnerText);
                            break;
                        case "COMportName":
                            ComPortName = node.InnerText;
                            break;
                        case "Units":
                            // Unlike the bool cases, unrecognised text here matches no case, so
                            // SensorUnits keeps its previous value; Kgf leaves it unchanged while
                            // kgf selects MainForm.Units.kgf.
                            switch (node.InnerText)
                            {
                                case "N":
                                    SensorUnits = MainForm.Units.N;
                                    break;
                                case "kgf":
                                    SensorUnits = MainForm.Units.kgf;
                                    break;
                                case "lbf":
                                    SensorUnits = MainForm.Units.lbf;
                                    break;
                            }
                            break;
                        case "LeftGearNum":
                            LeftGearNum = Convert.ToInt32(node.InnerText);
                            break;
                        case "RightGearNum":
                            RightGearNum = Convert.ToInt32(node.InnerText);
                            break;

                        case "Gear1leftMaxRPM":
                            Gear1leftMaxRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear2leftMaxRPM":
                            Gear2leftMaxRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear3leftMaxRPM":
                            Gear3leftMaxRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear4leftMaxRPM":
                            Gear4leftMaxRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear1rightMaxRPM":
                            Gear1rightMaxRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear2rightMaxRPM":
                            Gear2rightMaxRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear3rightMaxRPM":
                            Gear3rightMaxRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear4rightMaxRPM":
                            Gear4rightMaxRPM = Convert.ToInt32(node.InnerText);
                            break;

                        case "Gear1leftMinRPM":
                            Gear1leftMinRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear2leftMinRPM":
                            Gear2leftMinRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear3leftMinRPM":
                            Gear3leftMinRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear4leftMinRPM":
                            Gear4leftMinRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear1rightMinRPM":
                            Gear1rightMinRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear2rightMinRPM":
                            Gear2rightMinRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear3rightMinRPM":
                            Gear3rightMinRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "Gear4rightMinRPM":
                            Gear4rightMinRPM = Convert.ToInt32(node.InnerText);
                            break;


                        case "LeftMainSpindleMaxRPM":
                            LeftMainSpindleMaxRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "RightSubSpindleMaxRPM":
                            RightSubSpindleMaxRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "AutomaticTestMaxRPM":
                            AutomaticTestMaxRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "AutomaticTestMinRPM":
                            AutomaticTestMinRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "AutomaticTestStepsRPM":
                            AutomaticTestStepsRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "AutomaticTestDwellRPM":
                            AutomaticTestDwellRPM = Convert.ToInt32(node.InnerText);
                            break;
                        case "LeftSpindleSelected":
                            if (node.InnerText == "True")
                                LeftSpindleSelected = true;
                            else
                                LeftSpindleSelected = false;
                            break;

                        case "EnableDataCollection":
                            if (node.InnerText == "True")
                                EnableDataCollection = true;
                            else
                                EnableDataCollection = false;
                            break;
                        case "ExcelFileName":
                            ExcelFileName = node.InnerText;
                            break;
                        case "ExcelFilePath":
                            ExcelFilePath = node.InnerText;
                            break;
                        case "WriteLogFile":
                            if (node.InnerText == "True")
                                WriteLogFile = true;
                            else
                                WriteLogFile = false;
                            break;
                        case "LogFileName":
                            LogFileName = node.InnerText;
                            break;
                        case "LogFilePath":
                            LogFilePath = node.InnerText;
                            break;

                        case "AlwaysOnTop":
                            if (node.InnerText == "True")
                                AlwaysOnTop = true;
                            else
                                AlwaysOnTop = false;
                            break;
                        case "StartSamplingAutomatically":
                            if (node.InnerText == "True")
                                StartSamplingAutomatically = true;
                            else
                                StartSamplingAutomatically = false;
                            break;
                        case "StopSamplingAutomatically":
                            if (node.InnerText == "True")
                                StopSamplingAutomatically = true;
                            else
                                StopSamplingAutomatically = false;
                            break;
                        case "SamplingInterval":
                            // Parsed with the current culture, so text written by SaveSettings
                            // reads back when the culture is the same at load time; text that does
                            // not parse throws FormatException into the message-box catch.
                            SamplingInterval = Convert.ToDouble(node.InnerText);
                            break;
                    }
                }
            }
            catch (XmlException) { }
            catch (FileNotFoundException) { }
            catch (ArgumentException) { }
            catch (Exception ex) { MessageBox.Show(ex.Message); }
        }
    }
}
