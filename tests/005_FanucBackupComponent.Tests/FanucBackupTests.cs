/*
 * Runs the backup plug-in end to end. Each test writes a CNC file that the FOCAS calls read
 * through FWLIB_STANDIN_FILE, builds settings with Settings, starts a terminal with Poll, and then
 * checks what the chosen output style wrote and what the recorder caught. The CNC file is both
 * input and output: a finished backup rewrites the trigger line "500 1" as a bare "500", which
 * TriggerIsReset watches for. Database outputs go either to the class fixture's Firebird database
 * or to a per-test SQL server process. A few tests call parts directly: CSV path templating,
 * trigger matching, the settings control, and ProcessBackup through reflection.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using FanucBackupComponent.Configuration;
using FanucBackupComponent.TriggerStyle;
using FirebirdSql.Data.FirebirdClient;
using Predator.CNCService.Plugins;
using TestSupport;
using Xunit;

namespace FanucBackupComponent.Tests
{
    /// <summary>A Firebird database of its own behind the Oracle client stand-in (127.0.0.1:3050), dropped afterwards.</summary>
    public class BackupDatabase : FirebirdTestDatabase
    {
        /// <summary>
        /// The single BACKUP table matches InsertCommand's three columns, and the Oracle-style test
        /// reads it back ordered by VARIABLE_NUMBER.
        /// </summary>
        public BackupDatabase()
            : base("CREATE TABLE BACKUP (PART DOUBLE PRECISION, VARIABLE_NUMBER INTEGER, VARIABLE_VALUE DOUBLE PRECISION)")
        {
        }
    }

    /// <summary>
    /// The plug-in as the host joins it (factory, terminal, settings control) against the FOCAS stand-in (stubs/fwlib),
    /// whose CNC file each test writes. A terminal polls on after Disconnect, so every test's CNC answers on a port of
    /// its own and the terminals of earlier tests find no CNC.
    /// </summary>
    public class FanucBackupTests : IClassFixture<BackupDatabase>, IDisposable
    {
        /// <summary>
        /// PART takes macro variable 200 on every row, while \Value1 and \Value2 are filled per
        /// backed-up variable, so one trigger inserts five rows: 100, 101, 102, 200 and 201.
        /// </summary>
        private const string InsertCommand = "INSERT INTO BACKUP (PART, VARIABLE_NUMBER, VARIABLE_VALUE) VALUES (\\MacroValue200, \\Value1, \\Value2)";
        /// <summary>
        /// Shared by all instances. Each constructed test takes the next value atomically, so the
        /// first test gets 9101, the next 9102, and so on.
        /// </summary>
        private static int s_Port = 9100;
        private static readonly string Folder = System.IO.Path.GetDirectoryName(typeof(FanucBackupTests).Assembly.Location);

        private readonly BackupDatabase m_Database;
        private readonly IPluginFactory m_Factory = new PluginFactory();
        /// <summary>
        /// A fresh folder per test instance holds the CNC file and every backup output, so Dispose
        /// can remove them all at once.
        /// </summary>
        private readonly string m_Dir = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "fanuc005-" + Guid.NewGuid().ToString("N"));
        private readonly string m_CncFile;
        private readonly uint m_Port = (uint)Interlocked.Increment(ref s_Port);
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        public FanucBackupTests(BackupDatabase database)
        {
            m_Database = database;
            Directory.CreateDirectory(m_Dir);
            m_CncFile = System.IO.Path.Combine(m_Dir, "cnc.txt");
            // These are process-wide variables. The FOCAS calls read the CNC from this file, and
            // ODBCSYSINI points the ODBC driver manager at the odbc folder shipped beside the
            // tests. Resetting them in each constructor works because xUnit runs the tests of one
            // class one after another.
            Environment.SetEnvironmentVariable("FWLIB_STANDIN_FILE", m_CncFile);
            Environment.SetEnvironmentVariable("ODBCSYSINI", System.IO.Path.Combine(Folder, "odbc"));
        }

        public void Dispose()
        {
            // Recursive, so CSV outputs, copied databases and the copied plug-in folder go too.
            Directory.Delete(m_Dir, true);
        }

        private void WriteCnc(string trigger)
        {
            // The address line names this test's port, so a terminal set to another port or
            // address finds no CNC. Variable 102 has no value and 201 is absent; the expected Rows
            // show both as NaN. Variable 200 holds 42, the part value used in paths and PART
            // columns.
            File.WriteAllText(m_CncFile, "address 127.0.0.1 " + m_Port + "\npaths 1\n500 " + trigger + "\n100 12.5\n101 -3\n102\n200 42\n");
        }

        private bool TriggerIsReset()
        {
            // The backup clears the trigger by leaving its number without a value. A line that is
            // exactly "500" therefore means the reset happened, while "500 1" or "500 2" do not
            // match.
            return File.ReadAllLines(m_CncFile).Contains("500");
        }

        /// <summary>Trigger variable 500 fires on 1, variables 100 to 102 and 200 to 201 are backed up.</summary>
        private DeviceConfig Settings(string outputStyle)
        {
            var config = new DeviceConfig();
            var backup = new FanucBackupMachineConfig(config) { Address = "127.0.0.1", Port = m_Port };
            backup.PollTimer.PollSpeed = 1;
            // This text reaches the recorder as a message when the CNC does not answer; the
            // no-response tests wait for exactly "no response".
            backup.ConnectionStatus.EnableNoResponse = true;
            backup.ConnectionStatus.StartNoResponse = "no response";
            backup.BackupStyle.BackupVariableNumber = 500;
            // Compared as text with the CNC reading in fixed-length form (four integer and eight
            // decimal digits). Plain "1" would not fire, as TriggerFiresOnTheSameNumberText shows.
            backup.BackupStyle.BackupVariableTriggerValue = "0001.00000000";
            backup.BackupStyle.OutputStyle = outputStyle;
            backup.VariableBackup.EnableVariableRange1 = true;
            backup.VariableBackup.VariableStart1 = 100;
            backup.VariableBackup.VariableEnd1 = 102;
            // Range 2 has bounds but is never enabled, and the expected Rows hold neither 300 nor
            // 301.
            backup.VariableBackup.VariableStart2 = 300;
            backup.VariableBackup.VariableEnd2 = 301;
            // Range 3 runs from 201 down to 200, yet Rows list 200 before 201.
            backup.VariableBackup.EnableVariableRange3 = true;
            backup.VariableBackup.VariableStart3 = 201;
            backup.VariableBackup.VariableEnd3 = 200;
            return config;
        }

        /// <summary>Loads the settings into the factory's terminal, connects and polls until <paramref name="done"/> (25 s at most).</summary>
        private ITerminal Poll(DeviceConfig settings, Func<bool> done)
        {
            // m_Run keeps the terminal's messages and errors for the assertions that follow.
            ITerminal terminal = m_Run.Start(m_Factory, settings).Terminal;
            // SpinUntil re-evaluates done until it returns true or 25 000 ms pass. A false result
            // fails the test here instead of letting later asserts report a misleading cause.
            Assert.True(SpinWait.SpinUntil(done, 25000));
            // Stopped before the caller reads files, messages or errors.
            m_Run.Stop();
            return terminal;
        }

        /// <summary>
        /// The CSV every backup here should produce: a header, then one line per variable in range
        /// order. Values are in fixed-length form, with NaN for 102 (no value) and 201 (absent from
        /// the CNC file).
        /// </summary>
        private const string Rows = "Variable, Value\r\n100, 0012.50000000\r\n101, -0003.00000000\r\n102, NaN\r\n200, 0042.00000000\r\n201, NaN\r\n";

        [Fact]
        public void TriggerThatDiffersMakesNoBackupAndTheCncRuns()
        {
            // 2 differs from the configured trigger value, so no backup may run.
            WriteCnc("2");
            DeviceConfig settings = Settings("CSV");
            new CSVBackupConfig(ref settings).SaveLocation = System.IO.Path.Combine(m_Dir, "backup.csv");

            // done sleeps 2.5 s and then succeeds, giving the terminal that long to poll.
            ITerminal terminal = Poll(settings, () => { Thread.Sleep(2500); return true; });

            Assert.True(terminal.isResponding());
            // The untouched trigger line shows no reset was written.
            Assert.Contains("500 2", File.ReadAllLines(m_CncFile));
            Assert.False(File.Exists(System.IO.Path.Combine(m_Dir, "backup.csv")));
            // No messages means the terminal never reported the no-response state.
            Assert.Empty(m_Run.Messages);
        }

        [Fact]
        public void TriggeredBackupWritesTheEnabledRangesInOrderToTheTemplatedCsvAndResetsTheTrigger()
        {
            WriteCnc("1");
            DeviceConfig settings = Settings("CSV");
            // \MacroValue200 expands to variable 200 in fixed-length form and \LongYear to the
            // year, so the expected name is part-0042.00000000-<year>.csv.
            new CSVBackupConfig(ref settings).SaveLocation = System.IO.Path.Combine(m_Dir, "part-\\MacroValue200-\\LongYear.csv");

            Poll(settings, TriggerIsReset);

            string file = System.IO.Path.Combine(m_Dir, "part-0042.00000000-" + DateTime.Now.Year + ".csv");
            Assert.Equal(Rows, File.ReadAllText(file));
        }

        [Fact]
        public void CsvPathTakesEachMacroNumberWhole()
        {
            DeviceConfig settings = Settings("CSV");
            // \MacroValue1 is a prefix of \MacroValue10. Replacing 1 first as plain text would
            // give part-A-A0.csv, so the expected part-A-B.csv checks that longer numbers are not
            // split.
            var config = new CSVBackupConfig(ref settings) { SaveLocation = "part-\\MacroValue1-\\MacroValue10.csv" };
            var backup = new OutputStyles.CSVBackup(ref config);
            // Keys are macro numbers. Path reports the filled template without any CNC involved.
            backup.SetMacroReplace(new Dictionary<int, string> { { 1, "A" }, { 10, "B" } });
            Assert.Equal("part-A-B.csv", backup.Path);
        }

        [Fact]
        public void CsvAppendAddsABlockPerBackup()
        {
            WriteCnc("1");
            DeviceConfig settings = Settings("CSV Append");
            string file = System.IO.Path.Combine(m_Dir, "history.csv");
            new CSVBackupConfig(ref settings).SaveLocation = file;

            // Captured by the done lambda, so Poll's spin loop both re-triggers the CNC and
            // detects the second reset.
            bool triggeredAgain = false;
            Poll(settings, () =>
            {
                // After the first reset the CNC file is rewritten with "500 1". That removes the
                // bare "500" line until the second backup clears it again.
                if (TriggerIsReset() && !triggeredAgain)
                {
                    triggeredAgain = true;
                    WriteCnc("1");
                }
                return triggeredAgain && TriggerIsReset();
            });

            // Each backup appends its whole Rows block, header included, followed by "\n", so two
            // triggers give the block twice.
            Assert.Equal(Rows + "\n" + Rows + "\n", File.ReadAllText(file));
        }

        [Theory]
        [InlineData("127.0.0.1", 1)]
        [InlineData("127.0.0.1/a b", 0)]
        public void NoCncGivesTheNoResponseState(string address, uint portOffset)
        {
            WriteCnc("1");
            DeviceConfig settings = Settings("CSV");
            // Offset 1 aims at a port the CNC file does not name. Offset 0 keeps the right port
            // but uses an address with a path and a space.
            new FanucBackupMachineConfig(settings) { Address = address, Port = m_Port + portOffset };

            // The list is read under a lock while polling still runs.
            ITerminal terminal = Poll(settings, () => { lock (m_Run.Messages) return m_Run.Messages.Count > 0; });

            Assert.Equal("no response", m_Run.Messages.First());
            Assert.False(terminal.isResponding());
            // The trigger stays set because no backup could run.
            Assert.Contains("500 1", File.ReadAllLines(m_CncFile));
        }

        [Fact]
        public void MissingFocasLibraryGivesTheNoResponseState()
        {
            // The host runs a copy of the plug-in without the FOCAS library, in a process of its own.
            string plugin = System.IO.Path.Combine(m_Dir, "plugin"), settings = System.IO.Path.Combine(m_Dir, "settings.xml");
            Directory.CreateDirectory(plugin);
            // Only the .dll files and PluginHost.exe are copied into the plug-in folder.
            foreach (string file in Directory.GetFiles(Folder, "*.dll").Concat(new[] { System.IO.Path.Combine(Folder, "PluginHost.exe") }))
            {
                File.Copy(file, System.IO.Path.Combine(plugin, System.IO.Path.GetFileName(file)));
            }
            // Saved as XML so the host can load the settings by path.
            Settings("CSV").Save(settings);
            // mono runs PluginHost.exe with the plug-in assembly, the settings path and --seconds
            // 1. Output is redirected so the test can search it.
            var start = new ProcessStartInfo("mono", "PluginHost.exe FanucBackupComponent.dll \"" + settings + "\" --seconds 1") { UseShellExecute = false, RedirectStandardOutput = true, WorkingDirectory = plugin };
            using (Process host = Process.Start(start))
            {
                // Reading all output before WaitForExit keeps the host from blocking on a full
                // pipe.
                string output = host.StandardOutput.ReadToEnd();
                host.WaitForExit();
                // The host prints messages with an "MSG " prefix.
                Assert.Contains("MSG no response", output);
            }
        }

        [Fact]
        public void AccessBackupRunsToTheInsertWhichTheReadOnlyDriverRefuses()
        {
            WriteCnc("1");
            DeviceConfig settings = Settings("Access");
            string database = System.IO.Path.Combine(m_Dir, "backup.mdb");
            // A working copy, so the sample database in the test folder stays unchanged.
            File.Copy(System.IO.Path.Combine(Folder, "sample.mdb"), database);
            new AccessBackupConfig(ref settings) { DatabasePath = database, SQLBackupCommand = InsertCommand };

            // The trigger is still reset although every insert fails.
            Poll(settings, TriggerIsReset);

            // One refusal per backed-up variable: five variables give five "Failed to execute"
            // errors carrying the OdbcException.
            Assert.Equal(5, m_Run.Errors.Count(e => e.StartsWith("Failed to execute Access SQL command") && e.Contains("OdbcException")));
            Assert.DoesNotContain(m_Run.Errors, e => e.StartsWith("Access Error code"));
        }

        [Fact]
        public void OracleBackupInsertsARowPerVariableWithTheMacroValue()
        {
            WriteCnc("1");
            DeviceConfig settings = Settings("Oracle");
            // The 'Oracle' style is pointed at the fixture's Firebird database, with its file path
            // as database name and the SYSDBA login.
            new OracleBackupConfig(ref settings) { ServerName = "127.0.0.1", DatabaseName = m_Database.Path, UserName = "SYSDBA", Password = m_Database.Password, SQLBackupCommand = InsertCommand };

            Poll(settings, TriggerIsReset);

            var rows = new List<string>();
            using (var connection = new FbConnection(m_Database.ConnectionString))
            {
                connection.Open();
                // ORDER BY gives rows in variable order whatever the insert order was.
                var reader = new FbCommand("SELECT PART, VARIABLE_NUMBER, VARIABLE_VALUE FROM BACKUP ORDER BY VARIABLE_NUMBER", connection).ExecuteReader();
                while (reader.Read())
                {
                    // Invariant culture keeps 12.5 from becoming "12,5". Null values for 102 and
                    // 201 format as empty text, hence "42 102 ".
                    rows.Add(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0} {1} {2}", reader[0], reader[1], reader[2]));
                }
            }
            Assert.Equal(new[] { "42 100 12.5", "42 101 -3", "42 102 ", "42 200 42", "42 201 " }, rows);
            Assert.Empty(m_Run.Errors);
        }

        /// <summary>Backs up to the SQL Server stand-in (stubs/SqlServer) with <paramref name="password"/>; the BACKUP table's rows afterwards.</summary>
        private List<string> SqlServerBackup(string password)
        {
            WriteCnc("1");
            DeviceConfig settings = Settings("SQL Server");
            // Disposed after the final SELECT, so each call gets a new server and a new BACKUP
            // table.
            using (var server = new SqlServerProcess())
            {
                server.Run("CREATE TABLE BACKUP (PART REAL, VARIABLE_NUMBER INTEGER, VARIABLE_VALUE REAL)");
                new SQLServerBackupConfig(ref settings) { ServerName = server.ServerName, DatabaseName = "backup", UserName = SqlServerProcess.User, Password = password, SQLBackupCommand = InsertCommand };

                Poll(settings, TriggerIsReset);

                // Each result row comes back as text with fields joined by '|'.
                return server.Run("SELECT PART, VARIABLE_NUMBER, VARIABLE_VALUE FROM BACKUP ORDER BY VARIABLE_NUMBER");
            }
        }

        [Fact]
        public void SqlServerBackupInsertsARowPerVariableWithTheMacroValue()
        {
            // The same five rows as the Oracle-style test, in '|'-joined form.
            Assert.Equal(new[] { "42|100|12.5", "42|101|-3", "42|102|", "42|200|42", "42|201|" }, SqlServerBackup(SqlServerProcess.Password));
            Assert.Empty(m_Run.Errors);
        }

        [Fact]
        public void SqlServerBackupWithAWrongPasswordLogsTheRefusedLoginAndResetsTheTrigger()
        {
            // Poll still returns because it waits only on the trigger reset, and the table stays
            // empty.
            Assert.Empty(SqlServerBackup("wrong"));
            Assert.Contains(m_Run.Errors, e => e.StartsWith("SQL Error code") && e.Contains("Login failed for user 'sa'"));
        }

        [Fact]
        public void SqlServerBackupWithoutAPasswordLogsTheFailureAndResetsTheTrigger()
        {
            Assert.Empty(SqlServerBackup(""));
            // With an empty password the error is the general send-output failure, not a SQL error
            // code.
            Assert.Contains(m_Run.Errors, e => e.StartsWith("An error occurred while attempting to send the backup output"));
        }

        [Fact]
        public void BackupWhoseReadsFailWritesNothing()
        {
            DeviceConfig settings = Settings("CSV");
            string file = System.IO.Path.Combine(m_Dir, "backup.csv");
            new CSVBackupConfig(ref settings).SaveLocation = file;
            // Loaded without Start, so the terminal never connects, and no CNC file was written
            // for this test.
            ITerminal terminal = m_Factory.GetTerminal();
            Assert.True(terminal.LoadSettings(settings));

            // Without a connection every macro read answers an error code.
            typeof(FanucBackupTerminal).GetMethod("ProcessBackup", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(terminal, null);

            // No file at all, not even a header, is written when the reads fail.
            Assert.False(File.Exists(file));
        }

        [Theory]
        [InlineData("0001.00000000", "0001.00000000", true)]
        [InlineData("0001.00000000", "1", false)]
        [InlineData("ON", "ON", false)]
        public void TriggerFiresOnTheSameNumberText(string reading, string triggerValue, bool fires)
        {
            // The request method replaces the CNC read and answers reading for any variable
            // number.
            var trigger = new VariableTrigger(500, triggerValue);
            trigger.SetVariableRequestMethod(number => reading);

            // Only matching numeric text fires: "ON" equals "ON" yet is expected not to fire, and
            // "1" does not match "0001.00000000".
            Assert.Equal(fires, trigger.IsTriggered());
        }

        [Fact]
        public void ConfigControlEditsTheSettingsOfEachOutputStyle()
        {
            DeviceConfig settings = Settings("CSV");
            // ConfigControlForm hosts the plug-in's settings control inside a form.
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                ((TabControl)ui.Control.Controls.Find("ConfigTabControl", true).Single()).SelectedIndex = 1;
                var styles = (ComboBox)ui.Control.Controls.Find("OutputStyleComboBox", true).Single();
                // A function, so each call finds the text boxes of whichever style is showing at
                // that moment.
                Func<TextBox[]> outputBoxes = () => ui.Control.Controls.Find("OutputRowsControl", true).Single().Controls[0].Controls.OfType<TextBox>().ToArray();

                // Invalid while the CSV save location is empty.
                Assert.False(ui.Config.IsSettingsValid());
                outputBoxes()[0].Text = "/tmp/backup.csv";
                Assert.True(ui.Config.IsSettingsValid());

                styles.SelectedItem = "Oracle";
                Assert.False(ui.Config.IsSettingsValid());
                // Filled in box order: server, database, user, password, command.
                string[] oracle = { "127.0.0.1", "/tmp/backup.fdb", "BACKUP", "backup", InsertCommand };
                TextBox[] boxes = outputBoxes();
                for (int i = 0; i < oracle.Length; i++)
                {
                    boxes[i].Text = oracle[i];
                }
                Assert.True(ui.Config.IsSettingsValid());
            }
            // Returns the settings as the control wrote them back.
            DeviceConfig saved = ui.Saved(settings);
            var savedOracle = new OracleBackupConfig(ref saved);
            Assert.Equal("Oracle", new BackupStyleConfig(ref saved).OutputStyle);
            // The CSV location survives the switch to Oracle, so each style keeps its own
            // settings.
            Assert.Equal("/tmp/backup.csv", new CSVBackupConfig(ref saved).SaveLocation);
            Assert.Equal(new[] { "/tmp/backup.fdb", "BACKUP", "backup", InsertCommand }, new[] { savedOracle.DatabaseName, savedOracle.UserName, savedOracle.Password, savedOracle.SQLBackupCommand });
            // The control reported at least one change for the edits.
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            // Describes also checks the plug-in name; the style must be Backup.
            Assert.Equal(ProtocolStyle.Backup, PluginAssert.Describes(m_Factory, "Fanuc Backup").Style);
        }
    }
}
