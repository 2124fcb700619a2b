/*
 * Edits the four peer-consumed-signal channels of the connected dual zone controller's
 * configuration, each a signal picked in a combo box and a source zone typed as a zone ID. Each
 * zone textbox shows the ID for the channel's stored zone address, while its Tag carries the
 * address itself, with 255 standing for no zone and shown as an empty box.
 * LoadCurrentConfiguration fills the combos and, only when a controller is connected, copies the
 * stored values in through AssignValues. Save_Click turns typed IDs back into addresses, writes
 * any changes into Module_Configuration_Object and sends it to the zone. Offline, loading and
 * saving only show a warning.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using PritaFen.Classes;
using System.Windows.Automation;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Text.RegularExpressions;
using System.Security.AccessControl;
using static System.Windows.Forms.DataFormats;
using System.Threading;
using Microsoft.Win32;
using System.Windows.Threading;
using System.Windows.Markup;
using Label = System.Windows.Controls.Label;

namespace PritaFen.Screens.DZCSettings
{
    public partial class PeerConsumedSignalsScreen : Page
    {
        private MainWindow mainWindow = (MainWindow)System.Windows.Application.Current.MainWindow;

        public PeerConsumedSignalsScreen()
        {
            InitializeComponent();

            Mouse.OverrideCursor = Cursors.Wait;
            LoadCurrentConfiguration();
            Mouse.OverrideCursor = Cursors.Arrow;
        }


        /// <summary>
        /// AssignValues and Save_Click use SelectedIndex directly as the numeric
        /// System_Signal_Channel_e value, so the order of this shared list decides which signal
        /// each index means. The zone tooltip with the allowed ID range is set only when a
        /// controller is connected.
        /// </summary>
        private void LoadCurrentConfiguration()
        {
            // Populate the control choices
            signal1.ItemsSource = signal2.ItemsSource = signal3.ItemsSource = signal4.ItemsSource = IntantiateDZCSignals.consumingSignalSourceValues;
            EZPlus_Configuration_Object tDualZone_Configuration_Object;

            if (ZoneController.ControllerConnected)
            {
                tDualZone_Configuration_Object = MainWindow.dualZoneController.Module_Configuration_Object;
                zone1.ToolTip = zone2.ToolTip = zone3.ToolTip = zone4.ToolTip = "Enter a value [" + MainWindow.minZoneID + " - " + MainWindow.maxZoneID + "]";
            }
            else
            {
                tDualZone_Configuration_Object = MainWindow.dualZoneController.Offline_Module_Configuration_Object;
            }

            // The offline object is chosen above, but fields are filled only when connected;
            // offline they are left as they are and a warning is shown.
            if (ZoneController.ControllerConnected)
            {
                // Populate the current values, or default to None
                AssignValues(tDualZone_Configuration_Object);
            }
            else 
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
            }
        }

        

        /// <summary>
        /// Repeats one pattern per channel: a zone of 255 shows an empty box, any other address is
        /// shown as its zone ID from DZCSystemMap.GetZoneID, and the raw address goes into the Tag
        /// as an int for Save_Click to compare. The combo index is the signal enum cast to int.
        /// </summary>
        private void AssignValues(EZPlus_Configuration_Object configObj)
        {
            if (configObj.PCS_Channel_1.Zone == 255)
            {
                zone1.Text = "";
            }
            else
            {
                zone1.Text = Convert.ToString(DZCSystemMap.GetZoneID(configObj.PCS_Channel_1.Zone));
            }
            // The Tag is set even for 255, so a box left empty still carries 255 into Save_Click.
            zone1.Tag = Convert.ToInt32(configObj.PCS_Channel_1.Zone);


            signal1.SelectedIndex = (int)configObj.PCS_Channel_1.Signal;

            if (configObj.PCS_Channel_2.Zone == 255)
            {
                zone2.Text = "";
            }
            else
            {
                zone2.Text = Convert.ToString(DZCSystemMap.GetZoneID(configObj.PCS_Channel_2.Zone));
            }
            zone2.Tag = Convert.ToInt32(configObj.PCS_Channel_2.Zone);


            signal2.SelectedIndex = (int)configObj.PCS_Channel_2.Signal;

            if (configObj.PCS_Channel_3.Zone == 255)
            {
                zone3.Text = "";
            }
            else
            {
                zone3.Text = Convert.ToString(DZCSystemMap.GetZoneID(configObj.PCS_Channel_3.Zone));
            }
            zone3.Tag = Convert.ToInt32(configObj.PCS_Channel_3.Zone);


            signal3.SelectedIndex = (int)configObj.PCS_Channel_3.Signal;


            if (configObj.PCS_Channel_4.Zone == 255)
            {
                zone4.Text = "";
            }
            else
            {
                zone4.Text = Convert.ToString(DZCSystemMap.GetZoneID(configObj.PCS_Channel_4.Zone));
            }
            zone4.Tag = Convert.ToInt32(configObj.PCS_Channel_4.Zone);


            signal4.SelectedIndex = (int)configObj.PCS_Channel_4.Signal;
        }


        /// <summary>
        /// Reloads the stored configuration, dropping unsaved edits; offline it only repeats the
        /// warning.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try {
                Mouse.OverrideCursor = Cursors.Wait;
                LoadCurrentConfiguration();
            } catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - PeerConsumedSignalsScreen", " ", ex.Message, DateTime.Now.ToString());
            } finally {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                // Offline, nothing is parsed or stored; only the warning in the else branch is
                // shown.
                if (ZoneController.ControllerConnected)
                {
                    //Check contents of textboxes and update the Tag accordingly
                    if (Convert.ToByte((String.IsNullOrEmpty(zone1.Text) ? "255" : zone1.Text)) != 255) {
                        zone1.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte((String.IsNullOrEmpty(zone1.Text) ? "255" : zone1.Text)));
                    }
                    if (Convert.ToByte((String.IsNullOrEmpty(zone2.Text) ? "255" : zone2.Text)) != 255) {
                        zone2.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte((String.IsNullOrEmpty(zone2.Text) ? "255" : zone2.Text)));
                    }
                    if (Convert.ToByte((String.IsNullOrEmpty(zone3.Text) ? "255" : zone3.Text)) != 255) {
                        zone3.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte((String.IsNullOrEmpty(zone3.Text) ? "255" : zone3.Text)));
                    }
                    if (Convert.ToByte((String.IsNullOrEmpty(zone4.Text) ? "255" : zone4.Text)) != 255) {
                        zone4.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte((String.IsNullOrEmpty(zone4.Text) ? "255" : zone4.Text)));
                    }
                

                    //Check if the state selected is current state. If so, ignore save.
                    if ((signal1.SelectedIndex == (int)MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_1.Signal) &&
                        (signal2.SelectedIndex == (int)MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_2.Signal) &&
                        (signal3.SelectedIndex == (int)MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_3.Signal) &&
                        (signal4.SelectedIndex == (int)MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_4.Signal) &&
                        (Convert.ToInt32(MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_1.Zone) == Convert.ToInt32(zone1.Tag)) && 
                        (Convert.ToInt32(MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_2.Zone) == Convert.ToInt32(zone2.Tag)) &&
                        (Convert.ToInt32(MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_3.Zone) == Convert.ToInt32(zone3.Tag)) &&
                        (Convert.ToInt32(MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_4.Zone) == Convert.ToInt32(zone4.Tag)))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                    }
                    else
                    {
                        // Each signal comes from its combo; index 0 forces the zone to 255
                        // whatever the textbox holds, and any other index stores the Tag address.
                        MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_1.Signal = (System_Signal_Channel_e)signal1.SelectedIndex;
                        if (signal1.SelectedIndex == 0)
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_1.Zone = 255;
                        }
                        else
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_1.Zone = Convert.ToByte(zone1.Tag);
                        }

                        MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_2.Signal = (System_Signal_Channel_e)signal2.SelectedIndex;
                        if (signal2.SelectedIndex == 0)
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_2.Zone = 255;
                        }
                        else
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_2.Zone = Convert.ToByte(zone2.Tag);
                        }

                        MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_3.Signal = (System_Signal_Channel_e)signal3.SelectedIndex;
                        if (signal3.SelectedIndex == 0)
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_3.Zone = 255;
                        }
                        else
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_3.Zone = Convert.ToByte(zone3.Tag);
                        }

                        MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_4.Signal = (System_Signal_Channel_e)signal4.SelectedIndex;
                        if (signal4.SelectedIndex == 0)
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_4.Zone = 255;
                        }
                        else
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_4.Zone = Convert.ToByte(zone4.Tag);
                        }
                        // The shared configuration object was changed in place above and is passed
                        // by reference, so after a failed write it holds unsent values until the
                        // read-back below.
                        Boolean writeSuccess = MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);

                        if (writeSuccess)
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                        }
                        else
                        {
                            // Thread.Sleep(0) yields the rest of the time slice; the configuration
                            // is then read back from the zone so the in-memory copy matches the
                            // controller.
                            Thread.Sleep(0);
                            MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                            MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                        }

                        // Runs only after a write attempt, not when the values were unchanged or
                        // no controller is connected.
                        mainWindow.UserControlFrame.Refresh();

                    }
                }
                else
                {

                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
                
            }
            catch (Exception ex)
            {

                // The message is chosen by matching the exception text: one containing "Index was
                // out of range", the .NET wording for an index outside a collection, gets the zone
                // ID range warning; any other, such as an unparsable or oversized number, gets the
                // generic warning. Both are logged.
                if (ex.Message.Contains("Index was out of range"))
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Invalid Seq ID. Please enter a valid number [" + MainWindow.minZoneID + " - " + MainWindow.maxZoneID + "]");
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("An unexpected error occurred. Please try again.");
                }
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - PeerConsumedSignalsScreen", " ", ex.Message, DateTime.Now.ToString());
            } finally {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void ZoneID_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try {
                // check whether the new text is valid, set handled=true if it's not
                e.Handled = Regex.IsMatch(e.Text, "[^0-9]+");
            }
            catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneID_PreviewTextInput - PeerConsumedSignalsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
