/*
 * Shows and edits, for seven zone control signals, a source and a polarity setting, each held in a
 * pair of combo boxes. The constructor and Cancel load the boxes from either the connected
 * controller's Module_Configuration_Object or the Offline_Module_Configuration_Object, depending
 * on ZoneController.ControllerConnected, and then CheckForPolarity greys out the polarity boxes
 * whose source is at index 0. Save copies the selections back. When connected, it writes to the
 * zone only if some pair differs, and reads the configuration back after a failed write. When
 * offline, it overwrites all fourteen offline fields. Exceptions are logged through
 * MainWindow.logFile, and the cursor is reset to Arrow in each finally block.
 */
using PritaFen.Classes;

using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.DZCSettings
{
    public partial class ZoneControlSignalsScreen : Page
    {
        /// <summary>
        /// Holds the application's main window cast with `as`, so it is null if that window is not
        /// a MainWindow; the handlers below use MainWindow's static members instead.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// Binds every combo box to its item list, then selects the stored values; an exception in
        /// any step is logged and leaves the page partly filled rather than failing to open.
        /// </summary>
        public ZoneControlSignalsScreen()
        {
            try
            {
                InitializeComponent();

                // The wait cursor set here is restored in the finally block even when binding or
                // loading throws.
                Mouse.OverrideCursor = Cursors.Wait;
                // Save and the load methods treat a box's SelectedIndex as the numeric value of
                // Control_Signal_Source_e, so each source list's order must line up with that
                // enum's values.
                slugControl.ItemsSource = IntantiateDZCSignals.zoneControlSignalValuesSC;
                // All seven polarity boxes share the same InvertedType collection, and their
                // SelectedIndex is cast to and from Inverted_Type_e in the same way.
                slugControlInversion.ItemsSource = IntantiateDZCSignals.InvertedType;
                zoneStop.ItemsSource = IntantiateDZCSignals.zoneControlSignalValuesAI;
                zoneStopInversion.ItemsSource = IntantiateDZCSignals.InvertedType;
                zoneKill.ItemsSource = IntantiateDZCSignals.zoneControlSignalValuesZK;
                zoneKillInversion.ItemsSource = IntantiateDZCSignals.InvertedType;
                directional.ItemsSource = IntantiateDZCSignals.zoneControlSignalValuesD;
                directionalInversion.ItemsSource = IntantiateDZCSignals.InvertedType;
                transducerChannel.ItemsSource = IntantiateDZCSignals.zoneControlSignalValuesTC;
                transducerChannelInversion.ItemsSource = IntantiateDZCSignals.InvertedType;
                logicBlock.ItemsSource = IntantiateDZCSignals.zoneControlSignalValuesLB;
                logicBlockInversion.ItemsSource = IntantiateDZCSignals.InvertedType;
                wakeUp.ItemsSource = IntantiateDZCSignals.zoneControlSignalValuesX;
                wakeUpInversion.ItemsSource = IntantiateDZCSignals.InvertedType;

                // The connection state picks which of the two configuration objects supplies the
                // initial selections.
                if (ZoneController.ControllerConnected)
                {
                    SetConnectedIndexes();
                }
                else
                {
                    SetOfflineIndexes();
                }
            }
            catch (Exception exception)
            {
                // The log entry records only the page's type name and the exception message.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, this.GetType().Name, " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Discards unsaved edits by reselecting the values held in the in-memory configuration
        /// object for the current connection state; it does not read anything from the zone.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    SetConnectedIndexes();
                }
                else
                {
                    SetOfflineIndexes();
                }
            }

            catch (Exception execption)
            {
                // The logged location combines the handler name with the page type, for example
                // "Cancel_Click - ZoneControlSignalsScreen".
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click" + " - " + this.GetType().Name, " ", execption.Message, DateTime.Now.ToString());
            }

            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// Writes the current selections into the configuration object that matches the connection
        /// state; a connected zone gets at most one write per click.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Save stays disabled while the handler runs and is re-enabled in finally,
                // including after an exception.
                this.Save.IsEnabled = false;
                // Becomes true as soon as any source/polarity pair differs from the stored
                // configuration; it decides between writing to the zone and the "already saved"
                // warning.
                bool configChanged = false;

                if (ZoneController.ControllerConnected)
                {

                    // Each signal is compared as a pair, and a difference in either member
                    // rewrites both; e.g. stored source 2 and polarity 0 against selected source 2
                    // and polarity 1 differ in polarity, so both fields are assigned and
                    // configChanged becomes true.
                    if ((int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Slug_Mode_Source != slugControl.SelectedIndex ||
                        (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Slug_Mode_Polarity != slugControlInversion.SelectedIndex)
                    {
                        // The shared configuration object is changed in memory before the write,
                        // so these assignments stay in place unless the write fails and the object
                        // is read back.
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Slug_Mode_Source = (Control_Signal_Source_e)slugControl.SelectedIndex;
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Slug_Mode_Polarity = (Inverted_Type_e)slugControlInversion.SelectedIndex;
                        configChanged = true;
                    }
                    // Same pairwise check and update as above, for the zone stop pair.
                    if ((int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Stop_Source != zoneStop.SelectedIndex ||
                        (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Stop_Polarity != zoneStopInversion.SelectedIndex)
                    {
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Stop_Source = (Control_Signal_Source_e)zoneStop.SelectedIndex;
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Stop_Polarity = (Inverted_Type_e)zoneStopInversion.SelectedIndex;
                        configChanged = true;
                    }
                    // Same pairwise check and update, for the zone kill pair.
                    if ((int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Source != zoneKill.SelectedIndex ||
                        (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Polarity != zoneKillInversion.SelectedIndex)
                    {
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Source = (Control_Signal_Source_e)zoneKill.SelectedIndex;
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Polarity = (Inverted_Type_e)zoneKillInversion.SelectedIndex;
                        configChanged = true;
                    }
                    // Same pairwise check and update, for the direction pair.
                    if ((int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Direction_Source != directional.SelectedIndex ||
                        (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Direction_Polarity != directionalInversion.SelectedIndex)
                    {
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Direction_Source = (Control_Signal_Source_e)directional.SelectedIndex;
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Direction_Polarity = (Inverted_Type_e)directionalInversion.SelectedIndex;
                        configChanged = true;
                    }
                    // Same pairwise check and update, for the transducer channel pair; the source
                    // field is spelled ChB and the polarity field Chb.
                    if ((int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Xdcr_ChB_Source != transducerChannel.SelectedIndex ||
                        (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Xdcr_Chb_Polarity != transducerChannelInversion.SelectedIndex)
                    {
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Xdcr_ChB_Source = (Control_Signal_Source_e)transducerChannel.SelectedIndex;
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Xdcr_Chb_Polarity = (Inverted_Type_e)transducerChannelInversion.SelectedIndex;
                        configChanged = true;
                    }
                    // Same pairwise check and update, for the logic block pair.
                    if ((int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Logic_Block_Source != logicBlock.SelectedIndex ||
                        (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Logic_Block_Polarity != logicBlockInversion.SelectedIndex)
                    {
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Logic_Block_Source = (Control_Signal_Source_e)logicBlock.SelectedIndex;
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Logic_Block_Polarity = (Inverted_Type_e)logicBlockInversion.SelectedIndex;
                        configChanged = true;
                    }
                    // Same pairwise check and update, for the wake-up pair.
                    if ((int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Wake_Up_Source != wakeUp.SelectedIndex ||
                        (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Wake_Up_Polarity != wakeUpInversion.SelectedIndex)
                    {
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Wake_Up_Source = (Control_Signal_Source_e)wakeUp.SelectedIndex;
                        MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Wake_Up_Polarity = (Inverted_Type_e)wakeUpInversion.SelectedIndex;
                        configChanged = true;
                    }

                    // Every changed pair goes out in one WriteConfigurationsToZone call, passing
                    // the whole object by ref together with the channel, zone address and
                    // controller id from MainWindow.
                    if (configChanged)
                    {
                        //write config
                        if (MainWindow.dualZoneController.WriteConfigurationsToZone(
                            MainWindow.channel,
                            MainWindow.systemMap.ConnectedZoneAddress,
                            ref MainWindow.dualZoneController.Module_Configuration_Object,
                            MainWindow.systemMap.ConnectedDZCId))
                        {
                            //success
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                        }

                        else
                        {
                            //fail, revert
                            System.Threading.Thread.Sleep(0);
                            // After a failed write, the configuration is read back from the zone
                            // into the same object, replacing the in-memory edits made above; the
                            // combo boxes keep showing the user's choices.
                            MainWindow.dualZoneController.ReadConfigurationsFromZone(
                            MainWindow.channel,
                            MainWindow.systemMap.ConnectedZoneAddress,
                            ref MainWindow.dualZoneController.Module_Configuration_Object,
                            MainWindow.systemMap.ConnectedDZCId);
                            // The error toast is shown after the read-back call, whatever that
                            // call returns.
                            MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                        }
                    }

                    // Reached both after a write attempt and on its own; only when nothing
                    // differed does it show the warning, so at most one toast is shown per
                    // connected save.
                    if (!configChanged)
                    {
                        // No write is attempted in this case.
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected values are already saved");
                    }
                }
                else
                {
                    // Offline, there is no comparison and nothing is sent anywhere: all seven
                    // sources are copied from the boxes into the offline object.
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Slug_Mode_Source = (Control_Signal_Source_e)slugControl.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Stop_Source = (Control_Signal_Source_e)zoneStop.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Kill_Source = (Control_Signal_Source_e)zoneKill.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Direction_Source = (Control_Signal_Source_e)directional.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Xdcr_ChB_Source = (Control_Signal_Source_e)transducerChannel.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Logic_Block_Source = (Control_Signal_Source_e)logicBlock.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Wake_Up_Source = (Control_Signal_Source_e)wakeUp.SelectedIndex;

                    // All seven polarities are copied the same way, including those whose boxes
                    // are disabled because their source index is 0.
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Slug_Mode_Polarity = (Inverted_Type_e)slugControlInversion.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Stop_Polarity = (Inverted_Type_e)zoneStopInversion.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Kill_Polarity = (Inverted_Type_e)zoneKillInversion.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Direction_Polarity = (Inverted_Type_e)directionalInversion.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Xdcr_Chb_Polarity = (Inverted_Type_e)transducerChannelInversion.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Logic_Block_Polarity = (Inverted_Type_e)logicBlockInversion.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Wake_Up_Polarity = (Inverted_Type_e)wakeUpInversion.SelectedIndex;

                    // The success toast is shown unconditionally once the fourteen assignments
                    // complete.
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }

            }

            catch (Exception execption)
            {
                // An exception here skips the toasts; the finally block still re-enables Save and
                // restores the cursor.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click" + " - " + this.GetType().Name, " ", execption.Message, DateTime.Now.ToString());
            }
            finally
            {
                this.Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Keeps a polarity box consistent with its source box when the user changes the source.
        /// The IsLoaded test skips selection changes raised before the page has loaded, such as
        /// those from the constructor's initial selection; CheckForPolarity handles that case
        /// instead.
        /// </summary>
        private void ZoneControlSignal_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if ((sender as ComboBox).IsLoaded)
            {
                // The sender is taken as the source box; its partner is found by name rather than
                // by a stored reference.
                var nonInvertedComboBox = sender as ComboBox;

                // Only direct children of zoneControlSignalsGrid are searched. A source box named
                // "zoneStop" matches the child named "zoneStopInversion", and a sender with no
                // such partner leaves everything unchanged.
                foreach (var element in this.zoneControlSignalsGrid.Children)
                {
                    var invertedComboBox = element as ComboBox;
                    if (invertedComboBox != null && nonInvertedComboBox.Name + "Inversion" == invertedComboBox.Name)
                    {
                        // Source index 0 forces the polarity back to index 0 and locks it, so a
                        // later Save stores polarity 0 for that signal.
                        if (nonInvertedComboBox.SelectedIndex == 0)
                        {
                            invertedComboBox.SelectedIndex = 0;
                            invertedComboBox.Foreground = new SolidColorBrush(Colors.Gray);
                            invertedComboBox.IsEnabled = false;
                        }
                        else
                        {
                            // Any other source re-enables the polarity box but keeps its current
                            // selection rather than resetting it.
                            invertedComboBox.Foreground = new SolidColorBrush(Colors.Black);
                            invertedComboBox.IsEnabled = true;
                        }
                        // Stops at the first match, since each source box has at most one partner
                        // with that name.
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Selects the connected configuration's values in all fourteen boxes by casting each enum
        /// field to an index, sources first and polarities second. An enum value with no item at
        /// that position leaves the box without a valid selection.
        /// </summary>
        private void SetConnectedIndexes()
        {
            slugControl.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Slug_Mode_Source;
            zoneStop.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Stop_Source;
            zoneKill.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Source;
            directional.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Direction_Source;
            transducerChannel.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Xdcr_ChB_Source;
            logicBlock.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Logic_Block_Source;
            wakeUp.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Wake_Up_Source;

            slugControlInversion.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Slug_Mode_Polarity;
            zoneStopInversion.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Stop_Polarity;
            zoneKillInversion.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Polarity;
            directionalInversion.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Direction_Polarity;
            transducerChannelInversion.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Xdcr_Chb_Polarity;
            logicBlockInversion.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Logic_Block_Polarity;
            wakeUpInversion.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Wake_Up_Polarity;
            // Needed because selection changes made before the page loads are ignored by
            // ZoneControlSignal_SelectionChanged, so the locked state must be applied directly
            // here.
            CheckForPolarity();
        }

        /// <summary>
        /// Offline counterpart of SetConnectedIndexes, reading the same fields from
        /// Offline_Module_Configuration_Object in the same order.
        /// </summary>
        private void SetOfflineIndexes()
        {
            slugControl.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Slug_Mode_Source;
            zoneStop.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Stop_Source;
            zoneKill.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Kill_Source;
            directional.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Direction_Source;
            transducerChannel.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Xdcr_ChB_Source;
            logicBlock.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Logic_Block_Source;
            wakeUp.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Wake_Up_Source;

            slugControlInversion.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Slug_Mode_Polarity;
            zoneStopInversion.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Stop_Polarity;
            zoneKillInversion.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Kill_Polarity;
            directionalInversion.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Direction_Polarity;
            transducerChannelInversion.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Xdcr_Chb_Polarity;
            logicBlockInversion.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Logic_Block_Polarity;
            wakeUpInversion.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Wake_Up_Polarity;
            // Applies the same greying rules as in the connected case to the offline values.
            CheckForPolarity();
        }

        /// <summary>
        /// Disables and greys each polarity box whose source box is at index 0. It never re-enables
        /// a box and never changes a polarity selection: a stored polarity of 1 with source 0 stays
        /// visible but locked. Re-enabling is left to ZoneControlSignal_SelectionChanged.
        /// </summary>
        private void CheckForPolarity()
        {
            // Each of the seven checks is independent, so any number of polarity boxes can end up
            // locked.
            if (slugControl.SelectedIndex == 0)
            {
                slugControlInversion.IsEnabled = false;
                slugControlInversion.Foreground = new SolidColorBrush(Colors.Gray);
            }
            if (zoneStop.SelectedIndex == 0)
            {
                zoneStopInversion.IsEnabled = false;
                zoneStopInversion.Foreground = new SolidColorBrush(Colors.Gray);
            }
            if (zoneKill.SelectedIndex == 0)
            {
                zoneKillInversion.IsEnabled = false;
                zoneKillInversion.Foreground = new SolidColorBrush(Colors.Gray);
            }
            if (directional.SelectedIndex == 0)
            {
                directionalInversion.IsEnabled = false;
                directionalInversion.Foreground = new SolidColorBrush(Colors.Gray);
            }
            if (transducerChannel.SelectedIndex == 0)
            {
                transducerChannelInversion.IsEnabled = false;
                transducerChannelInversion.Foreground = new SolidColorBrush(Colors.Gray);
            }
            if (logicBlock.SelectedIndex == 0)
            {
                logicBlockInversion.IsEnabled = false;
                logicBlockInversion.Foreground = new SolidColorBrush(Colors.Gray);
            }
            if (wakeUp.SelectedIndex == 0)
            {
                wakeUpInversion.IsEnabled = false;
                wakeUpInversion.Foreground = new SolidColorBrush(Colors.Gray);
            }
        }
    }
}
