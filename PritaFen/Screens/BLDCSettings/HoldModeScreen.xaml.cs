/*
 * Lets the user choose a motor hold mode by clicking one of the buttons in a grid, where a
 * button's order among the grid's children equals the integer value of Motor_Hold_Mode_e. On load
 * and on Cancel, the mode is read from the controller's profile if a zone controller is connected,
 * or from the offline profile if not, and AssignValues highlights the matching button.
 * HoldMode_Click only updates the static holdMode and the colours. Save_Click pushes that value
 * into the live profile and writes it to the zone, restoring the old value if the write fails, or
 * stores it in the offline profile. The hover handlers darken and restore the selected button's
 * text, found through buttonName.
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
    /// Interaction logic for HoldModeScreen.xaml
    /// </summary>
    public partial class HoldModeScreen : Page
    {
        /// <summary>
        /// Main window of the running application, used here only to refresh its UserControlFrame
        /// after a save; the cast yields null if the main window is another type.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Pending hold mode as an integer. It is static, so all instances share it, and it is
        /// replaced from the profile whenever a page is built or Cancel is clicked.
        /// </summary>
        private static int holdMode;
        /// <summary>
        /// Name of the button shown as selected, which the hover handlers compare against. It is
        /// empty until some button's index matches the mode.
        /// </summary>
        private string buttonName = string.Empty;

        public HoldModeScreen()
        {
            try
            {
                InitializeComponent();

                // The wait cursor stays on during the profile read, and the finally block resets
                // it whether or not an exception occurs.
                Mouse.OverrideCursor = Cursors.Wait;

                //call read parameters and call assign values
                if (ZoneController.ControllerConnected)
                {
                    // The live controller profile is used when connected; otherwise the offline
                    // profile kept in memory is used.
                    holdMode = (int)MainWindow.bldcController.BLDC_Profile_Object.Hold_Mode;
                }
                else
                {
                    holdMode = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Hold_Mode;
                }

                AssignValues(holdMode);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "HoldModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Walks the grid children in order and paints the one whose index equals holdMode as
        /// selected (light text, green background), recording its name; all others become dark text
        /// on grey. For example, holdMode 0 selects the first child. An out-of-range value paints
        /// every button grey. Each child is cast to Button, so a non-Button child throws, and the
        /// calling handler catches it.
        /// </summary>
        private void AssignValues(int holdMode)
        {
            int count = 0;
            foreach (Button button in buttonGrid.Children)
            {
                if (holdMode == count)
                {
                    buttonName = button.Name;
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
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
        /// Shared click handler for the mode buttons. The sender is matched to a grid child by
        /// name, and that child's index becomes the pending hold mode, which is saved only by
        /// Save_Click.
        /// </summary>
        private void HoldMode_Click(object sender, RoutedEventArgs e)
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
                        holdMode = count;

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

                // Right after selection the clicked button is light on green, so its text is
                // switched to dark to match the look ButtonMouseEnter gives the selected button.
                // The compared strings are the #AARRGGBB forms of the brushes made from
                // (255,233,240,240) and (255,96,200,0).
                if (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "HoldMode_Click - HoldModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Drops an unsaved selection by reloading the mode from the same source the constructor
        /// uses and repainting the grid.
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
                    holdMode = (int)MainWindow.bldcController.BLDC_Profile_Object.Hold_Mode;
                    AssignValues(holdMode);

                }
                else
                {
                    holdMode = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Hold_Mode;
                    AssignValues(holdMode);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - HoldModeScreen", " ", ex.Message, DateTime.Now.ToString());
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
                    // Reached only when a controller is connected and it is BLDC; in every other
                    // case the offline branch runs. The previous mode is saved so that a failed
                    // write does not leave the new one in the live profile.
                    Motor_Hold_Mode_e previousHoldMode = MainWindow.bldcController.BLDC_Profile_Object.Hold_Mode;
                    MainWindow.bldcController.BLDC_Profile_Object.Hold_Mode = (Motor_Hold_Mode_e)holdMode;

                    // Writes the full live profile, carrying the new hold mode, to the connected
                    // zone. A false result triggers the rollback and the error toast.
                    if (MainWindow.bldcController.WriteParametersToZone(MainWindow.channel,
                        MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else
                    {
                        MainWindow.bldcController.BLDC_Profile_Object.Hold_Mode = previousHoldMode;
                        System.Threading.Thread.Sleep(0);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    //save the values in offline bldc model 
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Hold_Mode = (Motor_Hold_Mode_e)holdMode;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }
                // The frame is refreshed after both branches, including a failed write.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - HoldModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// Hover over the selected button turns its light text dark while keeping the green
        /// background. Any other button is not changed here.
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - HoldModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Scans every Button in the grid on any leave event. The selected button regains light
        /// text if it shows the dark hover text on green, and all other buttons are set to dark
        /// text. Non-Button children are skipped by the type check.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach (object grids in buttonGrid.Children)
                {
                    if (grids is Button)
                    {
                        Button button = grids as Button;
                        if (button.Name == buttonName)
                        {
                            // "#FF1C1C1C" is the text of the brush made from (255,28,28,28), so
                            // only the hover look set by ButtonMouseEnter or HoldMode_Click is
                            // undone.
                            if (button.Foreground.ToString() == "#FF1C1C1C" && button.Background.ToString() == "#FF60C800")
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - HoldModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
