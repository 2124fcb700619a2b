/*
 * Lets the user pick a zone control mode from the buttons in buttonGrid, where a button's position
 * in the grid is the mode's numeric value. The constructor reads the current mode from the live
 * module configuration when a controller is connected, or from the offline copy when none is, and
 * then paints the buttons. A base controller is locked to mode 0, with its buttons disabled and an
 * overlay shown. Clicking a button changes only the static selection. Save writes that selection
 * to the controller or to the offline configuration, and Cancel re-reads the stored value. The
 * hover handlers swap the selected button's text color by comparing exact brush color strings, so
 * they depend on the colors set in the paint code.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.SWDParameters
{
    /// <summary>
    /// Interaction logic for ZoneControlModeScreen.xaml
    /// </summary>
    public partial class ZoneControlModeScreen : Page
    {
        /// <summary>
        /// Static, so every instance of this page shares it. The constructor and Cancel overwrite
        /// it from the configuration, and clicks overwrite it with a button index. It holds the
        /// pending selection until Save.
        /// </summary>
        static int dzcZoneControlMode;
        /// <summary>
        /// Set only in the constructor. While it is true, clicks and Save show a warning and change
        /// nothing.
        /// </summary>
        bool isParameterProtect;
        /// <summary>
        /// Name of the highlighted button. The hover handlers use it to tell the selected button
        /// from the others.
        /// </summary>
        string buttonName = string.Empty;
        /// <summary>
        /// Used only to refresh the hosting frame after a save.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        public ZoneControlModeScreen()
        {
            try
            {
                this.InitializeComponent();
                // The finally block restores the arrow cursor even if loading throws.
                Mouse.OverrideCursor = Cursors.Wait;
                // The overlay stays hidden unless the base-controller branch below shows it.
                lockGrid.Visibility = Visibility.Hidden;
                if (Classes.ZoneController.ControllerConnected)
                {
                    // Base controllers ignore the stored mode and always show mode 0. Their
                    // buttons are disabled before painting, so AssignValues takes its
                    // disabled-color branch.
                    if (MainWindow.isBaseController) //for Base controller, update the read value as default
                    {
                        dzcZoneControlMode = 0; //value will always be '0'

                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Zone Control Mode can not be updated for the controllers in Base Systems. This option is available only for the Network version controllers");
                        zpaOnly.IsEnabled = plcOnly.IsEnabled = transport.IsEnabled = false;
                        lockGrid.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        // The enum is cast to int so that it can be matched against the button
                        // order in AssignValues.
                        dzcZoneControlMode = (int)MainWindow.dualZoneController.Module_Configuration_Object.Zone_Control_Mode;
                        zpaOnly.IsEnabled = plcOnly.IsEnabled = transport.IsEnabled = true;
                    }
                   
                    AssignValues(dzcZoneControlMode);
                    // When connected, the protect flag applies only to non-base controllers. A
                    // base controller is already read-only through its disabled buttons.
                    if (MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Classes.Enable_Type_e.Enabled)
                    {
                        if (!MainWindow.isBaseController) // For BaseSystem, don't allow any configuration save, read only
                            isParameterProtect = true;
                    }
                }
                else
                {
                    // When offline, the protect flag comes from the offline configuration and does
                    // not depend on the controller type.
                    dzcZoneControlMode = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Zone_Control_Mode;
                    AssignValues(dzcZoneControlMode);
                    if (MainWindow.dualZoneController.Offline_Module_Configuration_Object.SWD_Parameter_Protect == Classes.Enable_Type_e.Enabled)
                    {
                        isParameterProtect = true;
                    }
                }
                if (isParameterProtect)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
                }
            }
            catch (Exception ex)
            {
                // Errors are logged and not rethrown. The page stays up with whatever painting
                // finished before the failure.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneControlModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Walks the grid children in order. The child whose index equals the mode becomes the
        /// selected one, and all others get dark text on grey. For example, mode 2 with three
        /// buttons highlights the third button. If the mode is outside the button count, nothing is
        /// highlighted and buttonName keeps its earlier value. A child that is not a Button makes
        /// the foreach cast throw, which the catch logs.
        /// </summary>
        private void AssignValues(int zoneControlMode)
        {
            try
            {
                int count = 0;
                foreach (Button btn in buttonGrid.Children)
                {
                    if (zoneControlMode == count)
                    {
                        buttonName = btn.Name;
                        // Enabled selected buttons get light text on green. Disabled ones, as in
                        // the base-controller case, get green text on grey.
                        if (btn.IsEnabled)
                        {
                            btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            btn.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                        }
                        else // when button is disabled
                        {
                            btn.Foreground = new SolidColorBrush(Colors.Green);
                            btn.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                        }
                    }
                    else
                    {
                        btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        btn.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                    count++;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ZoneControlModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Matches the sender by Name so that its grid index becomes the new mode. Nothing is sent
        /// to the controller until Save.
        /// </summary>
        private void ZoneControlMode_Click(object sender, RoutedEventArgs e)
        {
            if(!isParameterProtect) {
                try
                {
                    int count = 0;
                    System.Windows.Controls.Button _btn = sender as Button;
                    foreach (Button btn in buttonGrid.Children)
                    {
                        if (_btn.Name == btn.Name)
                        {
                            buttonName = _btn.Name;
                            dzcZoneControlMode = count;
                            btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            btn.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                        }
                        else
                        {
                            btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                            btn.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                        }
                        count++;
                    }
                    // The freshly painted button is under the pointer. Its text is therefore
                    // darkened to match the hover look that ButtonMouseEnter gives, and
                    // ButtonMouseLeave turns it light again. The strings are
                    // SolidColorBrush.ToString output in #AARRGGBB form, so (233,240,240) is
                    // #FFE9F0F0 and (96,200,0) is #FF60C800.
                    if (_btn.Foreground.ToString() == "#FFE9F0F0" && _btn.Background.ToString() == "#FF60C800")
                    {
                        _btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
                catch (Exception ex)
                {
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneControlMode_Click - ZoneControlModeScreen", " ", ex.Message, DateTime.Now.ToString());
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }

        /// <summary>
        /// Throws away an unsaved click by reloading the stored mode and repainting. The button is
        /// disabled while this runs.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                cancel.IsEnabled = false;
                if (Classes.ZoneController.ControllerConnected)
                {
                    dzcZoneControlMode = (int)MainWindow.dualZoneController.Module_Configuration_Object.Zone_Control_Mode;
                }
                else
                {
                    dzcZoneControlMode = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Zone_Control_Mode;
                }
                AssignValues(dzcZoneControlMode);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneControlModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// When connected and not a base controller, the pending mode is written only if it differs
        /// from the configuration object. When offline, the pending mode only replaces the offline
        /// configuration value. A connected base controller gets no write and no toast.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            if (!isParameterProtect) {
                try
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    save.IsEnabled = false;
                    if (Classes.ZoneController.ControllerConnected)
                    {
                        if (!MainWindow.isBaseController) // should not  execute for Base controller
                        {
                            if ((int)MainWindow.dualZoneController.Module_Configuration_Object.Zone_Control_Mode != dzcZoneControlMode)
                            {
                                // The configuration object is updated before the write, because
                                // the whole object is passed by reference to
                                // WriteConfigurationsToZone.
                                MainWindow.dualZoneController.Module_Configuration_Object.Zone_Control_Mode = (Classes.Zone_Control_Type_e)dzcZoneControlMode;
                                if (MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId))
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                }
                                else
                                {
                                    // Yields the rest of the thread's time slice before the
                                    // re-read.
                                    System.Threading.Thread.Sleep(0);
                                    // After a failed write, this reloads the configuration from
                                    // the controller. Without it, the in-memory object would still
                                    // hold the unsaved mode that was assigned above.
                                    MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);

                                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                                }
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved");
                            }
                        }
                    }
                    else
                    {
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.Zone_Control_Mode = (Classes.Zone_Control_Type_e)dzcZoneControlMode;
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }
                    // Runs on every path that does not throw, including the unchanged-value and
                    // base-controller cases.
                    mainWindow.UserControlFrame.Refresh();
                }
                catch (Exception ex)
                {
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ZoneControlModeScreen", " ", ex.Message, DateTime.Now.ToString());
                }
                finally
                {
                    save.IsEnabled = true;
                    Mouse.OverrideCursor = Cursors.Arrow;
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }

        /// <summary>
        /// Acts only on the selected button, and only while it still shows light text (#FFE9F0F0)
        /// on green (#FF60C800). It darkens the text as a hover effect.
        /// </summary>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                System.Windows.Controls.Button btn = sender as Button;
                if (buttonName == btn.Name && btn.Foreground.ToString() == "#FFE9F0F0" && btn.Background.ToString() == "#FF60C800")
                {
                    btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - ZoneControlModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Restores light text on the selected button if it is showing the hover look, dark
        /// #FF1C1C1C on green. It resets the text of every other button to dark. The green-on-grey
        /// disabled selection matches neither check, so it is left alone.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach (var item in buttonGrid.Children)
                {
                    if (item is Button)
                    {
                        Button btn = item as Button;
                        if (btn.Name == buttonName)
                        {
                            if (btn.Foreground.ToString() == "#FF1C1C1C" && btn.Background.ToString() == "#FF60C800")
                            {
                                btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - ZoneControlModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
