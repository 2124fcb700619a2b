/*
 * Shows the SWD Parameter Protect setting as a row of buttons in swdParameterGrid and writes the
 * chosen value to a connected network controller. The constructor loads the stored value into the
 * shared dzcSWDParameterProtect field, locking the page for base controllers, and AssignValues
 * paints the matching button. SWDParameterProtect_Click changes only the field and the colours,
 * Cancel_Click reloads the stored value, and Save_Click writes it to the zone. Offline, the stored
 * value is shown, but Save_Click only asks for a connection. The hover handlers key on buttonName
 * and the selected brush colours.
 */
using PritaFen.Classes;

using System;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.SWDParameters
{
    public partial class SWDParameterProtectScreen : Page
    {
        /// <summary>
        /// Main window instance, used only to refresh its frame after Save_Click.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Pending protect value, held as a button index. Being static, it is shared by every
        /// instance of this page and is reset by the constructor and by Cancel_Click.
        /// </summary>
        static int dzcSWDParameterProtect = 0;
        /// <summary>
        /// Name of the button painted as selected; the hover handlers use it to find which button
        /// to recolour.
        /// </summary>
        string buttonName = string.Empty;

        public SWDParameterProtectScreen()
        {
            try
            {
                InitializeComponent();

                Mouse.OverrideCursor = Cursors.Wait;

                // Hidden by default and shown only for a connected base controller.
                lockGrid.Visibility = Visibility.Hidden;

                if (ZoneController.ControllerConnected)
                {
                    if (MainWindow.isBaseController)
                    {
                        // For a base controller, the displayed value is forced to 0 whatever the
                        // controller holds, both buttons are disabled and lockGrid is shown.
                        dzcSWDParameterProtect = 0;

                        MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect can not be updated for the controllers in Base Systems. "
                            + "This option is available only for the Network version controllers");

                        disable.IsEnabled = enable.IsEnabled = false;
                        lockGrid.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        // For a network controller, the enum's byte value becomes the button
                        // index, and both buttons are made clickable.
                        dzcSWDParameterProtect = (byte)MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect;

                        disable.IsEnabled = enable.IsEnabled = true;
                    }
                }
                else
                {
                    // Offline, the offline copy's value is shown and the buttons' enabled states
                    // are left as they are.
                    dzcSWDParameterProtect = (byte)MainWindow.dualZoneController.Offline_Module_Configuration_Object.SWD_Parameter_Protect;
                }

                AssignValues(dzcSWDParameterProtect);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(
                    MainWindow.modelNum,
                    System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                    " ",
                    ex.Message,
                    DateTime.Now.ToString()
                    );
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Assign values to the SWD parameter controls
        /// </summary>
        /// <param name="dzcSWDParameterProtect"></param>
        void AssignValues(int dzcSWDParameterProtect)
        {
            int rowCount = 0;

            // Each child is cast to Button, and the child whose position equals the value is
            // selected. A disabled selected button gets green text on gray instead of the green
            // background, so the hover handlers, which look for #FF60C800, leave it alone. For
            // example, value 0 on a base controller paints the first child green on gray.
            foreach (Button button in this.swdParameterGrid.Children)
            {
                if (dzcSWDParameterProtect == rowCount)
                {
                    buttonName = button.Name;

                    if (button.IsEnabled)
                    {
                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        button.Foreground = new SolidColorBrush(Colors.Green);
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                }
                else
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }

                rowCount++;
            }
        }

        /// <summary>
        /// SWD Parameter click event handler -> Select the SWD parameter protect value
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void SWDParameterProtect_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                int cnt = 0;
                // There is no protect or connection check here; the pending value is simply the
                // clicked button's position, with no mapping.
                Button selected_button = sender as Button;

                foreach (Button button in this.swdParameterGrid.Children)
                {
                    if (selected_button.Name == button.Name)
                    {
                        buttonName = selected_button.Name;

                        // For example, clicking the second child sets 1, which Save_Click later
                        // casts to Enable_Type_e.
                        dzcSWDParameterProtect = cnt;

                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                    cnt++;
                }

                // The clicked button is under the pointer, so its text switches straight to the
                // dark hover colour, matching ButtonMouseEnter.
                if (selected_button.Foreground.ToString() == "#FFE9F0F0" && selected_button.Background.ToString() == "#FF60C800")
                {
                    selected_button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(
                    MainWindow.modelNum,
                    "SWDParameterProtect_Click - " + System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                    " ",
                    ex.Message,
                    DateTime.Now.ToString()
                    );
            }
        }

        /// <summary>
        /// Cancel button event handler
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Disabled during the reload, then re-enabled in finally; the unsaved choice is
                // replaced by the stored value.
                Cancel.IsEnabled = false;

                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    dzcSWDParameterProtect = (byte)MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect;
                }
                else
                {
                    dzcSWDParameterProtect = (byte)MainWindow.dualZoneController.Offline_Module_Configuration_Object.SWD_Parameter_Protect;
                }

                AssignValues(dzcSWDParameterProtect);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(
                    MainWindow.modelNum,
                    "Cancel_Click - " + System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                    " ",
                    ex.Message,
                    DateTime.Now.ToString()
                    );
            }
            finally
            {
                Cancel.IsEnabled = true;

                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Save button event handler
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;

                Save.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    // A connected base controller gets no write and no message here, though the
                    // frame is still refreshed.
                    if (!MainWindow.isBaseController)
                    {
                        // Compares byte values, so a write happens only when the pending index
                        // differs from the cached setting.
                        if ((byte)MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect != (byte)dzcSWDParameterProtect)
                        {
                            // The cached object is updated before the write and passed by ref, so
                            // the whole configuration is sent with the new value.
                            MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect = (Enable_Type_e)(byte)dzcSWDParameterProtect;

                            // Thread.Sleep(0) yields the rest of the current time slice to other
                            // ready threads before continuing.
                            Thread.Sleep(0);

                            bool bReturn = MainWindow.dualZoneController.WriteConfigurationsToZone(
                                        MainWindow.channel,
                                        MainWindow.systemMap.ConnectedZoneAddress,
                                        ref MainWindow.dualZoneController.Module_Configuration_Object,
                                        MainWindow.systemMap.ConnectedDZCId);

                            Thread.Sleep(0);

                            if (bReturn)
                            {
                                // After a successful write that turns protection on, the
                                // configuration is read back from the zone, so the cached object
                                // reflects what the device now holds.
                                if (MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled)
                                {
                                    Thread.Sleep(0);

                                    MainWindow.dualZoneController.ReadConfigurationsFromZone(
                                            MainWindow.channel,
                                            MainWindow.systemMap.ConnectedZoneAddress,
                                            ref MainWindow.dualZoneController.Module_Configuration_Object,
                                            MainWindow.systemMap.ConnectedDZCId);
                                }

                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // On a failed write, the cached object still carries the unsaved
                                // value, so it is read back from the zone before the error is
                                // shown.
                                Thread.Sleep(0);

                                MainWindow.dualZoneController.ReadConfigurationsFromZone(
                                                    MainWindow.channel,
                                                    MainWindow.systemMap.ConnectedZoneAddress,
                                                    ref MainWindow.dualZoneController.Module_Configuration_Object,
                                                    MainWindow.systemMap.ConnectedDZCId);

                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            // The pending value already equals the cached setting, so nothing is
                            // written.
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved");
                        }
                    }
                }
                else
                {
                    // Offline, the choice is neither written to a controller nor stored in the
                    // offline copy.
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }

                // Runs for every connected and offline outcome, including the base-controller
                // case.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(
                    MainWindow.modelNum,
                    "Save_Click - " + System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                    " ",
                    ex.Message,
                    DateTime.Now.ToString()
                    );
            }
            finally
            {
                Save.IsEnabled = true;

                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Mouse enter event -> Change the foreground to selected color for menu item
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button button_menu = sender as Button;

                // Only the selected button reacts, and only while it shows the green background;
                // its text darkens to mark the hover.
                if (buttonName == button_menu.Name)
                {
                    if ((button_menu.Foreground.ToString() == "#FFE9F0F0") && (button_menu.Background.ToString() == "#FF60C800"))//Selected
                    {
                        button_menu.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(
                    MainWindow.modelNum,
                    "ButtonMouseEnter - " + System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                    " ",
                    ex.Message,
                    DateTime.Now.ToString()
                    );
            }
        }

        /// <summary>
        /// Mouse leave event -> Change the foreground to default color for menu item
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Repaints every button: unselected ones get dark text, and the selected one gets
                // light text back if hover had darkened it over the green background.
                foreach (var child in swdParameterGrid.Children)
                {
                    if (child is Button)
                    {
                        Button button_menu = child as Button;

                        if (button_menu.Name != buttonName)
                        {
                            button_menu.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                        else
                        {
                            if ((button_menu.Foreground.ToString() == "#FF1C1C1C") && (button_menu.Background.ToString() == "#FF60C800"))//Selected row
                            {
                                button_menu.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(
                    MainWindow.modelNum,
                    "ButtonMouseLeave - " + System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                    " ",
                    ex.Message,
                    DateTime.Now.ToString()
                    );
            }
        }
    }
}
