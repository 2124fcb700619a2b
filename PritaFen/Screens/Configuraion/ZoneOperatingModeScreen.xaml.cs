using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for ZoneOperatingModeScreen.xaml
    /// </summary>
    public partial class ZoneOperatingModeScreen : Page
    {
        #region Class Global Variables
        /// <summary>
        /// Used only to refresh UserControlFrame after a save.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Name of the highlighted button. ColorFixedLength and ColorDynamicLength set it to the
        /// literal x:Name, so renaming a button in XAML means changing those strings too.
        /// </summary>
        private string buttonName = string.Empty;
        /// <summary>
        /// Pending mode for an offline controller that does not take the dualZoneController path.
        /// It is loaded by the constructor and Cancel_Click, set by the click handlers and read only
        /// by Save_Click. Being static, it is shared by every instance of the page.
        /// </summary>
        private static int offlineValue;
        /// <summary>
        /// Pending mode for the dualZoneController path, connected or offline: 0 is fixed length
        /// and 1 is dynamic length. For a connected controller of the other kind, the pending value
        /// lives in MainWindow.EditController instead.
        /// </summary>
        private static int dzcZoneOperatingMode;
        #endregion

        #region Constructor
        /// <summary>
        /// Picks the source of the current mode. When connected, controllerIsDZC chooses between
        /// MyZoneController and the dualZoneController parameters. Offline,
        /// offlineControllerSelected values 3 and 4 take the dualZoneController path and every
        /// other value uses OfflineController.
        /// </summary>
        public ZoneOperatingModeScreen()
        {
            try
            {
                InitializeComponent();

                // Set the cursor to Wait while highlighting the selected button
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                
                if (ZoneController.ControllerConnected == true)
                {
                    // Show values from current parameters opened from file 
                    if (MainWindow.controllerIsDZC == false)
                    {
                        AssignValues(MainWindow.MyZoneController.G3Parameters.ZoneOperatingMode);
                    }
                    else
                    {
                        dzcZoneOperatingMode = (int)MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length_Mode;
                        AssignValues(dzcZoneOperatingMode);
                    }
                }
                else
                {
                    // Show values from current parameters opened from file 
                    if ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))     // mcz 
                    {
                        offlineValue = MainWindow.OfflineController.G3Parameters.ZoneOperatingMode;
                        AssignValues(MainWindow.OfflineController.G3Parameters.ZoneOperatingMode);
                    }
                    else                                                                            // dzc 
                    {
                        dzcZoneOperatingMode = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Length_Mode;
                        AssignValues(dzcZoneOperatingMode);
                    }
                }

            }
              
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneOperatingModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }

            finally
            {
                // reset cursor type
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion

        #region Class Functions
        // Highlight and re-assign colors to fixed length button
        private void ColorFixedLength()
        {
            try
            {
                buttonName = "fixedLength";
                fixedLength.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                fixedLength.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                dynamicLength.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                dynamicLength.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorFixedLength - ZoneOperatingModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        // Highlight and re-assign colors when clicking on dynamic button
        private void ColorDynamicLength()
        {
            try
            {
                buttonName = "dynamicLength";
                dynamicLength.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                dynamicLength.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                fixedLength.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28 ));
                fixedLength.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorDynamicLength - ZoneOperatingModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// 0 highlights fixed length and 1 highlights dynamic length. Any other value changes no
        /// colors and leaves buttonName as it was.
        /// </summary>
        private void AssignValues(int zoneOperatingMode)
        {
            try
            {
                // Highlight mouse button that is clicked
                if (zoneOperatingMode == 0)
                {
                    ColorFixedLength();
                }
                if (zoneOperatingMode == 1)
                {
                    ColorDynamicLength();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ZoneOperatingModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        #endregion

        #region Class Event Handlers
        /// <summary>
        /// Records 0 as the pending mode in every place Save_Click might read it: EditController
        /// when connected, offlineValue when not, and dzcZoneOperatingMode in both cases.
        /// </summary>
        private void Fixed_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                ColorFixedLength();
                // ColorFixedLength has just given this button the selected colors, so the check
                // below switches it to the dark hover text while the pointer is on it.
                // ButtonMouseLeave brings the light text back.
                Button button = sender as Button;

                // reset foreground and background when clicking on same button
                if (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }

                if(ZoneController.ControllerConnected == true)
                {
                    MainWindow.EditController.G3Parameters.ZoneOperatingMode = 0;
                }
                else
                {
                    offlineValue = 0;
                }

                dzcZoneOperatingMode = 0;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Fixed_Click - ZoneOperatingModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Same as Fixed_Click, with the value 1.
        /// </summary>
        private void Dynamic_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                ColorDynamicLength();
                Button button = sender as Button;

                // reset foreground and background when clicking on same button
                if (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }

                if (ZoneController.ControllerConnected == true)
                {
                    MainWindow.EditController.G3Parameters.ZoneOperatingMode = 1;
                }
                else
                {
                    offlineValue = 1;
                }

                dzcZoneOperatingMode = 1;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Dynamic_Click - ZoneOperatingModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Reloads the stored mode and re-highlights. For a connected non-DZC controller it also
        /// copies MyZoneController's value back into EditController, so Save_Click then sees no
        /// change. The DZC paths reload dzcZoneOperatingMode. The offline OfflineController path
        /// reloads offlineValue.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Set the cursor to Wait while highlighting the selected button
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                // Prevent user from clicking cancel and save while cancel handler is running
                Cancel.IsEnabled = false;

                if (ZoneController.ControllerConnected == true)
                {
                    // Show values from current parameters opened from file 
                    if (MainWindow.controllerIsDZC == false)
                    {
                        MainWindow.EditController.G3Parameters.ZoneOperatingMode = MainWindow.MyZoneController.G3Parameters.ZoneOperatingMode;
                        AssignValues(MainWindow.MyZoneController.G3Parameters.ZoneOperatingMode);
                    }
                    else
                    {
                        dzcZoneOperatingMode = (int)MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length_Mode;
                        AssignValues(dzcZoneOperatingMode);
                    }
                }
                else
                {
                    // Show values from current parameters opened from file 
                    if( (MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4) )     // mcz 
                    {
                    offlineValue = MainWindow.OfflineController.G3Parameters.ZoneOperatingMode;
                    AssignValues(MainWindow.OfflineController.G3Parameters.ZoneOperatingMode);
                    }
                    else                                                                            // dzc 
                    {
                        dzcZoneOperatingMode = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Length_Mode;
                        AssignValues(dzcZoneOperatingMode);
                    }
                }
            }

            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneOperatingModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }

            finally
            {
                // Enable cancel button after handler is complete
                Cancel.IsEnabled = true;

                // reset cursor
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Connected controllers are written only when the pending value differs from the stored
        /// one. Offline parameters are always overwritten and reported as saved.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Set the cursor to Wait while highlighting the selected button
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                // Prevent users from triggering the Save handler multiple times
                Save.IsEnabled = false;

                if (ZoneController.ControllerConnected == true)
                {             
                    // Show values from current parameters opened from file 
                    if (MainWindow.controllerIsDZC == false)
                    {
                    // Compare current controller value to highlighted button 
                    // Write to controller only if values are different
                    if (MainWindow.EditController.G3Parameters.ZoneOperatingMode != MainWindow.MyZoneController.G3Parameters.ZoneOperatingMode)
                    {
                        // write new change to controller
                        if (MainWindow.writeToController.WriteZoneOperatingMode(MainWindow.EditController.G3Parameters.ZoneOperatingMode) == true)
                        {
                            // Re-highlights from MyZoneController rather than the pending value,
                            // so the screen shows whatever that object holds after the write.
                            AssignValues(MainWindow.MyZoneController.G3Parameters.ZoneOperatingMode);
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
                    else                // dzc 
                    {
                        // The stored value is set before the write. If the write fails, it is read
                        // back from the zone to replace it, as on the kill-mode screen.
                        if ((Zone_Length_e)dzcZoneOperatingMode != MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length_Mode)
                        {
                            // update value to see value on screen immediately: an ack back (see below) may still be needed to ensure zone received param
                            MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length_Mode = (Zone_Length_e)dzcZoneOperatingMode;

                            // write updated parameters to zone device
                            if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel,
                                MainWindow.systemMap.ConnectedZoneAddress,
                                ref MainWindow.dualZoneController.Module_Parameter_Object,
                                MainWindow.systemMap.ConnectedDZCId) == true)
                            {
                                // a message box is not needed here because the value displayed on the screen tells us what we are looking at
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // since param write failed undo the update of the current value
                                // Allow some time for zone to execute write parameters before sending read parameters command
                                System.Threading.Thread.Sleep(0);

                                // read updated parameters from zone device
                                MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel,
                                    MainWindow.systemMap.ConnectedZoneAddress,
                                    ref MainWindow.dualZoneController.Module_Parameter_Object,
                                    MainWindow.systemMap.ConnectedDZCId);

                                // a message box is needed here because the value displayed on the screen does not tell us write failed 
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }

                        }   //end if mode read from zone is not selected mode
                        else
                        {
                            // a message box is needed here because the value displayed on the screen doesn't tells us dzc has value
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                    }
                }
                else
                {
                    // Show values from current parameters opened from file 
                    if ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))     // mcz 
                    {                    
                        // offlineValue holds the stored mode loaded by the constructor or
                        // Cancel_Click, or the mode last clicked on this page.
                        MainWindow.OfflineController.G3Parameters.ZoneOperatingMode = offlineValue;
                        AssignValues(MainWindow.OfflineController.G3Parameters.ZoneOperatingMode);
                    }
                    else                                                                            // dzc 
                    {
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Length_Mode = (Zone_Length_e)dzcZoneOperatingMode;
                        AssignValues(dzcZoneOperatingMode);
                    }

                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");

                }
                // Reached on every path that did not throw, including the already-saved warning.
                mainWindow.UserControlFrame.Refresh();
            }           

            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ZoneOperatingModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                // Re-enabled in finally so a logged exception cannot leave Save disabled.
                Save.IsEnabled = true;
                // Reset cursor
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        // Reset button foregrond when mouse moves over button again
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                // Only the selected button, while it still has the selected colors, switches to
                // dark text on hover.
                Button button = sender as Button;
                // reset foreground when mouse enter
                if (buttonName == button.Name && button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - ZoneOperatingModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        // Keep button foreground highlighted when mouse leaves button
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Only foregrounds change here; backgrounds stay as the Color methods set them.
                foreach (object group in buttonGrid.Children)
                {
                    if (group is Button)
                    {
                        Button groupButton = group as Button;
                        // Set foreground color on selected button
                        if (groupButton.Name == buttonName)
                        {
                            if (groupButton.Foreground.ToString() == "#FF1C1C1C" && groupButton.Background.ToString() == "#FF60C800")
                            {
                                groupButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            // reset foreground and background of the rest of the buttons
                            groupButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - ZoneOperatingModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        #endregion
    }
}
