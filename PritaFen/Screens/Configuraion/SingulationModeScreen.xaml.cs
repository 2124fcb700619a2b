/*
 * Lets the user pick a singulation mode by clicking one of the buttons in buttonGrid, where a
 * button's zero-based position among the grid's children is the numeric mode value. On load and on
 * Cancel the mode is read from the live parameter object when ZoneController.ControllerConnected
 * is true, or from the offline parameter object otherwise, and the matching button is highlighted.
 * A click only changes the pending value in dzcSingulationMode and the button colours. Save writes
 * that value to the zone or to the offline object and then refreshes the main window's frame. The
 * hover handlers use buttonName and the brushes' colour strings as state to swap the selected
 * button's text colour.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using PritaFen.Classes;
namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for SingulationModeScreen.xaml
    /// </summary>
    public partial class SingulationModeScreen : Page
    {
        /// <summary>
        /// Static, so every instance of this page shares the pending selection, and it keeps its
        /// value after the page is left until the next load, Cancel or click overwrites it.
        /// </summary>
        private static int dzcSingulationMode;
        /// <summary>
        /// Resolved when the page is created and used only to refresh UserControlFrame after a
        /// save.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Name of the currently highlighted button; it stays empty until AssignValues or a click
        /// finds a match, and the hover handlers compare against it.
        /// </summary>
        private string buttonName = string.Empty;

        public SingulationModeScreen()
        {
            try
            {
                InitializeComponent();
                // Set after InitializeComponent; the finally block restores the arrow even when
                // reading the parameter throws.
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    // The enum is cast to int because AssignValues uses it as a position in
                    // buttonGrid.Children.
                    dzcSingulationMode = (int)MainWindow.dualZoneController.Module_Parameter_Object.Singulation_Mode;
                }
                else
                {
                    dzcSingulationMode = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Singulation_Mode;
                }
                AssignValues(dzcSingulationMode);
            }
            catch (Exception ex)
            {
                // The exception is logged and not rethrown, so the page still opens with whatever
                // colouring was applied before the failure.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SingulationModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Walks the children in order and highlights the one whose index equals the mode: with
        /// mode 2, the third button gets the green background and light text, and every other
        /// button gets grey with dark text. If the mode is not below the child count, no button is
        /// highlighted and buttonName keeps its earlier value. The foreach casts every child to
        /// Button, so buttonGrid must contain only Buttons or an InvalidCastException is thrown.
        /// </summary>
        private void AssignValues(int dzcSingulationMode)
        {
            int index = 0;
            foreach (Button button in buttonGrid.Children)
            {
                if (dzcSingulationMode == index)
                {
                    buttonName = button.Name;
                    // The hover handlers recognise these exact values by their brush strings
                    // "#FFE9F0F0" and "#FF60C800", so any colour change here must be matched
                    // there.
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }
                index++;
            }
        }

        /// <summary>
        /// Finds the clicked button by Name, and its index in the grid becomes the pending mode;
        /// nothing is written until Save.
        /// </summary>
        private void SingulationMode_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                int index = 0;
                Button selectedButton = sender as Button;
                foreach (Button button in buttonGrid.Children)
                {
                    if (selectedButton.Name == button.Name)
                    {
                        buttonName = selectedButton.Name;
                        dzcSingulationMode = index;
                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                    index++;
                }
                // The loop has just painted the clicked button green with light text, so this test
                // holds for it, and its text turns dark to match the state ButtonMouseEnter gives
                // the highlighted button under the pointer.
                if (selectedButton.Foreground.ToString() == "#FFE9F0F0" && selectedButton.Background.ToString() == "#FF60C800")
                {
                    selectedButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SingulationMode_Click - SingulationModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }

        }

        /// <summary>
        /// Discards the pending choice by re-reading the stored value and recolouring; nothing is
        /// written to the controller.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Disabled while the handler runs so it cannot be re-entered; the finally block
                // enables it again.
                cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    dzcSingulationMode = (int)MainWindow.dualZoneController.Module_Parameter_Object.Singulation_Mode;
                }
                else
                {
                    dzcSingulationMode = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Singulation_Mode;
                }
                AssignValues(dzcSingulationMode);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - SingulationModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                save.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    // When the stored and pending values are equal, only a warning is shown and
                    // nothing is sent.
                    if ((int)MainWindow.dualZoneController.Module_Parameter_Object.Singulation_Mode != dzcSingulationMode)
                    {
                        // The live object is changed before the write, because it is passed by ref
                        // as the data to send.
                        MainWindow.dualZoneController.Module_Parameter_Object.Singulation_Mode = (Singulation_Edge_Type_e)dzcSingulationMode;
                        if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                        ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                        }
                        else
                        {
                            // Thread.Sleep(0) gives up the rest of the thread's time slice before
                            // the read-back.
                            System.Threading.Thread.Sleep(0);
                            // After a failed write, re-reading from the zone overwrites the value
                            // assigned above with what the device holds.
                            MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                            ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                            MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                        }
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved");
                    }
                }
                else
                {
                    // Offline there is no equality check: the value is always stored and success
                    // is always reported.
                    MainWindow.dualZoneController.Offline_Module_Parameter_Object.Singulation_Mode = (Singulation_Edge_Type_e)dzcSingulationMode;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }
                // Runs for both the connected and offline paths, but is skipped if anything above
                // threw.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - SingulationModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Acts only on the selected button while it is in its normal highlighted state, giving it
        /// dark text on green.
        /// </summary>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button button = sender as Button;
                // SolidColorBrush.ToString returns the colour as #AARRGGBB hex, so ARGB
                // (255,233,240,240) compares as "#FFE9F0F0".
                if (buttonName == button.Name && button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - SWDParameterProtectScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Resets the whole grid rather than just the sender: the selected button gets light text
        /// back if it is showing dark text on green, and every other button gets dark text.
        /// Children that are not Buttons are skipped here.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach (var item in buttonGrid.Children)
                {
                    if (item is Button)
                    {
                        Button button = item as Button;
                        if (button.Name == buttonName)
                        {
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - SWDParameterProtectScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
