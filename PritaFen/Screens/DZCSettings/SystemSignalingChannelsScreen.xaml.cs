/*
 * Lets the user view and change six signaling channels on a connected dual zone controller: slug
 * mode, direction, zone kill and channels 1 to 3. Each channel has a zone text box and a signal
 * combo box. LoadCurrentConfiguration fills these controls from the shared
 * MainWindow.dualZoneController parameter object. It shows each stored zone address as a zone ID
 * and keeps the raw address in the text box's Tag. Save_Click checks the typed IDs, turns them
 * back into addresses in Tag, writes the edited object to the controller and reads it back if the
 * write fails. A raw zone value of 255 marks a channel with no zone.
 */
using PritaFen.Classes;
using System;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.DZCSettings
{
    /// <summary>
    /// Interaction logic for SystemSignalingChannelsScreen.xaml
    /// </summary>
    public partial class SystemSignalingChannelsScreen : Page
    {
        // ============================================================
        // PROPERTIES
        // ============================================================

        #region PROPERTIES
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        #endregion

        // ============================================================
        // SUBROUTINES
        // ============================================================

        #region SUBROUTINES
        /// <summary>
        /// constructor
        /// </summary>
        public SystemSignalingChannelsScreen()
        {
            // InitializeComponent has to run first, because LoadCurrentConfiguration writes to the
            // named controls it creates.
            InitializeComponent();
            // The wait cursor is a global override, so it has to be reset to the arrow once
            // loading returns.
            Mouse.OverrideCursor = Cursors.Wait;
            LoadCurrentConfiguration();
            Mouse.OverrideCursor = Cursors.Arrow;
        }

        /// <summary>
        /// Fills all six channel rows from the controller's parameter object. Both the constructor
        /// and Cancel_Click call it.
        /// </summary>
        private void LoadCurrentConfiguration()
        {
            // All six signal combo boxes share one item list. A SelectedIndex therefore means the
            // same System_Signal_Channel_e value in every row, and AssignVales and Save_Click both
            // rely on index and enum value being equal.
            slugSignal.ItemsSource = directionSignal.ItemsSource = zoneKillSignal.ItemsSource = channel1Signal.ItemsSource = channel2Signal.ItemsSource = channel3Signal.ItemsSource = IntantiateDZCSignals.consumingSignalSourceValues;
            EZPlus_Parameter_Object paramObj;
            // When connected, the live object is used. Save_Click edits and writes this same
            // object.
            if (ZoneController.ControllerConnected)
            {
                paramObj = MainWindow.dualZoneController.Module_Parameter_Object;
                // The tooltip shows the accepted ID range, which is the same range Save_Click
                // checks; for a range of 1 to 10 it reads "Enter a value [1 - 10]".
                slugSignalZone.ToolTip = directionZone.ToolTip = zoneKillZone.ToolTip = channel1Zone.ToolTip = channel2Zone.ToolTip = channel3Zone.ToolTip = "Enter a value [" + MainWindow.minZoneID.ToString() + " - " + MainWindow.maxZoneID.ToString() + "]";
            }
            else
            {
                paramObj = MainWindow.dualZoneController.Offline_Module_Parameter_Object;
            }

            // The rows are filled only while a controller is connected. Otherwise a warning
            // appears and the controls keep whatever they already held.
            if (ZoneController.ControllerConnected)
            {
                AssignVales(paramObj);
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
            }
        }

        /// <summary>
        /// Copies each channel's zone and signal from paramObj into its text box, Tag and combo
        /// box. The same three steps repeat for all six channels.
        /// </summary>
        private void AssignVales(EZPlus_Parameter_Object paramObj) 
        {
            // A zone of 255 shows an empty box. Any other value is a zone address, and GetZoneID
            // turns it into the ID the user sees.
            if (paramObj.SSC_Slug_Mode.Zone == 255) { slugSignalZone.Text = ""; } else { slugSignalZone.Text = DZCSystemMap.GetZoneID(paramObj.SSC_Slug_Mode.Zone); }
            // Tag keeps the raw address, including 255. Save_Click compares it with the
            // controller's value and reuses it when the box is left empty.
            slugSignalZone.Tag = Convert.ToInt32(paramObj.SSC_Slug_Mode.Zone);
            // The stored enum value is used directly as the index into the shared signal list.
            slugSignal.SelectedIndex = (Int32)paramObj.SSC_Slug_Mode.Signal;
            if (paramObj.SSC_Direction.Zone == 255) { directionZone.Text = ""; } else { directionZone.Text = DZCSystemMap.GetZoneID(paramObj.SSC_Direction.Zone); }
            directionZone.Tag = Convert.ToInt32(paramObj.SSC_Direction.Zone);
            directionSignal.SelectedIndex = (Int32)paramObj.SSC_Direction.Signal;
            if (paramObj.SSC_Zone_Kill.Zone == 255) { zoneKillZone.Text = ""; } else { zoneKillZone.Text = DZCSystemMap.GetZoneID(paramObj.SSC_Zone_Kill.Zone); }
            zoneKillZone.Tag = Convert.ToInt32(paramObj.SSC_Zone_Kill.Zone);
            zoneKillSignal.SelectedIndex = (Int32)paramObj.SSC_Zone_Kill.Signal;
            if (paramObj.SSC_Channel_1.Zone == 255) { channel1Zone.Text = ""; } else { channel1Zone.Text = DZCSystemMap.GetZoneID(paramObj.SSC_Channel_1.Zone); }
            channel1Zone.Tag = Convert.ToInt32(paramObj.SSC_Channel_1.Zone);
            channel1Signal.SelectedIndex = (Int32)paramObj.SSC_Channel_1.Signal;
            if (paramObj.SSC_Channel_2.Zone == 255) { channel2Zone.Text = ""; } else { channel2Zone.Text = DZCSystemMap.GetZoneID(paramObj.SSC_Channel_2.Zone); }
            channel2Zone.Tag = Convert.ToInt32(paramObj.SSC_Channel_2.Zone);
            channel2Signal.SelectedIndex = (Int32)paramObj.SSC_Channel_2.Signal;
            if (paramObj.SSC_Channel_3.Zone == 255) { channel3Zone.Text = ""; } else { channel3Zone.Text = DZCSystemMap.GetZoneID(paramObj.SSC_Channel_3.Zone); }
            channel3Zone.Tag = Convert.ToInt32(paramObj.SSC_Channel_3.Zone);
            channel3Signal.SelectedIndex = (Int32)paramObj.SSC_Channel_3.Signal;
        }

        // cancel button click (reload current configuration)
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            // Reloads from the in-memory parameter object, not from the controller. Unsaved edits
            // in the boxes and combos are dropped, and the Tags are reset too.
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                LoadCurrentConfiguration();
            }
            catch (Exception ex)
            { MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneControlSignalsScreen", " ", ex.Message, DateTime.Now.ToString()); }
            finally
            { Mouse.OverrideCursor = Cursors.Arrow; }
        }

        // save button click
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Save stays disabled while the write runs. The finally block turns it back on and
                // resets the cursor even when an exception is thrown.
                Save.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    // For each box, empty text counts as 0 and passes. A nonzero ID must lie
                    // within [minZoneID, maxZoneID]. For a range of 1 to 10, "" and "5" pass but
                    // "12" fails, and a single failing box stops the whole save with a warning.
                    // Text that isn't an integer makes Convert.ToInt32 throw, and the catch below
                    // only logs it.
                    if (Convert.ToInt32(string.IsNullOrEmpty(slugSignalZone.Text) ? "0" : slugSignalZone.Text) != 0 && (Convert.ToInt32(string.IsNullOrEmpty(slugSignalZone.Text) ? "0" : slugSignalZone.Text) < MainWindow.minZoneID || Convert.ToInt32(string.IsNullOrEmpty(slugSignalZone.Text) ? "0" : slugSignalZone.Text) > MainWindow.maxZoneID) || (Convert.ToInt32(string.IsNullOrEmpty(directionZone.Text) ? "0" : directionZone.Text) != 0 && (Convert.ToInt32(string.IsNullOrEmpty(directionZone.Text) ? "0" : directionZone.Text) < MainWindow.minZoneID || Convert.ToInt32(string.IsNullOrEmpty(directionZone.Text) ? "0" : directionZone.Text) > MainWindow.maxZoneID) || (Convert.ToInt32(string.IsNullOrEmpty(zoneKillZone.Text) ? "0" : zoneKillZone.Text) != 0 && (Convert.ToInt32(string.IsNullOrEmpty(zoneKillZone.Text) ? "0" : zoneKillZone.Text) < MainWindow.minZoneID || Convert.ToInt32(string.IsNullOrEmpty(zoneKillZone.Text) ? "0" : zoneKillZone.Text) > MainWindow.maxZoneID) || (Convert.ToInt32(string.IsNullOrEmpty(channel1Zone.Text) ? "0" : channel1Zone.Text) != 0 && (Convert.ToInt32(string.IsNullOrEmpty(channel1Zone.Text) ? "0" : channel1Zone.Text) < MainWindow.minZoneID || Convert.ToInt32(string.IsNullOrEmpty(channel1Zone.Text) ? "0" : channel1Zone.Text) > MainWindow.maxZoneID) || (Convert.ToInt32(string.IsNullOrEmpty(channel2Zone.Text) ? "0" : channel2Zone.Text) != 0 && (Convert.ToInt32(string.IsNullOrEmpty(channel2Zone.Text) ? "0" : channel2Zone.Text) < MainWindow.minZoneID || Convert.ToInt32(string.IsNullOrEmpty(channel2Zone.Text) ? "0" : channel2Zone.Text) > MainWindow.maxZoneID) || (Convert.ToInt32(string.IsNullOrEmpty(channel3Zone.Text) ? "0" : channel3Zone.Text) != 0 && (Convert.ToInt32(string.IsNullOrEmpty(channel3Zone.Text) ? "0" : channel3Zone.Text) < MainWindow.minZoneID || Convert.ToInt32(string.IsNullOrEmpty(channel3Zone.Text) ? "0" : channel3Zone.Text) > MainWindow.maxZoneID)))))))
                    { MainWindow.TOAST_NOTIFICATION.ShowWarning("Invalid Seq ID. Please enter a valid number [" + MainWindow.minZoneID.ToString() + " - " + MainWindow.maxZoneID.ToString() + "]"); }
                    else
                    {
                        // An empty box becomes "255", so its Tag keeps the address loaded by
                        // AssignVales. Otherwise the typed ID becomes an address through
                        // GetZoneAddress; for example, "5" puts GetZoneAddress(5) in Tag. The same
                        // step repeats for the other five boxes. A value above 255 makes
                        // Convert.ToByte throw, and the catch logs it.
                        if (Convert.ToByte(string.IsNullOrEmpty(slugSignalZone.Text) ? "255" : slugSignalZone.Text) != 255) { slugSignalZone.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte(string.IsNullOrEmpty(slugSignalZone.Text) ? "255" : slugSignalZone.Text)); }
                        if (Convert.ToByte(string.IsNullOrEmpty(directionZone.Text) ? "255" : directionZone.Text) != 255) { directionZone.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte(string.IsNullOrEmpty(directionZone.Text) ? "255" : directionZone.Text)); }
                        if (Convert.ToByte(string.IsNullOrEmpty(zoneKillZone.Text) ? "255" : zoneKillZone.Text) != 255) { zoneKillZone.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte(string.IsNullOrEmpty(zoneKillZone.Text) ? "255" : zoneKillZone.Text)); }
                        if (Convert.ToByte(string.IsNullOrEmpty(channel1Zone.Text) ? "255" : channel1Zone.Text) != 255) { channel1Zone.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte(string.IsNullOrEmpty(channel1Zone.Text) ? "255" : channel1Zone.Text)); }
                        if (Convert.ToByte(string.IsNullOrEmpty(channel2Zone.Text) ? "255" : channel2Zone.Text) != 255) { channel2Zone.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte(string.IsNullOrEmpty(channel2Zone.Text) ? "255" : channel2Zone.Text)); }
                        if (Convert.ToByte(string.IsNullOrEmpty(channel3Zone.Text) ? "255" : channel3Zone.Text) != 255) { channel3Zone.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte(string.IsNullOrEmpty(channel3Zone.Text) ? "255" : channel3Zone.Text)); }

                        // Compares all six signal indices and all six Tag addresses with the live
                        // object. Only when every one matches does the save stop with the "already
                        // saved" warning, and nothing is written.
                        if (slugSignal.SelectedIndex == (int)MainWindow.dualZoneController.Module_Parameter_Object.SSC_Slug_Mode.Signal && directionSignal.SelectedIndex == (int)MainWindow.dualZoneController.Module_Parameter_Object.SSC_Direction.Signal && zoneKillSignal.SelectedIndex == (int)MainWindow.dualZoneController.Module_Parameter_Object.SSC_Zone_Kill.Signal && channel1Signal.SelectedIndex == (int)MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_1.Signal && channel2Signal.SelectedIndex == (int)MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_2.Signal && channel3Signal.SelectedIndex == (int)MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_3.Signal && Convert.ToInt32(MainWindow.dualZoneController.Module_Parameter_Object.SSC_Slug_Mode.Zone) == Convert.ToInt32(slugSignalZone.Tag) && Convert.ToInt32(MainWindow.dualZoneController.Module_Parameter_Object.SSC_Direction.Zone) == Convert.ToInt32(directionZone.Tag) && Convert.ToInt32(MainWindow.dualZoneController.Module_Parameter_Object.SSC_Zone_Kill.Zone) == Convert.ToInt32(zoneKillZone.Tag) && Convert.ToInt32(MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_1.Zone) == Convert.ToInt32(channel1Zone.Tag) && Convert.ToInt32(MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_2.Zone) == Convert.ToInt32(channel2Zone.Tag) && Convert.ToInt32(MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_3.Zone) == Convert.ToInt32(channel3Zone.Tag))
                        { MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller"); }
                        else
                        {
                            // The live parameter object is edited in place before the write. That
                            // is why a failed write below reads the object back from the
                            // controller.
                            MainWindow.dualZoneController.Module_Parameter_Object.SSC_Slug_Mode.Signal = (System_Signal_Channel_e)slugSignal.SelectedIndex;
                            // Signal index 0 forces the zone to 255 whatever Tag holds, so the
                            // first entry in the signal list always stores no zone. The same rule
                            // applies to the five channels that follow.
                            if (slugSignal.SelectedIndex == 0) { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Slug_Mode.Zone = 255; } else { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Slug_Mode.Zone = Convert.ToByte(slugSignalZone.Tag); }
                            MainWindow.dualZoneController.Module_Parameter_Object.SSC_Direction.Signal = (System_Signal_Channel_e)directionSignal.SelectedIndex;
                            if (directionSignal.SelectedIndex == 0) { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Direction.Zone = 255; } else { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Direction.Zone = Convert.ToByte(directionZone.Tag); }
                            MainWindow.dualZoneController.Module_Parameter_Object.SSC_Zone_Kill.Signal = (System_Signal_Channel_e)zoneKillSignal.SelectedIndex;
                            if (zoneKillSignal.SelectedIndex == 0) { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Zone_Kill.Zone = 255; } else { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Zone_Kill.Zone = Convert.ToByte(zoneKillZone.Tag); }
                            MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_1.Signal = (System_Signal_Channel_e)channel1Signal.SelectedIndex;
                            if (channel1Signal.SelectedIndex == 0) { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_1.Zone = 255; } else { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_1.Zone = Convert.ToByte(channel1Zone.Tag); }
                            MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_2.Signal = (System_Signal_Channel_e)channel2Signal.SelectedIndex;
                            if (channel2Signal.SelectedIndex == 0) { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_2.Zone = 255; } else { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_2.Zone = Convert.ToByte(channel2Zone.Tag); }
                            MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_3.Signal = (System_Signal_Channel_e)channel3Signal.SelectedIndex;
                            if (channel3Signal.SelectedIndex == 0) { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_3.Zone = 255; } else { MainWindow.dualZoneController.Module_Parameter_Object.SSC_Channel_3.Zone = Convert.ToByte(channel3Zone.Tag); }

                            // Sends the whole edited object to the connected zone. If the write
                            // fails, ReadParametersFromZone reloads the object from the
                            // controller, so it matches the controller again instead of the edits
                            // that were not saved, and then an error toast is shown.
                            if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                            { MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully"); }
                            else { System.Threading.Thread.Sleep(0); MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId); MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed"); }
                            // The frame is refreshed after both success and failure. The displayed
                            // page then reflects the object's current state.
                            mainWindow.UserControlFrame.Refresh();
                        }
                    }
                }
                else
                { MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature"); }
            }
            catch (Exception ex)
            { MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - PeerConsumedSignalsScreen", " ", ex.Message, DateTime.Now.ToString()); }
            finally
            { Save.IsEnabled = true; Mouse.OverrideCursor = Cursors.Arrow; }
        }

        /// <summary>
        /// Handler for text typed into the zone ID boxes. It keeps anything but digits out of them.
        /// </summary>
        private void ZoneID_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            // Handled is set to true when the typed text contains any character other than 0 to 9,
            // so WPF discards that input. Digits pass through unchanged.
            try
            { e.Handled = Regex.IsMatch(e.Text, "[^0-9]+"); }
            catch (Exception ex)
            { MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneID_PreviewTextInput - SystemSignalingChannelsScreen", " ", ex.Message, DateTime.Now.ToString()); }
        }
        #endregion
    }
}
