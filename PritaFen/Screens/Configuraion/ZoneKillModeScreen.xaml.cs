using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for ZoneKillModeScreen.xaml
    /// </summary>
    public partial class ZoneKillModeScreen : Page
    {
        #region Class Global Variables

        /// <summary>
        /// Used only to refresh UserControlFrame after a save. The as-cast yields null if the
        /// application's main window is not a MainWindow.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Name of the highlighted button. The mouse enter and leave handlers compare against it to
        /// decide which button keeps the light text.
        /// </summary>
        private string buttonName = string.Empty; // button name to retain foreground highlighting
        /// <summary>
        /// Pending kill mode, held as the index of a button in buttonGrid. It is static, so it
        /// outlives the page. The constructor and Cancel reload it from the parameter object, and
        /// only Save_Click writes it out.
        /// </summary>
        private static int dzcZoneKillMode;

        #endregion

        #region Constructor

        /// <summary>
        /// Loads the stored kill mode from the controller's parameters when connected, or from the
        /// offline parameters otherwise, then highlights the matching button. Any failure is logged
        /// and the buttons are left unhighlighted.
        /// </summary>
        public ZoneKillModeScreen()
        {
            try
            {
                InitializeComponent();

                // Set the cursor to Wait while highlighting the selected button
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                // Reset non selected buttons 
                if (ZoneController.ControllerConnected == true)
                {
                    // Show values from current parameters opened from file 
                    dzcZoneKillMode = (int)MainWindow.dualZoneController.Module_Parameter_Object.Zone_Kill_Mode;
                }
                else
                { 
                    // Show values from current parameters opened from file 
                    dzcZoneKillMode = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Kill_Mode;
                }

                // call function to assign values to all controls
                AssignValues(dzcZoneKillMode);   
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneKillModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                // Runs even after a logged exception, so the wait cursor set above is always
                // cleared.
                Mouse.OverrideCursor= Cursors.Arrow;
            }
        }

        #endregion

        #region Class Functions
        /// <summary>
        /// This function assigns appropriate foreground and background based on values read from the controller or changed by user.
        /// </summary>
        private void AssignValues(int dzcZoneKillMode)
        {
            // The mode value is the zero-based position in buttonGrid.Children, so the XAML order
            // disabled, activeKill, activeRun maps to 0, 1, 2. Reordering the buttons changes what
            // each stored value means. A value outside 0 to 2 leaves every button grey and
            // buttonName unchanged. Every child must be a Button or the foreach cast throws.
            int buttonCount= 0;

            // based on what button is clicked set foreground color and background,  while resetting the other buttons
            foreach (Button button in buttonGrid.Children)
            {
                if (dzcZoneKillMode == buttonCount)
                {
                    buttonName = button.Name;
                    // Selected colors are light text on green, which ToString reports as #FFE9F0F0
                    // and #FF60C800 (233 is E9, 240 is F0, 96 is 60, 200 is C8). The click and
                    // hover handlers compare against those strings, so changing a color here means
                    // changing them too.
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    // Unselected colors. 28,28,28 is #FF1C1C1C, the dark text the hover handlers
                    // also use.
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }
                buttonCount++;
            }
        }

        #endregion

        #region Class Event Handlers

        /// <summary>
        /// Stores the clicked button's grid position as the pending mode and moves the highlight to
        /// it. Nothing is written until Save.
        /// </summary>
        private void ZoneKillMode_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                int stateCount = 0;                   // number of button states 

                Button button = sender as Button;

                // to get the number of states based on the number of toggle buttons in the button grid 
                foreach (Button stateButton in buttonGrid.Children)
                {
                    // Buttons are matched by x:Name, so each button in buttonGrid needs a distinct
                    // name.
                    if (button.Name == stateButton.Name)
                    {
                        buttonName = button.Name;
                        dzcZoneKillMode = stateCount;
                        stateButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        stateButton.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        stateButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        stateButton.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                    stateCount++;
                }
                // reset foreground and background when clicking on same button
                if (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));                    
                }           
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneKillMode_Click - ZoneKillModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
            
        
        /// <summary>
        /// Discards the pending choice by reloading the stored mode and re-highlighting. Nothing is
        /// sent to the controller.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // disable cancel button to force user to wait for handler to run 
                cancel.IsEnabled = false;

                // Set the cursor to Wait while highlighting the selected button
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                // Reset non selected buttons 
                if (ZoneController.ControllerConnected == true)
                {
                    // Show values from current parameters opened from file 
                    dzcZoneKillMode = (int)MainWindow.dualZoneController.Module_Parameter_Object.Zone_Kill_Mode;
                }
                else
                {
                    // Show values from current parameters opened from file 
                    dzcZoneKillMode = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Kill_Mode;
                }

                // call function to assign values to all controls
                AssignValues(dzcZoneKillMode);            
            }
            catch (Exception ex) 
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneKillModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                // Re-enabled cancel button
                cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// When connected, the mode is written only if the pending mode differs from the stored
        /// one. Offline, the offline parameters are always overwritten. The frame is refreshed only
        /// if no exception was thrown.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Set the cursor to jobWait while highlighting the selected button
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                save.IsEnabled = false;

                if (ZoneController.ControllerConnected == true)
                {
                    // If the write fails, the else branch reads the parameters back from the zone,
                    // so the in-memory value set below does not keep the unsaved mode.
                    if (MainWindow.dualZoneController.Module_Parameter_Object.Zone_Kill_Mode != ((Zone_Kill_Type_e)dzcZoneKillMode))
                    {
                        // update value to see value on screen immediately: an ack back (see below) may still be needed to ensure zone received param
                    MainWindow.dualZoneController.Module_Parameter_Object.Zone_Kill_Mode = ((Zone_Kill_Type_e)dzcZoneKillMode);

                    // write updated parameters to zone device
                    if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel,
                           MainWindow.systemMap.ConnectedZoneAddress,
                           ref MainWindow.dualZoneController.Module_Parameter_Object,
                           MainWindow.systemMap.ConnectedDZCId) == true)
                    {
                        // if scs zone kill not selected for control - when zone kill mode is disabled set to scs zone kill and idle
                        if ( ((int)MainWindow.dualZoneController.Module_Parameter_Object.Zone_Kill_Mode == 0) &&
                             (MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Source != Control_Signal_Source_e.eCSS_SCS_ZONE_KILL) )
                        {
                            // Mode 0 is the Disabled button. Choosing it also sets the zone kill
                            // source to SCS zone kill with normal polarity. The configuration
                            // write's result is not checked, so the success toast depends only on
                            // the parameter write.
                            MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Source = Control_Signal_Source_e.eCSS_SCS_ZONE_KILL;
                            MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Polarity = Inverted_Type_e.Normal;

                            // Allow some time for zone to execute write parameters before sending configs command
                            System.Threading.Thread.Sleep(0);

                            // write updated configurations to zone device
                            MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel,
                                MainWindow.systemMap.ConnectedZoneAddress,
                                ref MainWindow.dualZoneController.Module_Configuration_Object,
                                MainWindow.systemMap.ConnectedDZCId);
                        }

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
                        // a message box is not needed here because the value displayed on the screen tells us what we are looking at
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved");
                    }
                }
                else
                {
                    // Offline saves skip the compare and always report success.
                    MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Kill_Mode = ((Zone_Kill_Type_e)dzcZoneKillMode);

                    // if scs zone kill not selected for control - when zone kill mode is disabled set to scs zone kill and idle
                     if ( ((int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Kill_Mode == 0) &&
                             (MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Kill_Source != Control_Signal_Source_e.eCSS_SCS_ZONE_KILL) )
                    {
                        // Same rule as the connected path: Disabled forces the offline kill source
                        // to SCS zone kill with normal polarity.
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Kill_Source = Control_Signal_Source_e.eCSS_SCS_ZONE_KILL;
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Kill_Polarity = Inverted_Type_e.Normal;
                    }

                    // a message box is not needed here because the value displayed on the screen tells us what we are looking at
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }
                // Also reached after the already-saved warning.
                mainWindow.UserControlFrame.Refresh();
            }

            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ZoneKillModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                // Re-enabled save button
                save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// While the pointer is over the selected button, its text turns dark. Other buttons are
        /// left alone.
        /// </summary>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button button = sender as Button;
                // reset foreground when mouse enter
                if (buttonName == button.Name && button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }           
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - SWDParameterProtectScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Restores light text on the selected button and dark text on all others. Only foregrounds
        /// change here; backgrounds stay as last assigned.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach (object group in buttonGrid.Children)
                {
                    if(group is Button)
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - SWDParameterProtectScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        #endregion
    }
}
