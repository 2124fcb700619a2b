/*
 * Lets the user pick one of five auxiliary input modes (values 0 to 4) and save it, either to the
 * connected zone controller or to the offline configuration. When a controller is connected, the
 * pending choice is kept in MainWindow.EditController and compared with
 * MainWindow.MyZoneController, which holds the controller's values. When offline, the choice is
 * kept in the static offlineValue until Save copies it into MainWindow.OfflineController.
 * AssignValues redraws the check boxes, labels and Next/Save buttons from a mode number, and each
 * check box handler redraws them by hand and records its mode. Mode 0 is not saved from this page:
 * it shows Next, which opens the zone stop page that saves the mode together with its polarity.
 */
using System;
using PritaFen.Classes;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;

namespace PritaFen.Screens.Configuraion
{
    public partial class AuxiliaryInputModeScreen : Page
    {
        /// <summary>
        /// Pending mode while offline. Because it is static, every instance of this page shares it,
        /// so the constructor and Cancel_Click reload it from OfflineController before it is used.
        /// </summary>
        private static int offlineValue;
        /// <summary>
        /// Main window cast with "as", so it is null if the application's main window is of another
        /// type; Save_Click uses it only to refresh UserControlFrame.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public AuxiliaryInputModeScreen()
        {
            try
            {
                InitializeComponent();
                // The wait cursor covers the configuration read, and the finally block restores
                // the arrow even if the read throws.
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    // Editing starts from the controller's own value, so Save_Click sees no
                    // difference until the user clicks a different box.
                    MainWindow.EditController.Configuration.AuxInMode = MainWindow.MyZoneController.Configuration.AuxInMode;
                    AssignValues(MainWindow.MyZoneController.Configuration.AuxInMode);
                }
                else
                {
                    // Offline, the pending value starts from the stored offline configuration.
                    offlineValue = MainWindow.OfflineController.Configuration.AuxInMode;
                    AssignValues(offlineValue);
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AuxiliaryInputModeScreen", " ", e1.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Each of the five blocks tests one value: the matching box becomes bold and checked with
        /// its label shown, and every other box becomes normal and unchecked with its label hidden.
        /// Only the matching block sets next and Save, so for a value outside 0 to 4 all boxes are
        /// cleared and the buttons keep their previous visibility. Example: auxInputMode 2 checks
        /// zone wake up, hides next and shows Save.
        /// </summary>
        private void AssignValues(int auxInputMode)
        {
            try
            {
                //Zone Stop
                if (auxInputMode == 0)
                {
                    // Zone stop still needs a polarity, so Next to the follow-up page takes the
                    // place of Save.
                    next.Visibility = Visibility.Visible;
                    Save.Visibility = Visibility.Hidden;
                    zoneStopCheckBox.FontWeight = FontWeights.Bold;
                    zoneStopCheckBox.IsChecked = true;
                    zoneStopLabel.Visibility = Visibility.Visible;
                }
                else
                {
                    zoneStopCheckBox.FontWeight = FontWeights.Normal;
                    zoneStopCheckBox.IsChecked = false;
                    zoneStopLabel.Visibility = Visibility.Hidden;
                }

                //Slug Input
                if (auxInputMode == 1)
                {
                    // Modes 1 to 4 need nothing more, so they save straight from this page.
                    next.Visibility = Visibility.Hidden;
                    Save.Visibility = Visibility.Visible;
                    slugInputCheckBox.FontWeight = FontWeights.Bold;
                    slugInputCheckBox.IsChecked = true;
                    slugInputLabel.Visibility = Visibility.Visible;
                }
                else
                {
                    slugInputCheckBox.FontWeight = FontWeights.Normal;
                    slugInputCheckBox.IsChecked = false;
                    slugInputLabel.Visibility = Visibility.Hidden;
                }

                //Zone Wake Up
                if (auxInputMode == 2)
                {
                    next.Visibility = Visibility.Hidden;
                    Save.Visibility = Visibility.Visible;
                    zoneWakeUpCheckBox.FontWeight = FontWeights.Bold;
                    zoneWakeUpCheckBox.IsChecked = true;
                    zoneWakeUpLabel.Visibility = Visibility.Visible;
                }
                else
                {
                    zoneWakeUpCheckBox.FontWeight = FontWeights.Normal;
                    zoneWakeUpCheckBox.IsChecked = false;
                    zoneWakeUpLabel.Visibility = Visibility.Hidden;
                }

                //Logic Only Input
                if (auxInputMode == 3)
                {
                    next.Visibility = Visibility.Hidden;
                    Save.Visibility = Visibility.Visible;
                    logicOnlyInputCheckBox.FontWeight = FontWeights.Bold;
                    logicOnlyInputCheckBox.IsChecked = true;
                    logicOnlyInputLabel.Visibility = Visibility.Visible;
                }
                else
                {
                    logicOnlyInputCheckBox.FontWeight = FontWeights.Normal;
                    logicOnlyInputCheckBox.IsChecked = false;
                    logicOnlyInputLabel.Visibility = Visibility.Hidden;
                }

                //Direction of Flow
                if (auxInputMode == 4)
                {
                    next.Visibility = Visibility.Hidden;
                    Save.Visibility = Visibility.Visible;
                    directionOfFlowCheckBox.FontWeight = FontWeights.Bold;
                    directionOfFlowCheckBox.IsChecked = true;
                    directionOfFlowLabel.Visibility = Visibility.Visible;
                }
                else
                {
                    directionOfFlowCheckBox.FontWeight = FontWeights.Normal;
                    directionOfFlowCheckBox.IsChecked = false;
                    directionOfFlowLabel.Visibility = Visibility.Hidden;
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - AuxiliaryInputModeScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }

        #region Form Events
        /// <summary>
        /// The check boxes act like radio buttons: the clicked box is forced checked, so clicking
        /// an already checked box does not clear it, and the other four are cleared. Font weight is
        /// left as it is and only changes in AssignValues.
        /// </summary>
        private void ZoneStopCheckBox_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                zoneStopCheckBox.IsChecked = true;
                slugInputCheckBox.IsChecked = false;
                zoneWakeUpCheckBox.IsChecked = false;
                logicOnlyInputCheckBox.IsChecked = false;
                directionOfFlowCheckBox.IsChecked = false;
                zoneStopLabel.Visibility = Visibility.Visible;
                slugInputLabel.Visibility = Visibility.Hidden;
                zoneWakeUpLabel.Visibility = Visibility.Hidden;
                logicOnlyInputLabel.Visibility = Visibility.Hidden;
                directionOfFlowLabel.Visibility = Visibility.Hidden;
                next.Visibility = Visibility.Visible;
                Save.Visibility = Visibility.Hidden;
                // The choice is only recorded here, in EditController when connected or in
                // offlineValue when offline; nothing is written until Save_Click.
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.AuxInMode = 0;
                }
                else
                {
                    offlineValue = 0;
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneStopCheckBox_Click - AuxiliaryInputModeScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Same pattern as ZoneStopCheckBox_Click for mode 1, but it shows Save and hides next.
        /// </summary>
        private void SlugInputCheckBox_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                zoneStopCheckBox.IsChecked = false;
                slugInputCheckBox.IsChecked = true;
                zoneWakeUpCheckBox.IsChecked = false;
                logicOnlyInputCheckBox.IsChecked = false;
                directionOfFlowCheckBox.IsChecked = false;
                zoneStopLabel.Visibility = Visibility.Hidden;
                slugInputLabel.Visibility = Visibility.Visible;
                zoneWakeUpLabel.Visibility = Visibility.Hidden;
                logicOnlyInputLabel.Visibility = Visibility.Hidden;
                directionOfFlowLabel.Visibility = Visibility.Hidden;
                next.Visibility = Visibility.Hidden;
                Save.Visibility = Visibility.Visible;
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.AuxInMode = 1;
                }
                else
                {
                    offlineValue = 1;
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SlugInputCheckBox_Click - AuxiliaryInputModeScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Same pattern for mode 2, showing Save instead of next.
        /// </summary>
        private void ZoneWakeUpCheckBox_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                zoneStopCheckBox.IsChecked = false;
                slugInputCheckBox.IsChecked = false;
                zoneWakeUpCheckBox.IsChecked = true;
                logicOnlyInputCheckBox.IsChecked = false;
                directionOfFlowCheckBox.IsChecked = false;
                zoneStopLabel.Visibility = Visibility.Hidden;
                slugInputLabel.Visibility = Visibility.Hidden;
                zoneWakeUpLabel.Visibility = Visibility.Visible;
                logicOnlyInputLabel.Visibility = Visibility.Hidden;
                directionOfFlowLabel.Visibility = Visibility.Hidden;
                next.Visibility = Visibility.Hidden;
                Save.Visibility = Visibility.Visible;
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.AuxInMode = 2;
                }
                else
                {
                    offlineValue = 2;
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneWakeUpCheckBox_Click - AuxiliaryInputModeScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Same pattern for mode 3, showing Save instead of next.
        /// </summary>
        private void LogicOnlyInputCheckBox_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                zoneStopCheckBox.IsChecked = false;
                slugInputCheckBox.IsChecked = false;
                zoneWakeUpCheckBox.IsChecked = false;
                logicOnlyInputCheckBox.IsChecked = true;
                directionOfFlowCheckBox.IsChecked = false;
                zoneStopLabel.Visibility = Visibility.Hidden;
                slugInputLabel.Visibility = Visibility.Hidden;
                zoneWakeUpLabel.Visibility = Visibility.Hidden;
                logicOnlyInputLabel.Visibility = Visibility.Visible;
                directionOfFlowLabel.Visibility = Visibility.Hidden;
                next.Visibility = Visibility.Hidden;
                Save.Visibility = Visibility.Visible;
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.AuxInMode = 3;
                }
                else
                {
                    offlineValue = 3;
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LogicOnlyInputCheckBox_Click - AuxiliaryInputModeScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Same pattern for mode 4, showing Save instead of next.
        /// </summary>
        private void DirectionOfFlowCheckBox_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                zoneStopCheckBox.IsChecked = false;
                slugInputCheckBox.IsChecked = false;
                zoneWakeUpCheckBox.IsChecked = false;
                logicOnlyInputCheckBox.IsChecked = false;
                directionOfFlowCheckBox.IsChecked = true;
                zoneStopLabel.Visibility = Visibility.Hidden;
                slugInputLabel.Visibility = Visibility.Hidden;
                zoneWakeUpLabel.Visibility = Visibility.Hidden;
                logicOnlyInputLabel.Visibility = Visibility.Hidden;
                directionOfFlowLabel.Visibility = Visibility.Visible;
                next.Visibility = Visibility.Hidden;
                Save.Visibility = Visibility.Visible;
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.AuxInMode = 4;
                }
                else
                {
                    offlineValue = 4;
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "DirectionOfFlowCheckBox_Click - AuxiliaryInputModeScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region Form Buttons
        /// <summary>
        /// Throws away the pending choice by reloading it from the controller values or the offline
        /// configuration and redrawing. The button is disabled while this runs and re-enabled in
        /// finally.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    // Resetting EditController matters because Save_Click compares it with
                    // MyZoneController.
                    MainWindow.EditController.Configuration.AuxInMode = MainWindow.MyZoneController.Configuration.AuxInMode;
                    AssignValues(MainWindow.MyZoneController.Configuration.AuxInMode);
                }
                else
                {
                    offlineValue = MainWindow.OfflineController.Configuration.AuxInMode;
                    AssignValues(MainWindow.OfflineController.Configuration.AuxInMode);
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - AuxiliaryInputModeScreen", " ", e1.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Saves a mode from 1 to 4. While connected it writes to the controller only if the value
        /// changed; offline it stores the value in OfflineController.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                // IsChecked is a nullable bool, so this branch runs only when zone stop is
                // definitely unchecked. Zone stop is saved from the follow-up page together with
                // its polarity.
                if (zoneStopCheckBox.IsChecked == false)
                {
                    if (ZoneController.ControllerConnected)
                    {
                        // The write happens only when the pending mode differs from the
                        // controller's value. Example: controller at 1 and pending 3 writes 3;
                        // both at 3 only shows the warning.
                        if (MainWindow.MyZoneController.Configuration.AuxInMode != MainWindow.EditController.Configuration.AuxInMode)
                        {
                            if (MainWindow.writeToController.WriteAuxiliaryInputMode(MainWindow.EditController.Configuration.AuxInMode))
                            {
                                // After a successful write, the page is redrawn from
                                // MyZoneController's value, not from the pending one.
                                AssignValues(MainWindow.MyZoneController.Configuration.AuxInMode);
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
                        // Offline there is no comparison, and the pending value is always copied
                        // in and reported as saved.
                        MainWindow.OfflineController.Configuration.AuxInMode = offlineValue;
                        AssignValues(MainWindow.OfflineController.Configuration.AuxInMode);
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }
                    // The frame refresh follows either save path but is skipped when zone stop is
                    // checked.
                    mainWindow.UserControlFrame.Refresh();
                }
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - AuxiliaryInputModeScreen", " ", e1.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Next_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // A new zone stop page is built on each click, so its constructor reloads the
                // polarity before it is shown.
                AuxiliaryInputModeZoneStopScreen auxiliaryInputModeZoneStopScreen = new AuxiliaryInputModeZoneStopScreen();
                NavigationService.Navigate(auxiliaryInputModeZoneStopScreen);
            }
            catch (Exception e1)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Next_Click - AuxiliaryInputModeScreen", " ", e1.Message, DateTime.Now.ToString());
            }
        }
        #endregion
    }
}
