/*
 * Lets the user pick one of four auxiliary output modes, numbered 0 to 3, shown as four checkboxes
 * that the click handlers keep mutually exclusive. When a controller is connected, a choice is
 * staged in MainWindow.EditController and compared with MainWindow.MyZoneController on Save.
 * Offline, it is staged in the static offlineValue and copied into MainWindow.OfflineController on
 * Save. AssignValues redraws the boxes from a stored mode, and the constructor, Cancel_Click and
 * Save_Click call it after each reload or write. Mode 2 finishes on this page with Save. The other
 * modes show Next, which opens AuxiliaryOutputModeScreen2 to set a polarity, and that page reads
 * the staged mode from EditController or offlineValue.
 */
using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Auxiliary Output Mode Screen
    /// </summary>
    public partial class AuxiliaryOutputModeScreen : Page
    {
        /// <summary>
        /// Instance reference used only by Save_Click to refresh UserControlFrame; the as cast
        /// leaves it null if the application's main window is not a MainWindow, and the Refresh
        /// call then throws into Save_Click's catch.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// Mode staged while offline, static so that AuxiliaryOutputModeScreen2 can read it and so
        /// that it outlives this page instance. Each time the constructor runs offline it resets
        /// this value from OfflineController, so coming back here through Back drops an offline
        /// choice that was not saved.
        /// </summary>
        public static int offlineValue = 0;

        /// <summary>
        /// Loads the stored mode and draws it. The wait cursor is set after InitializeComponent,
        /// and the finally block restores the arrow even when loading throws; any exception is only
        /// logged, so the page may show with its boxes as the XAML declares them.
        /// </summary>
        public AuxiliaryOutputModeScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    // When connected, the boxes show the controller's value from MyZoneController,
                    // while the click handlers stage changes in EditController. Save compares the
                    // two, so a change left unsaved on an earlier page is dropped here.
                    MainWindow.EditController.Configuration.AuxOutMode = MainWindow.MyZoneController.Configuration.AuxOutMode;
                    AssignValues(MainWindow.MyZoneController.Configuration.AuxOutMode);
                }
                else
                {
                    // Seeded from OfflineController so that Save_Click writes back the same value
                    // when the user changes nothing.
                    offlineValue = MainWindow.OfflineController.Configuration.AuxOutMode;
                    AssignValues(offlineValue);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AuxiliaryOutputModeScreen",
                   " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Assign values to the checkboxes and labels
        /// </summary>
        /// <param name="auxOutMode"></param>
        private void AssignValues(int auxOutMode)
        {
            // Redraws all four boxes from one mode: the matching box is checked, bold and has its
            // label shown, and the other three are cleared. The four tests are independent ifs, so
            // every box is set on each call. For a value outside 0 to 3, for example 7, every box
            // is cleared and Save and Next keep whatever visibility they already had.
            try
            {
                if (auxOutMode == 0)
                {
                    photoEyeCheckBox.FontWeight = FontWeights.Bold;
                    photoEyeCheckBox.IsChecked = true;
                    photoEyeLabel.Visibility = Visibility.Visible;

                    // Only mode 2 ends on this page; modes 0, 1 and 3 continue to the second
                    // screen through Next.
                    Save.Visibility = Visibility.Collapsed;
                    next.Visibility = Visibility.Visible;
                }
                else
                {
                    photoEyeCheckBox.FontWeight = FontWeights.Normal;
                    photoEyeCheckBox.IsChecked = false;
                    photoEyeLabel.Visibility = Visibility.Collapsed;
                }

                if (auxOutMode == 1)
                {
                    zoneBlockedStoppedCheckBox.FontWeight = FontWeights.Bold;
                    zoneBlockedStoppedCheckBox.IsChecked = true;
                    zoneBlockedStoppedLabel.Visibility = Visibility.Visible;

                    Save.Visibility = Visibility.Collapsed;
                    next.Visibility = Visibility.Visible;
                }
                else
                {
                    zoneBlockedStoppedCheckBox.FontWeight = FontWeights.Normal;
                    zoneBlockedStoppedCheckBox.IsChecked = false;
                    zoneBlockedStoppedLabel.Visibility = Visibility.Collapsed;
                }

                if (auxOutMode == 2)
                {
                    directionalModeCheckBox.FontWeight = FontWeights.Bold;
                    directionalModeCheckBox.IsChecked = true;
                    directionalModeLabel.Visibility = Visibility.Visible;

                    // Directional mode is saved from this page, so Save replaces Next.
                    Save.Visibility = Visibility.Visible;
                    next.Visibility = Visibility.Collapsed;
                }
                else
                {
                    directionalModeCheckBox.FontWeight = FontWeights.Normal;
                    directionalModeCheckBox.IsChecked = false;
                    directionalModeLabel.Visibility = Visibility.Collapsed;
                }

                if (auxOutMode == 3)
                {
                    configLogicOutputCheckBox.FontWeight = FontWeights.Bold;
                    configLogicOutputCheckBox.IsChecked = true;
                    configLogicOutputLabel.Visibility = Visibility.Visible;

                    Save.Visibility = Visibility.Collapsed;
                    next.Visibility = Visibility.Visible;
                }
                else
                {
                    configLogicOutputCheckBox.FontWeight = FontWeights.Normal;
                    configLogicOutputCheckBox.IsChecked = false;
                    configLogicOutputLabel.Visibility = Visibility.Collapsed;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - AuxiliaryOutputModeScreen", " ",
                    ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Event for the click on checkbox - state 1
        /// Proceed photoeye mode
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void PhotoEyeCheckBox_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The checkboxes are not grouped, so each handler clears the other three itself.
                // WPF toggles IsChecked before Click is raised, so clicking the box that is
                // already ticked unticks it and this line ticks it again, keeping exactly one
                // selected.
                photoEyeCheckBox.IsChecked = true;
                zoneBlockedStoppedCheckBox.IsChecked = false;
                directionalModeCheckBox.IsChecked = false;
                configLogicOutputCheckBox.IsChecked = false;

                // FontWeight is not touched here, so bold still marks the mode AssignValues last
                // drew, not the one just clicked.
                photoEyeLabel.Visibility = Visibility.Visible;
                zoneBlockedStoppedLabel.Visibility = Visibility.Collapsed;
                directionalModeLabel.Visibility = Visibility.Collapsed;
                configLogicOutputLabel.Visibility = Visibility.Collapsed;

                //if conneted, assign the checkbox value to the controller object
                //if not, assign to a temp variable to be assign to the OfflineConfig
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.AuxOutMode = 0;
                }
                else
                {
                    offlineValue = 0;
                }

                // Photo eye mode still needs a polarity from the second screen, so Next is offered
                // instead of Save.
                Save.Visibility = Visibility.Collapsed;
                next.Visibility = Visibility.Visible;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "PhotoEyeCheckBox_Click - AuxiliaryOutputModeScreen", " ",
                   ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Event for the click on checkbox - state 2
        /// Proceed zoneblocked mode
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ZoneBlockedStoppedCheckBox_Click(object sender, RoutedEventArgs e)
        {
            // Same pattern as PhotoEyeCheckBox_Click, staging mode 1.
            try
            {
                photoEyeCheckBox.IsChecked = false;
                zoneBlockedStoppedCheckBox.IsChecked = true;
                directionalModeCheckBox.IsChecked = false;
                configLogicOutputCheckBox.IsChecked = false;

                photoEyeLabel.Visibility = Visibility.Collapsed;
                zoneBlockedStoppedLabel.Visibility = Visibility.Visible;
                directionalModeLabel.Visibility = Visibility.Collapsed;
                configLogicOutputLabel.Visibility = Visibility.Collapsed;

                //if conneted, assign the checkbox value to the controller object
                //if not, assign to a temp variable to be assign to the OfflineConfig
                if(ZoneController.ControllerConnected)
                {
                    // Staged only; nothing reaches the controller until a Save on this page or on
                    // AuxiliaryOutputModeScreen2.
                    MainWindow.EditController.Configuration.AuxOutMode = 1;
                }
                else
                {
                    offlineValue = 1;
                }

                Save.Visibility = Visibility.Collapsed;
                next.Visibility = Visibility.Visible;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneBlockedStoppedCheckBox_Click - AuxiliaryOutputModeScreen", " ",
                   ex.Message, DateTime.Now.ToString());
            }
        }
        
        /// <summary>
        /// Event for the click on checkbox - state 3
        /// Proceed directional mode
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void DirectionalModeCheckBox_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                photoEyeCheckBox.IsChecked = false;
                zoneBlockedStoppedCheckBox.IsChecked = false;
                directionalModeCheckBox.IsChecked = true;
                configLogicOutputCheckBox.IsChecked = false;

                photoEyeLabel.Visibility = Visibility.Collapsed;
                zoneBlockedStoppedLabel.Visibility = Visibility.Collapsed;
                directionalModeLabel.Visibility = Visibility.Visible;
                configLogicOutputLabel.Visibility = Visibility.Collapsed;

                //if conneted, assign the checkbox value to the controller object
                //if not, assign to a temp variable to be assign to the OfflineConfig
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.AuxOutMode = 2;
                }
                else
                {
                    offlineValue = 2;
                }

                // Directional mode has no polarity to choose, so this is the one selection that
                // can be saved here.
                Save.Visibility = Visibility.Visible;
                next.Visibility = Visibility.Collapsed;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "DirectionalModeCheckBox_Click - AuxiliaryOutputModeScreen", " ",
                   ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Event for the click on checkbox - state 4
        /// Proceed config logic output
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ConfigLogicOutputCheckBox_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                photoEyeCheckBox.IsChecked = false;
                zoneBlockedStoppedCheckBox.IsChecked = false;
                directionalModeCheckBox.IsChecked = false;
                configLogicOutputCheckBox.IsChecked = true;

                photoEyeLabel.Visibility = Visibility.Collapsed;
                zoneBlockedStoppedLabel.Visibility = Visibility.Collapsed;
                directionalModeLabel.Visibility = Visibility.Collapsed;
                configLogicOutputLabel.Visibility = Visibility.Visible;

                //if conneted, assign the checkbox value to the controller object
                //if not, assign to a temp variable to be assign to the OfflineConfig
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.AuxOutMode = 3;
                }
                else
                {
                    // Mode 3 goes on to AuxiliaryOutputModeScreen2, which maps it to
                    // LogicOutPolarity.
                    offlineValue = 3;
                }

                Save.Visibility = Visibility.Collapsed;
                next.Visibility = Visibility.Visible;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConfigLogicOutputCheckBox_Click - AuxiliaryOutputModeScreen", " ",
                   ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Cancel Click Event.
        /// If controller connect, assign the controller value to all values from resources folder
        /// If controller is not connected, assign from OfflineConfig
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Disabled for the duration so a second click cannot start another reload; the
                // finally block re-enables it.
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    // Drops the staged mode by copying the controller's value back into
                    // EditController before redrawing, so a later Save finds no difference.
                    MainWindow.EditController.Configuration.AuxOutMode = MainWindow.MyZoneController.Configuration.AuxOutMode;
                    AssignValues(MainWindow.MyZoneController.Configuration.AuxOutMode);
                }
                else
                {
                    // Offline, the staged value is reset from OfflineController, and the boxes are
                    // redrawn from that same stored value.
                    offlineValue = MainWindow.OfflineController.Configuration.AuxOutMode;
                    AssignValues(MainWindow.OfflineController.Configuration.AuxOutMode);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - AuxiliaryOutputModeScreen", " ",
                   ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Proceed to the second screen
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Next_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // A new page is created on each visit; its constructor reads the mode staged here
                // from EditController or offlineValue, so that staging must have happened before
                // this call.
                NavigationService.Navigate(new AuxiliaryOutputModeScreen2());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Next_Click - AuxiliaryOutputModeScreen", " ",
                   ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Save click Event
        /// If controller connect, assign the value to he controller object, then write to barrier
        /// disconnect, show toast message to inform the results
        /// If controller is not connected, assign the value to the OfflineConfig object
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Save stays disabled until the finally block, so repeated clicks cannot send a
                // second write while this one runs.
                Save.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    // Writes only when the staged mode differs from the controller's: for example,
                    // staged 2 against stored 0 writes, while 2 against 2 only shows the warning.
                    if (MainWindow.EditController.Configuration.AuxOutMode !=
                        MainWindow.MyZoneController.Configuration.AuxOutMode)
                    {
                        // This page sends the three polarity arguments as 0; polarities are set on
                        // AuxiliaryOutputModeScreen2. A false return shows the error toast and
                        // leaves the staged value in EditController.
                        if (MainWindow.writeToController.WriteAuxiliaryOutputMode(
                            MainWindow.EditController.Configuration.AuxOutMode, 0, 0, 0))
                        {
                            // After a successful write, the page is redrawn from MyZoneController
                            // rather than from EditController.
                            AssignValues(MainWindow.MyZoneController.Configuration.AuxOutMode);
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
                    // An offline save just copies the staged mode into OfflineController; no
                    // device is written.
                    MainWindow.OfflineController.Configuration.AuxOutMode = offlineValue;
                    AssignValues(MainWindow.OfflineController.Configuration.AuxOutMode);
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }
                // Runs after every branch above, including the failed write and the unchanged
                // warning, but not after an exception.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - AuxiliaryOutputModeScreen", " ",
                   ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
