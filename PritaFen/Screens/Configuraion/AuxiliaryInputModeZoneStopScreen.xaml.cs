/*
 * Second step for the zone stop auxiliary input mode: the user picks the zone stop polarity in a
 * two-entry combo box and saves it together with the mode. The constructor loads the polarity from
 * the controller or the offline configuration, and AssignValues turns it into the selected index.
 * The two *_Checked handlers record a polarity in EditController when connected or in the static
 * offlineValue when offline. Save_Click first runs the handler that matches the combo box, then
 * writes both values to the controller or copies them into OfflineController. Back returns to a
 * new mode selection page.
 */
using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;

namespace PritaFen.Screens.Configuraion
{
    public partial class AuxiliaryInputModeZoneStopScreen : Page
    {
        /// <summary>
        /// Not assigned anywhere in this class, so it stays 0, the zone stop value from the mode
        /// page, and Save_Click saves it as the mode.
        /// </summary>
        private static int auxInputMode = 0;
        /// <summary>
        /// Polarity read at construction; it is only passed to AssignValues.
        /// </summary>
        private static int zoneStopMode = 0;
        private static int offlineValue = 0;
        /// <summary>
        /// The order fixes the mapping: index 0 is polarity 0 (active to stop) and index 1 is
        /// polarity 1 (active to run).
        /// </summary>
        static string[] stopState = { "Active to Stop (default)", "Active to Run (\"failsafe\")" };
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public AuxiliaryInputModeZoneStopScreen()
        {
            try
            {
                InitializeComponent();
                // Items are bound before AssignValues so that setting SelectedIndex has entries to
                // select.
                zoneStopState.ItemsSource = stopState;
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    zoneStopMode = MainWindow.MyZoneController.Configuration.ZoneStopPolarity;
                }
                else
                {
                    zoneStopMode = MainWindow.OfflineController.Configuration.ZoneStopPolarity;
                }
                AssignValues(zoneStopMode);
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AuxiliaryInputModeZoneStopScreen", " ", e1.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Only 0 and 1 change the selection; any other value leaves the combo box as it was, for
        /// example unselected at -1.
        /// </summary>
        private void AssignValues(int zonePolarity)
        {
            try
            {
                if (zonePolarity == 0)
                {
                    zoneStopState.SelectedIndex = 0;
                }
                else if (zonePolarity == 1)
                {
                    zoneStopState.SelectedIndex = 1;
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - AuxiliaryInputModeZoneStopScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }

        #region Form Events
        private void Back_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                NavigationService.Navigate(new AuxiliaryInputModeScreen());
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Back_Click - AuxiliaryInputModeZoneStopScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Sets the combo box to index 0 and records polarity 0. Save_Click also calls it directly
        /// to bring the pending value in line with the selection.
        /// </summary>
        private void ActiveToStopCheck_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                zoneStopState.SelectedIndex = 0;
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.ZoneStopPolarity = 0;
                }
                else
                {
                    offlineValue = 0;
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ActiveToStopCheck_Checked - AuxiliaryInputModeZoneStopScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Same as ActiveToStopCheck_Checked, but for index 1 and polarity 1.
        /// </summary>
        private void ActiveToRunCheck_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                zoneStopState.SelectedIndex = 1;
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.ZoneStopPolarity = 1;
                }
                else
                {
                    offlineValue = 1;
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ActiveToRunCheck_Checked - AuxiliaryInputModeZoneStopScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region Form Buttons
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                // SelectedIndex is -1 when nothing is selected, which leads to the warning below.
                if (zoneStopState.SelectedIndex == 0 || zoneStopState.SelectedIndex == 1)
                {
                    if (zoneStopState.SelectedIndex == 0)
                    {
                        ActiveToStopCheck_Checked(sender, e);
                    }
                    else if (zoneStopState.SelectedIndex == 1)
                    {
                        ActiveToRunCheck_Checked(sender, e);
                    }
                    if (ZoneController.ControllerConnected)
                    {
                        // A write is needed if either the mode or the polarity differs. Example:
                        // controller in mode 1 with polarity 0, user chose zone stop then active
                        // to stop; EditController's mode is 0 from the mode page, so both values
                        // are written even though the polarity matches.
                        if (MainWindow.EditController.Configuration.AuxInMode != MainWindow.MyZoneController.Configuration.AuxInMode ||
                            MainWindow.EditController.Configuration.ZoneStopPolarity != MainWindow.MyZoneController.Configuration.ZoneStopPolarity)
                        {
                            // Sends the fixed mode 0 with the pending polarity in one call.
                            if (MainWindow.writeToController.WriteAuxiliaryInputMode(auxInputMode, MainWindow.EditController.Configuration.ZoneStopPolarity))
                            {
                                AssignValues(MainWindow.MyZoneController.Configuration.ZoneStopPolarity);
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                    }
                    else
                    {
                        // Offline, the mode and polarity are stored together without comparing
                        // them to the previous values.
                        MainWindow.OfflineController.Configuration.AuxInMode = auxInputMode;
                        MainWindow.OfflineController.Configuration.ZoneStopPolarity = offlineValue;
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select one of the values");
                }
                // The refresh also runs after the "Please select" warning.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - AuxiliaryInputModeZoneStopScreen", " ", e1.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// When connected, resets the pending polarity and redraws. When offline, only redraws;
        /// offlineValue is set again from the combo box by the next Save_Click.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Cancel.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.ZoneStopPolarity = MainWindow.MyZoneController.Configuration.ZoneStopPolarity;
                    AssignValues(MainWindow.MyZoneController.Configuration.ZoneStopPolarity);
                }
                else
                {
                    AssignValues(MainWindow.OfflineController.Configuration.ZoneStopPolarity);
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - AuxiliaryInputModeZoneStopScreen", " ", e1.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion
    }
}
