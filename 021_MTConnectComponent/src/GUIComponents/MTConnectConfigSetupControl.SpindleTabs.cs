/*
 * Keeps the configuration control's tabs in step with the chosen spindle layout and protocol
 * version, and copies one shared flag to every status grid. A change in the layout combo box reads
 * the protocol version from m_Config and sends the selected text to the 1.3 or 1.4 handler. Each
 * handler first removes the extra spindle tabs that belong to the other version. It then adds or
 * removes its own spindle 2 to 5 tabs and renames the first status tab. The tab control's page
 * list and MachineStatusTabPage's caption are shared by all the handlers, so whichever handler ran
 * last decides what is shown. Both event handlers end by calling OnSettingsChanged.
 */
using System;
using System.Windows.Forms;
using Predator.CNCService.Plugins.Standard_GUI;

namespace MTConnectComponent.GUIComponents
{
    public partial class MTConnectConfigSetupControl : UserControl, IConfigControl
    {
        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // Only the components container is released here, and only on the disposing path,
            // because managed objects must not be touched when disposing is false; a null
            // container means no designer components were created.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            // Runs on both paths so the base UserControl can release its own resources after the
            // container.
            base.Dispose(disposing);
        }

        /// <summary>
        /// Lays out tabs for protocol 1.4. The layout text decides how many of the spindle 2 to 5
        /// tabs appear, each at a fixed position, and whether the 1.4 status grid shows spindle
        /// names. Calling it again with the same text changes no tabs, because every add and remove
        /// is guarded by Contains.
        /// </summary>
        private void MTConnect1_4SpindleHandling(string spindleText)
        {
            // The four 1.3 spindle tabs are removed first so tabs left from a 1.3 layout never
            // appear next to the 1.4 ones.
            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle2StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle2StatusTabPage);
            }
            
            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle3StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle3StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle4StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle4StatusTabPage);
            }
            
            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle5StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle5StatusTabPage);
            }

            // Text that is not listed, including a null selection, goes to the default label,
            // because a switch on a null string takes the default branch in C#.
            switch (spindleText)
            {
                default:    // Default
                // Default and "1 Spindle" leave the same tab set; they differ only in
                // ShowSpindleName.
                case "Default":
                    MachineStatusTabPage.Text           = "Status";
                    MTConnect1_4GridControl.ShowSpindleName = false;

                    // All four extra 1.4 tabs are removed, so a move from any multi-spindle layout
                    // back to Default leaves only the single status tab for spindles.
                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle2StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle3StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle4StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle4StatusTabPage);
                    }
                    
                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle5StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle5StatusTabPage);
                    }

                    break;
                // Same tab set as Default, but the single status grid shows the spindle name.
                case "1 Spindle":
                    MachineStatusTabPage.Text           = "Status";
                    MTConnect1_4GridControl.ShowSpindleName = true;

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle2StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle3StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle4StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle4StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle5StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle5StatusTabPage);
                    }

                    break;
                case "2 Spindles":
                    // With more than one spindle, the first status tab is renamed for spindle 1 so
                    // it reads as one of a series with the added spindle tabs.
                    MachineStatusTabPage.Text           = "Spindle 1";
                    MTConnect1_4GridControl.ShowSpindleName = true;

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle2StatusTabPage) == false)
                    {
                        // Index 2 puts the spindle 2 tab right after the first two pages of the
                        // control, so this relies on at least two pages already sitting ahead of
                        // it.
                        ConfigTabControl.TabPages.Insert(2, MTConnect1_4Spindle2StatusTabPage);
                    }

                    // Higher spindle tabs are removed so that lowering the count, for example from
                    // 5 to 2, drops tabs 3, 4 and 5.
                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle3StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle4StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle4StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle5StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle5StatusTabPage);
                    }

                    break;
                case "3 Spindles":
                    MachineStatusTabPage.Text           = "Spindle 1";
                    MTConnect1_4GridControl.ShowSpindleName = true;

                    // Tabs are checked in ascending order so each insert lands right after the
                    // previous one. Going from Default to 3 Spindles inserts spindle 2 at index 2,
                    // then spindle 3 at index 3. Going from 2 to 3 skips this insert because that
                    // tab is already at index 2.
                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle2StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(2, MTConnect1_4Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle3StatusTabPage) == false)
                    {
                        // Index 3 is correct only because the spindle 2 tab is at index 2 by this
                        // point.
                        ConfigTabControl.TabPages.Insert(3, MTConnect1_4Spindle3StatusTabPage);
                    }

                    // A drop from 4 or 5 spindles to 3 removes tab 4 and tab 5 here.
                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle4StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle4StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle5StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle5StatusTabPage);
                    }

                    break;
                case "4 Spindles":
                    MachineStatusTabPage.Text = "Spindle 1";
                    MTConnect1_4GridControl.ShowSpindleName = true;

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle2StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(2, MTConnect1_4Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle3StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(3, MTConnect1_4Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle4StatusTabPage) == false)
                    {
                        // Index 4 follows spindle 2 and spindle 3, which hold indexes 2 and 3
                        // after the steps above.
                        ConfigTabControl.TabPages.Insert(4, MTConnect1_4Spindle4StatusTabPage);
                    }

                    // Tab 5 is removed so a drop from 5 spindles to 4 leaves four spindle tabs in
                    // total.
                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle5StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle5StatusTabPage);
                    }

                    break;
                case "5 Spindles":
                    MachineStatusTabPage.Text = "Spindle 1";
                    MTConnect1_4GridControl.ShowSpindleName = true;

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle2StatusTabPage) == false)
                    {
                        // At the end of this case all four extra tabs are present, at indexes 2 to
                        // 5 in spindle order.
                        ConfigTabControl.TabPages.Insert(2, MTConnect1_4Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle3StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(3, MTConnect1_4Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle4StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(4, MTConnect1_4Spindle4StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle5StatusTabPage) == false)
                    {
                        // Index 5 is valid only after spindles 2, 3 and 4 hold indexes 2 to 4,
                        // which is why this insert comes last.
                        ConfigTabControl.TabPages.Insert(5, MTConnect1_4Spindle5StatusTabPage);
                    }

                    break;
            }
        }
        
        /// <summary>
        /// Removes every extra spindle tab of both the 1.3 and 1.4 sets. spindleText is not read,
        /// so the layout choice has no effect here. MachineStatusTabPage's caption and the grids'
        /// ShowSpindleName are left as they were.
        /// </summary>
        private void MTConnect1_1SpindleHandling(string spindleText)
        {
            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle2StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle2StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle3StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle3StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle4StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle4StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle5StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle5StatusTabPage);
            }

            // The 1.4 tabs are removed as well as the 1.3 ones, so no spindle 2 to 5 tab of either
            // version stays after this call.
            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle2StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle2StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle3StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle3StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle4StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle4StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle5StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle5StatusTabPage);
            }
        }

        /// <summary>
        /// Does the same as MTConnect1_1SpindleHandling: it removes all eight extra spindle tabs
        /// and ignores spindleText. Like that method, it does not change the status tab's caption
        /// or any grid setting.
        /// </summary>
        private void MTConnect1_2SpindleHandling(string spindleText)
        {
            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle2StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle2StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle3StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle3StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle4StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle4StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle5StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle5StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle2StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle2StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle3StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle3StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle4StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle4StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle5StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle5StatusTabPage);
            }
        }
        /// <summary>
        /// Works like MTConnect1_4SpindleHandling for protocol 1.3. It first removes the 1.4 tabs,
        /// then sets the 1.3 spindle 2 to 5 tabs and MTConnect1_3GridControl from the layout text.
        /// The insert indexes and the default fallback are the same in both methods, so any change
        /// to tab order must be made in both.
        /// </summary>
        private void MTConnect1_3SpindleHandling(string spindleText)
        {
            // The 1.4 spindle tabs are removed before the switch, so after a change from version
            // 1.4 to 1.3 only the 1.3 set can remain.
            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle2StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle2StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle3StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle3StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle4StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle4StatusTabPage);
            }

            if (ConfigTabControl.TabPages.Contains(MTConnect1_4Spindle5StatusTabPage))
            {
                ConfigTabControl.TabPages.Remove(MTConnect1_4Spindle5StatusTabPage);
            }
            // A null or unknown text goes to the default branch, which gives the single-status
            // layout with spindle names hidden.
            switch (spindleText)
            {
                default:    // Default
                case "Default":
                    MachineStatusTabPage.Text = "Status";
                    // ShowSpindleName is set on the 1.3 main grid only; the 1.4 grid keeps
                    // whatever the last 1.4 layout set.
                    MTConnect1_3GridControl.ShowSpindleName = false;

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle2StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle3StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle4StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle4StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle5StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle5StatusTabPage);
                    }

                    break;
                case "1 Spindle":
                    MachineStatusTabPage.Text = "Status";
                    // Same tab set as Default; only the spindle name display differs.
                    MTConnect1_3GridControl.ShowSpindleName = true;

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle2StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle3StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle4StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle4StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle5StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle5StatusTabPage);
                    }

                    break;
                case "2 Spindles":
                    // Every layout with two or more spindles renames the first status tab to mark
                    // it as spindle 1.
                    MachineStatusTabPage.Text = "Spindle 1";
                    MTConnect1_3GridControl.ShowSpindleName = true;

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle2StatusTabPage) == false)
                    {
                        // Index 2 relies on at least two pages sitting ahead of the spindle tabs,
                        // as in the 1.4 method.
                        ConfigTabControl.TabPages.Insert(2, MTConnect1_3Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle3StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle4StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle4StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle5StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle5StatusTabPage);
                    }

                    break;
                case "3 Spindles":
                    MachineStatusTabPage.Text = "Spindle 1";
                    MTConnect1_3GridControl.ShowSpindleName = true;

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle2StatusTabPage) == false)
                    {
                        // Ascending order matters. A change from Default to 3 Spindles inserts
                        // spindle 2 at 2, then spindle 3 at 3. A change from 5 to 3 skips both
                        // inserts and removes tabs 4 and 5 below.
                        ConfigTabControl.TabPages.Insert(2, MTConnect1_3Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle3StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(3, MTConnect1_3Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle4StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle4StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle5StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle5StatusTabPage);
                    }

                    break;
                case "4 Spindles":
                    MachineStatusTabPage.Text = "Spindle 1";
                    MTConnect1_3GridControl.ShowSpindleName = true;

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle2StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(2, MTConnect1_3Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle3StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(3, MTConnect1_3Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle4StatusTabPage) == false)
                    {
                        // Index 4 assumes spindles 2 and 3 already hold indexes 2 and 3, which the
                        // two steps above guarantee.
                        ConfigTabControl.TabPages.Insert(4, MTConnect1_3Spindle4StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle5StatusTabPage))
                    {
                        ConfigTabControl.TabPages.Remove(MTConnect1_3Spindle5StatusTabPage);
                    }

                    break;
                case "5 Spindles":
                    MachineStatusTabPage.Text = "Spindle 1";
                    MTConnect1_3GridControl.ShowSpindleName = true;

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle2StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(2, MTConnect1_3Spindle2StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle3StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(3, MTConnect1_3Spindle3StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle4StatusTabPage) == false)
                    {
                        ConfigTabControl.TabPages.Insert(4, MTConnect1_3Spindle4StatusTabPage);
                    }

                    if (ConfigTabControl.TabPages.Contains(MTConnect1_3Spindle5StatusTabPage) == false)
                    {
                        // Comes last because index 5 is correct only once spindles 2 to 4 hold
                        // indexes 2 to 4.
                        ConfigTabControl.TabPages.Insert(5, MTConnect1_3Spindle5StatusTabPage);
                    }

                    break;
            }
        }

        /// <summary>
        /// Runs when the layout combo box changes. Only the exact version strings "1.3" and "1.4"
        /// rearrange tabs. For any other ProtocolVersion the tabs stay as they are, but the
        /// settings-changed call still runs.
        /// </summary>
        private void SpindleHandlingStyleComboBox_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            if (m_Config.ProtocolVersion == "1.3")
            {
                // SelectedItem is cast with as, so a non-string item or no selection passes null,
                // and the handler uses its default branch.
                MTConnect1_3SpindleHandling(SpindleHandlingStyleComboBox.SelectedItem as string);
            }
            else if (m_Config.ProtocolVersion == "1.4")
            {
                MTConnect1_4SpindleHandling(SpindleHandlingStyleComboBox.SelectedItem as string);
            }

            // Called on every path through the handler, after any tab changes.
            OnSettingsChanged();
        }
        /// <summary>
        /// Copies one flag to all ten status grids: the main grid and the spindle 2 to 5 grids of
        /// both protocol versions. Hidden grids get it too, so they already match when a layout
        /// change shows their tabs again.
        /// </summary>
        private void ControllerModeMissingEnabledCheckBox_CheckStateChanged(object sender, System.EventArgs e)
        {
            // The value is read from m_Config, not from the check box, so
            // m_Config.ControllerModeMissingEnabled must already hold the new state when this
            // event fires; otherwise every grid gets the old value.
            MTConnect1_4GridControl.ControllerModeMissing        = m_Config.ControllerModeMissingEnabled;
            MTConnect1_4Spindle2GridControl.ControllerModeMissing = m_Config.ControllerModeMissingEnabled;
            MTConnect1_4Spindle3GridControl.ControllerModeMissing = m_Config.ControllerModeMissingEnabled;
            MTConnect1_4Spindle4GridControl.ControllerModeMissing = m_Config.ControllerModeMissingEnabled;
            MTConnect1_4Spindle5GridControl.ControllerModeMissing = m_Config.ControllerModeMissingEnabled;
            MTConnect1_3GridControl.ControllerModeMissing         = m_Config.ControllerModeMissingEnabled;
            MTConnect1_3Spindle2GridControl.ControllerModeMissing = m_Config.ControllerModeMissingEnabled;
            MTConnect1_3Spindle3GridControl.ControllerModeMissing = m_Config.ControllerModeMissingEnabled;
            MTConnect1_3Spindle4GridControl.ControllerModeMissing = m_Config.ControllerModeMissingEnabled;
            MTConnect1_3Spindle5GridControl.ControllerModeMissing = m_Config.ControllerModeMissingEnabled;
            // Called only after all ten grids have been updated.
            OnSettingsChanged();
        }
    }
}
