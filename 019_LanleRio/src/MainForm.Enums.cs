/*
 * Declares, inside the main form's partial class, the step values for its automatic and manual
 * test runs and for its sensor link, along with the unit and language choices and two fields.
 */
using System.Windows.Forms;
using Lorvelio.CLCMDAPI;
using Lorvelio.CLDATAPI;
using System.Resources;
using System.Windows.Forms.DataVisualization.Charting;
using LanleRio.Data_Analysis;

namespace LanleRio
{
    public partial class MainForm : Form
    {
        ///<summary>
        /// Automatic Testing State Machine
        ///</summary>
        public enum AutomaticTestStatus
        {
            /// <summary>
            /// Members have no explicit numbers, so they count from zero in declared order, and
            /// default(AutomaticTestStatus) is done, not none or idle.
            /// </summary>
            done, starting, readyForDataCollection, preparingMachine, machineReady, collectingData, processData, createExcelFile, canceled, idle, abort, none
        }
        ///<summary>
        /// Manual Testing State Machine
        ///</summary>
        public enum ManualTestStatus
        {
            done, starting, waitForAutoStart, restart, stop, readyForDataCollection, collectingData, processData, createExcelFile, canceled, idle, abort, none
        }
        /// <summary>
        ///  Unit Selection
        /// </summary>
        public enum Units
        {
            /// <summary>
            /// default(Units) is N, because none is declared last.
            /// </summary>
            N, kgf, lbf, none
        }
        /// <summary>
        /// Language Selection
        /// </summary>
        public enum Languages
        {
            English, Spanish, Japanese, none
        }

        public enum LinkStatus
        {
            /// <summary>
            /// Unlike the other enums this one has no none member, so an unset field of this type
            /// reads as openPort.
            /// </summary>
            openPort, waitPortOpened, disconnected, canceled, connected, linkActive, connecting, confirmReset, testLink, disconnect, readSensor, resetSensor, processSensorInfo, notConnected, linkNotWorking, setInitialUnits, sensorReset
        }

        private AnalyzeData analyzeData;

        bool closeForm;

    }

}
