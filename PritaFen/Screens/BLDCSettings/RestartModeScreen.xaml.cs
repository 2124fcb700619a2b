/*
 * Shows and edits a motor restart mode as a row of buttons, and reports motor faults from an I/O
 * status buffer. The mode is held as a position in buttonGrid.Children. AssignValues paints the
 * button at that position as selected, RestartMode_Click sets the position from the clicked
 * button, and Save_Click casts it to Motor_Restart_Mode_e and writes it to the live profile and
 * zone, or to the offline profile. Cancel_Click reloads the stored mode. CheckFault reads
 * MainWindow.ioDeviceStatus, so its callers run it only after QueryIODeviceStatus returns true,
 * and the hover handlers use buttonName and the brush colors to keep the selected button's look.
 */
using PritaFen.Classes;
using PritaFen.Windows;
using System;
using System.Collections;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.BLDCSettings
{
    /// <summary>
    /// Interaction logic for RestartModeScreen.xaml
    /// </summary>
    public partial class RestartModeScreen : Page
    {
        /// <summary>
        /// Held to call UserControlFrame.Refresh after a save or a successful restart.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Static, so one value is shared by every instance of this page. The constructor and
        /// Cancel_Click overwrite it from the profile, and RestartMode_Click overwrites it from the
        /// clicked button's position. Because Save_Click casts the position straight to the enum,
        /// the buttons must be in the same order as the enum values.
        /// </summary>
        private static int restartMode = 1;
        /// <summary>
        /// Name of the button painted as selected; the hover handlers compare against it to decide
        /// which button keeps the selected colors.
        /// </summary>
        string buttonName = string.Empty;

        public RestartModeScreen()
        {
            try
            {
                InitializeComponent();
                // The finally block puts the arrow cursor back even when loading throws.
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    // A mode of 0 skips the fault query altogether. Any other mode queries the
                    // device and calls CheckFault only if the query returns true.
                    restartMode = (int)MainWindow.bldcController.BLDC_Profile_Object.Restart_Mode;

                    // Check for motor faults to display the fault warning
                    if (restartMode != 0 && MainWindow.bldcController.QueryIODeviceStatus(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId))
                        CheckFault();
                }
                else
                {
                    // Offline, the mode comes from the offline profile and no fault check is made.
                    restartMode = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Restart_Mode;
                }

                // Besides painting the buttons, AssignValues shows or hides Restart and
                // CheckFaultBtn for the loaded mode.
                AssignValues(restartMode);
            }
            catch (Exception ex)
            {
                // Any failure, including a status buffer too short for CheckFault, is logged here
                // and the page stays in whatever state it had reached.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RestartModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        #region Check Motor Fault
        /// <summary>
        /// Display the motor fault warning created using the I/O Device Status bytes
        /// </summary>
        private bool CheckFault()
        {
            // Shared buffer, read only after QueryIODeviceStatus has returned true. Index 42 is
            // read, so it needs at least 43 bytes; otherwise the exception goes up to the caller's
            // catch.
            byte[] queryIODeviceStatusResponseData = MainWindow.ioDeviceStatus;

            byte motorFaultByteA = queryIODeviceStatusResponseData[23];
            byte motorFaultByteB = queryIODeviceStatusResponseData[24];
            byte motorFaultByteA_2 = queryIODeviceStatusResponseData[41];
            byte motorFaultByteB_2 = queryIODeviceStatusResponseData[42];

            // BitArray numbers bits from the least significant bit of the first byte: bits 0-7
            // come from index 23, 8-15 from 24, 16-23 from 41 and 24-31 from 42. So bits[6] is
            // mask 0x40 of byte 23 and bits[22] is mask 0x40 of byte 41, while bytes 24 and 42 are
            // packed but never tested.
            BitArray bits = new BitArray(new byte[] { motorFaultByteA, motorFaultByteB, motorFaultByteA_2, motorFaultByteB_2 });

            // Clear any earlier fault warning before showing the current state
            motorFaultRect.Visibility = Visibility.Hidden;
            motorFaultLblA.Visibility = Visibility.Hidden;
            motorFaultLblB.Visibility = Visibility.Hidden;
            motorFaultLblAB.Visibility = Visibility.Hidden;

            // Worked example: byte 23 = 0x40 and byte 41 = 0x00 give bits[6] true and bits[22]
            // false, so only motorFaultLblA shows. Both bytes 0x40 show motorFaultLblAB, and both
            // 0x00 leave everything hidden and return false.
            if (bits[6] || bits[22])
            {
                // The three labels overlap in one grid cell. This method hides the border and
                // labels above, then turns on only those for the current fault.
                motorFaultRect.Visibility = Visibility.Visible;

                // Determine which motor has a fault and enable the corresponding fault message
                if (bits[6] && !bits[22])
                {
                    motorFaultLblA.Visibility = Visibility.Visible;
                }
                else if (!bits[6] && bits[22])
                {
                    motorFaultLblB.Visibility = Visibility.Visible;
                }
                else
                {
                    motorFaultLblAB.Visibility = Visibility.Visible;
                }

                // True tells CheckFaultBtn_Click that a warning is on screen, so it skips the "No
                // fault detected" toast.
                return true;
            }

            return false;
        }

        /// <summary>
        /// Check Fault push button
        /// </summary>
        private void CheckFaultBtn_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Disabled while the query runs so a second click cannot start another; finally
                // re-enables it on every path.
                CheckFaultBtn.IsEnabled = false;

                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    // A failed query shows an error toast and leaves any earlier warning as it
                    // was.
                    if (MainWindow.bldcController.QueryIODeviceStatus(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId))
                    {
                        // Display fault on screen
                        if (!CheckFault())
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("No fault detected");
                    }
                    else
                        MainWindow.TOAST_NOTIFICATION.ShowError("Failed to check for fault");
                }
                else
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature.");
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CheckFaultBtn_Click - RestartModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                CheckFaultBtn.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion

        /// <summary>
        /// Assigns values and formats the buttons based on the restart mode
        /// </summary>
        private void AssignValues(int restartMode)
        {
            // i tracks the position of each child, which is compared with the mode value.
            int i = 0;
            // The foreach casts every child to Button, so buttonGrid must hold only buttons here.
            // If no position equals restartMode, every button is painted unselected and Restart
            // and CheckFaultBtn keep their current visibility.
            foreach (Button button in buttonGrid.Children)
            {
                if (restartMode == i)
                {
                    buttonName = button.Name;
                    // Selected colors are #FFE9F0F0 text on a #FF60C800 background. The hover
                    // handlers and RestartMode_Click detect the selection by these exact strings.
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    // Auto restart does not require a manual restart
                    if (button.Name != "auto")
                    {
                        Restart.Visibility = Visibility.Visible;
                        CheckFaultBtn.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        Restart.Visibility = Visibility.Hidden;
                        CheckFaultBtn.Visibility = Visibility.Hidden;
                    }
                }
                else
                {
                    // Unselected colors are #FF1C1C1C text on a light grey background.
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }

                i++;
            }
        }

        /// <summary>
        /// Toggles the restart mode buttons
        /// </summary>
        private void RestartMode_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                int i = 0;

                // Matching is by Name, so the buttons need distinct names. restartMode changes
                // only in memory until Save_Click writes it.
                Button selectedButton = sender as Button;

                foreach (Button button in buttonGrid.Children)
                {
                    if (selectedButton.Name == button.Name)
                    {
                        buttonName = selectedButton.Name;

                        // Restart and CheckFaultBtn visibility is not updated here; only
                        // AssignValues sets it.
                        restartMode = i;

                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }

                    i++;
                }

                // Checks the color code on mouse hover. Since the selected button will always have a green background, the
                // color code should then be checked for the green selected color since it means the button was selected.
                // This will prevent the foreground color and background color to change on a selection on mouse hover.
                if (selectedButton.Foreground.ToString() == "#FFE9F0F0" && selectedButton.Background.ToString() == "#FF60C800")
                    selectedButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RestartMode_Click - RestartModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Cancel button
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Cancel.IsEnabled = false;

                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    // Discards an unsaved selection by reading the mode back from the same profile
                    // the constructor used, then repainting.
                    restartMode = (int)MainWindow.bldcController.BLDC_Profile_Object.Restart_Mode;

                    AssignValues(restartMode);
                }
                else
                {
                    restartMode = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Restart_Mode;
                    AssignValues(restartMode);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - RestartModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Restart push button, only applicable for semi_auto and manual modes
        /// </summary>
        private void Restart_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Restart.IsEnabled = false;

                // Offline, no dialog is shown and only a warning toast appears.
                if (ZoneController.ControllerConnected)
                {
                    // Prompt user before sending the command
                    if (WindowDialogBox.ShowDialogBox("Are you sure you want to manually restart motor?", "CANCEL", "RESTART"))
                    {
                        // Send restart command
                        if (MainWindow.bldcController.ManualActuatorReset(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId))
                        {
                            // The frame is refreshed only after a successful reset; a failure
                            // shows just the error toast.
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Motor reset successfully.");
                            mainWindow.UserControlFrame.Refresh();
                        }
                        else
                        {
                            Thread.Sleep(0);
                            MainWindow.TOAST_NOTIFICATION.ShowError("Motor reset failed. Please cycle external power.");
                        }
                    }
                }
                else
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature.");
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - RestartModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Restart.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Save push button
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;

                // The live write needs both a connection and a BLDC controller. In any other case,
                // including a connected non-BLDC controller, the mode goes to the offline profile.
                if (ZoneController.ControllerConnected && MainWindow.controllerIsBLDC)
                {
                    // The in-memory profile is changed before the write and gets the previous
                    // mode back if the write fails.
                    Classes.BLDCModels.Motor_Restart_Mode_e previousRestartMode = MainWindow.bldcController.BLDC_Profile_Object.Restart_Mode;
                    // The cast takes the button position as the enum value, e.g. the third button
                    // gives value 2.
                    MainWindow.bldcController.BLDC_Profile_Object.Restart_Mode = (Classes.BLDCModels.Motor_Restart_Mode_e)restartMode;

                    if (MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");

                        // Check for motor faults
                        if (restartMode != 0 && MainWindow.bldcController.QueryIODeviceStatus(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId))
                            CheckFault();
                    }
                    else
                    {
                        MainWindow.bldcController.BLDC_Profile_Object.Restart_Mode = previousRestartMode;
                        Thread.Sleep(0);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Restart_Mode = (Classes.BLDCModels.Motor_Restart_Mode_e)restartMode;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }

                // Reached after both live and offline saves, but not when an exception is caught.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - RestartModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Keep the button highlight when mouse is hovering on the selected restart mode button
        /// </summary>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button selectedButton = sender as Button;

                // Only the selected button, while it still has the selected colors, reacts: its
                // text turns dark while the pointer is over it.
                if (buttonName == selectedButton.Name && selectedButton.Foreground.ToString() == "#FFE9F0F0" && selectedButton.Background.ToString() == "#FF60C800")
                    selectedButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - RestartModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Remove the button highlight when mouse over the restart mode button is finished
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // The is check skips any child that is not a button.
                foreach (object control in buttonGrid.Children)
                {
                    if (control is Button)
                    {
                        // Every other button gets dark text back. The selected button, if a hover
                        // darkened it (#FF1C1C1C text on #FF60C800), gets its light text back.
                        Button childButton = control as Button;

                        if (childButton.Name != buttonName)
                            childButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        else if (childButton.Foreground.ToString() == "#FF1C1C1C" && childButton.Background.ToString() == "#FF60C800")
                            childButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - RestartModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
