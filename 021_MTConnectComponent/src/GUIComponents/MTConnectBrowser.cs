/*
 * Lets the user type an MTConnect agent address, probes it in the background and lists the
 * machines it describes so one can be picked. Finishing an edit and loading the form both call
 * CheckForMachines. That method downloads the address and parses machines into m_Machines. If none
 * are found, it retries with trailing path segments cut off one at a time. Continuations then fill
 * or clear the ListView on the UI thread. Accept maps the selected row back to m_Machines by index
 * and copies that machine's address into Address.
 */
using Predator.GUI;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace MTConnectComponent.GUIComponents
{
    public partial class MTConnectBrowser : Form
    {
        /// <summary>
        /// Holds the text bound to the address box. A background check may overwrite it with a
        /// shortened address that yielded machines, and Accept overwrites it with the chosen
        /// machine's address.
        /// </summary>
        public string Address { get; set; }
        /// <summary>
        /// Replaced as a whole by each check and reset by CrossThreadClearMachineView. Its order is
        /// the ListView's item order, which AcceptButton_Click relies on to turn a selected index
        /// back into a machine.
        /// </summary>
        private List<MTConnectMachineDescription> m_Machines = new List<MTConnectMachineDescription>();
        // Counts the checks started; only the latest one may change m_Machines, Address or the view.
        private volatile int m_CheckNumber;

        /// <summary>
        /// Constructor
        /// </summary>
        public MTConnectBrowser()
        {
            InitializeComponent();
            // Clearing first leaves the Text property with a single binding, since WinForms throws
            // if a second binding is added for the same property.
            Unbind();
            Bind();
        }

        private void Unbind()
        {
            MachinePingAddressBox.DataBindings.Clear();
        }

        private void Bind()
        {
            // OnPropertyChanged writes the box's Text into Address as it changes, so
            // CheckForMachines reads what was typed without waiting for focus to leave the box.
            MachinePingAddressBox.DataBindings.Add("Text", this, "Address", false, DataSourceUpdateMode.OnPropertyChanged);
        }

        private string MachinePingAddressBox_DoneTyping(object sender, string preProcessedText)
        {
            // Starts a fresh check for every finished edit and hands the text back unchanged.
            CheckForMachines();
            return preProcessedText;
        }

        private void MTConnectBrowser_Load(object sender, EventArgs e)
        {
            CheckForMachines();
        }

        private void CancelButton_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private void AcceptButton_Click(object sender, EventArgs e)
        {
            // With nothing selected, Address keeps its current value, but the dialog still closes
            // with OK.
            if (MachineListView.SelectedItems.Count > 0)
            {
                var i = MachineListView.SelectedIndices[0];
                Address = m_Machines[i].Address;
            }
            DialogResult = DialogResult.OK;
            Close();
        }

        private void MachineListView_SelectedIndexChanged(object sender, EventArgs e)
        {
            AcceptButton.Enabled = true;
        }

        private void CheckForMachines()
        {
            // Each later stage compares this captured number with m_CheckNumber. Once another call
            // has incremented the counter, this task stops before writing m_Machines.
            var checkNumber = ++m_CheckNumber;
            // Launch a Task that checks for machines.
            var RequestMachineListTask = System.Threading.Tasks.Task.Factory.StartNew(
                new Action(
                    () =>
                    {
                        var sanitizedAddress = AddressValidation.SanitizeAddress(Address);
                        var addressToCheck = sanitizedAddress; // Preserve the original address
                        // A blank address ends the task without a request. The not-faulted
                        // continuation still redraws the view from the current m_Machines.
                        if (String.IsNullOrWhiteSpace(sanitizedAddress))
                            return;

                        // First, see if it's a valid address.
                        Predator.Net.WebClient WebClient = null;
                        try
                        {
                            WebClient = new Predator.Net.WebClient(5000);
                            var probeXml = WebClient.DownloadString(addressToCheck);
                            if (checkNumber != m_CheckNumber)
                                return; // A newer check has started; its result stands.
                            m_Machines = MachineDescriptorParser.Parse(addressToCheck, probeXml); //< Sets up the list of machines.
                            // An empty parse result falls through to the shortening loop below
                            // rather than ending the task.
                            if (m_Machines.Count > 0)
                                return; // The address is valid.
                        }
                        catch
                        {
                            // A failed download or parse of the full address ends the task without
                            // trying any shorter form.
                            if (checkNumber == m_CheckNumber)
                                CrossThreadClearMachineView();
                            return; // This address is not valid.
                        }
                        finally
                        {
                            if (WebClient != null)
                                WebClient.Dispose();
                        }

                        // It wasn't a valid address. See if it's a valid /current or /sample address.
                        while (addressToCheck.Contains('/'))
                        {
                            // Drops the last '/'-separated segment. For example,
                            // host:5000/dev/current splits into three parts and GetRange(0, 2)
                            // keeps two, giving host:5000/dev. Before sanitizing, the next pass
                            // would give host:5000, which has no '/' and so ends the loop.
                            addressToCheck = String.Join("/", new List<string>(addressToCheck.Split('/')).GetRange(0, addressToCheck.Split('/').Count() - 1));
                            // Sanitize once again.
                            addressToCheck = AddressValidation.SanitizeAddress(addressToCheck);
                            try
                            {
                                WebClient = new Predator.Net.WebClient(5000);
                                var probeXml = WebClient.DownloadString(addressToCheck); //< Throws an exception when the address is invalid.
                                if (checkNumber != m_CheckNumber)
                                    return;
                                m_Machines = MachineDescriptorParser.Parse(addressToCheck, probeXml); //< Sets up the list of machines.
                                if (m_Machines.Count > 0)
                                {
                                    // Only a shortened address that yields machines replaces
                                    // Address.
                                    Address = addressToCheck;
                                    return; // The address is valid.
                                }
                            }
                            catch
                            {
                                // A failure here clears the view, but the loop goes on to the next
                                // shorter address.
                                if (checkNumber == m_CheckNumber)
                                    CrossThreadClearMachineView();
                            }
                            finally
                            {
                                WebClient.Dispose();
                            }
                        }
                    }
                    ));

            // Without blocking the main thread, wait for the task to finish.
            RequestMachineListTask.ContinueWith(
                new Action<System.Threading.Tasks.Task>(
                    (Success) =>
                    {
                        // Runs whenever the task did not fault, including when it returned early
                        // or found nothing, and rebuilds the list from m_Machines.
                        CrossThreadRefreshMachineView();
                    }
                ),
                System.Threading.Tasks.TaskContinuationOptions.NotOnFaulted);

            RequestMachineListTask.ContinueWith(
                new Action<System.Threading.Tasks.Task>(
                    (fail) =>
                    {
                        // Only the latest check clears the view when the task itself faulted.
                        if (checkNumber == m_CheckNumber)
                            CrossThreadClearMachineView();
                    }
                ),
                System.Threading.Tasks.TaskContinuationOptions.OnlyOnFaulted);
        }

        private void CrossThreadRefreshMachineView()
        {
            // The view is emptied before items are re-added, so item positions always start at
            // zero and line up with m_Machines.
            ControlMethods.InvokeOnRequired(this,
                new MethodInvoker(
                    () =>
                    {
                        // Clear out the machine view.
                        ClearMachineView();

                        // Put the machines that were found into the ListView.
                        foreach (var Machine in m_Machines)
                        {
                            var lvi = new ListViewItem();
                            lvi.Text = Machine.Name;
                            MachineListView.Items.Add(lvi);
                        }
                    }
                )
            );
        }

        private void CrossThreadClearMachineView()
        {
            try
            {
                // Posted asynchronously, with any exception from the invoke swallowed, so clearing
                // never blocks or fails the background task. The machine list is reset on the UI
                // thread together with the view.
                ControlMethods.InvokeOnRequired(this,
                    new MethodInvoker(
                        () =>
                        {
                            // Clear out the machine view.
                            ClearMachineView();

                            // Clear out the machine list.
                            m_Machines = new List<MTConnectMachineDescription>();
                        }
                    ),
                    ControlMethods.InvokeOptions.Async
                );
            }
            catch
            {
            }
        }

        private void ClearMachineView()
        {
            // Accept stays disabled until a new selection is made, because no row is selected
            // after the items are cleared.
            AcceptButton.Enabled = false;
            MachineListView.Items.Clear();
        }

        protected override void Dispose(bool disposing)
        {
            // The designer container is disposed only on explicit disposal, not during
            // finalization.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
