/*
 * Lets the user pick a motor brake mode from a grid of buttons, where a button's position among
 * the grid's children is the mode's integer value. The constructor and Cancel_Click read the mode
 * from the live profile when a zone controller is connected, otherwise from the offline profile,
 * and AssignValues paints the matching button green. BrakeMode_Click only changes the static
 * brakeMode and the button colours, and nothing reaches a profile until Save_Click runs.
 * Save_Click either writes to the zone and rolls back if the write fails, or stores the mode
 * offline. The mouse handlers use buttonName to find the selected button and swap its text colour
 * to show hover.
 */
using PritaFen.Classes;
using PritaFen.Classes.BLDCModels;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.BLDCSettings
{
    /// <summary>
    /// Interaction logic for BrakeModeScreen.xaml
    /// </summary>
    public partial class BrakeModeScreen : Page
    {
        /// <summary>
        /// Main window of the running application, used here only to refresh its UserControlFrame
        /// after a save; the cast yields null if the main window is another type.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Selected brake mode as the integer form of Motor_Brake_Mode_e. It is static, so every
        /// instance of this page shares it, though each constructor overwrites it from the profile.
        /// </summary>
        private static int brakeMode;
        /// <summary>
        /// Name of the button painted as selected. It stays empty until a button matches, and the
        /// hover handlers compare against it.
        /// </summary>
        private string buttonName = string.Empty;

        public BrakeModeScreen()
        {
            try
            {
                InitializeComponent();
                
                // The wait cursor covers the profile read, and the finally block restores the
                // arrow even when the read or the colouring throws.
                Mouse.OverrideCursor = Cursors.Wait;

                //call read parameters and call assign values
                if (ZoneController.ControllerConnected)
                {
                    // When connected, the mode comes from the profile read from the controller;
                    // otherwise it comes from the offline profile held in memory.
                    brakeMode = (int)MainWindow.bldcController.BLDC_Profile_Object.Brake_Mode;
                }
                else
                {
                    brakeMode = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Brake_Mode;
                }

                AssignValues(brakeMode);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "BrakeModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Paints the button at index brakeMode as selected (light text on green) and all others
        /// dark on grey by counting children in order. For example, brakeMode 2 selects the third
        /// child. A value outside the child range selects nothing and leaves buttonName unchanged.
        /// Every child must be a Button because the foreach casts each one; a non-Button throws,
        /// and the caller's handler catches it.
        /// </summary>
        private void AssignValues(int brakeMode)
        {
            int count = 0;
            foreach (Button button in buttonGrid.Children)
            {
                if (brakeMode == count)
                {
                    buttonName = button.Name;
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255,233, 240, 240));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }
                count++;
            }
        }
        /// <summary>
        /// Click handler shared by the mode buttons. It finds the sender among the grid children by
        /// name and takes its index as the new, unsaved brake mode.
        /// </summary>
        private void BrakeMode_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                int count = 0;
                Button button = sender as Button;

                foreach (Button buttons in buttonGrid.Children)
                {
                    if (button.Name == buttons.Name)
                    {
                        buttonName = button.Name;
                        // The index counted so far becomes the mode, so the button order in the
                        // grid must follow the enum values.
                        brakeMode = count;

                        buttons.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        buttons.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        buttons.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        buttons.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                    count++;
                }

                // The clicked button has just been painted light on green as the selection, so it
                // gets dark text, the same look ButtonMouseEnter gives the selected button under
                // the pointer. The strings are the #AARRGGBB text of brushes built from
                // (255,233,240,240) and (255,96,200,0).
                if (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "BrakeMode_Click - BrakeModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Discards an unsaved click by rereading the mode from the same profile source the
        /// constructor uses and repainting. The Cancel button is disabled while this runs.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;
                //Read from the controller/offline profile and populate values in the control
                if (ZoneController.ControllerConnected)
                {
                    brakeMode = (int)MainWindow.bldcController.BLDC_Profile_Object.Brake_Mode;
                    AssignValues(brakeMode);
                }
                else
                {
                    brakeMode = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Brake_Mode;
                    AssignValues(brakeMode);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - BrakeModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                //Save the values
                if (ZoneController.ControllerConnected && MainWindow.controllerIsBLDC)
                {
                    // This branch runs only when a controller is connected and it is BLDC; a
                    // connected non-BLDC controller falls through to the offline branch. The old
                    // value is kept so that a failed write does not leave the new mode in the live
                    // profile.
                    Motor_Brake_Mode_e previousBrakeMode = MainWindow.bldcController.BLDC_Profile_Object.Brake_Mode;
                    MainWindow.bldcController.BLDC_Profile_Object.Brake_Mode = (Motor_Brake_Mode_e)brakeMode;

                    // Sends the whole live profile, now holding the new brake mode, to the
                    // connected zone over the main window's channel. The boolean result chooses
                    // between the success toast and the rollback.
                    if (MainWindow.bldcController.WriteParametersToZone(MainWindow.channel,
                        MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else
                    {
                        MainWindow.bldcController.BLDC_Profile_Object.Brake_Mode = previousBrakeMode;
                        System.Threading.Thread.Sleep(0);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    //save the values in offline bldc model 
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Brake_Mode = (Motor_Brake_Mode_e)brakeMode;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }

                System.Threading.Thread.Sleep(0);
                // The main window's content frame is refreshed after either branch, including a
                // failed write.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - BrakeModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// When the pointer enters the selected button, its light text switches to dark while the
        /// green background stays. Other buttons are not changed here.
        /// </summary>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button button = sender as Button;
                if (buttonName == button.Name)
                {
                    if (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                    {
                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - BrakeModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Resets hover colours across the whole grid rather than only the sender. The selected
        /// button gets its light text back if it shows dark text on green, and every other button
        /// gets dark text. The type check skips children that are not Buttons.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach(object grids in buttonGrid.Children)
                {
                    if(grids is Button)
                    {
                        Button button = grids as Button;
                        if(button.Name == buttonName)
                        {
                            // "#FF1C1C1C" is the text form of the dark brush built from
                            // (255,28,28,28), so this matches only the hover look that
                            // ButtonMouseEnter or BrakeMode_Click set.
                            if(button.Foreground.ToString() == "#FF1C1C1C" && button.Background.ToString() == "#FF60C800")
                            {
                                button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - BrakeModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
