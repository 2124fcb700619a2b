/*
 * Lets the user pick a zone placement from the buttons in zoneLocationGrid, where a button's
 * position in the grid is the placement's numeric value. The constructor loads the placement from
 * the live module configuration when a controller is connected, or from the offline copy
 * otherwise, then paints the selected button light on green and the rest dark on grey. Clicking
 * changes only the static pending value. Save pushes that value to the controller or to the
 * offline configuration, and Cancel reloads the stored value. The hover handlers rely on exact
 * brush color strings to swap the selected button's text color while the pointer is over it.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.SWDParameters
{
    /// <summary>
    /// Interaction logic for ZoneLocationScreen.xaml
    /// </summary>
    public partial class ZoneLocationScreen : Page
    {
        /// <summary>
        /// Static, so all instances of this page share it. The constructor and Cancel reset it from
        /// the configuration, and clicks set it to a button index.
        /// </summary>
        static int dzcZoneLocation;
        /// <summary>
        /// Set only in the constructor. When it is true, clicks and Save only show a warning.
        /// </summary>
        bool isParameterProtect;
        /// <summary>
        /// Used only to refresh the hosting frame after Save.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Name of the highlighted button, used by the hover handlers to single it out.
        /// </summary>
        string buttonName = string.Empty;
        public ZoneLocationScreen()
        {
            try
            {
                this.InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;
                if (Classes.ZoneController.ControllerConnected)
                {
                    dzcZoneLocation = (int)MainWindow.dualZoneController.Module_Configuration_Object.Zone_Placement;
                    // When connected, protection is ignored for base controllers. Unlike the zone
                    // control mode page, their placement buttons stay enabled.
                    if (MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Classes.Enable_Type_e.Enabled)
                    {
                        if (!MainWindow.isBaseController) // For BaseSystem, don't allow any configuration save, read only
                            isParameterProtect = true;
                    }
                }
                else
                {
                    // When offline, protection comes from the offline configuration for any
                    // controller type.
                    dzcZoneLocation = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Zone_Placement;
                    if (MainWindow.dualZoneController.Offline_Module_Configuration_Object.SWD_Parameter_Protect == Classes.Enable_Type_e.Enabled)
                    {
                        isParameterProtect = true;
                    }
                }
                // Painting happens after the protect flag is set, but the flag does not change the
                // colors.
                AssignValues(dzcZoneLocation);
                if (isParameterProtect)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
                }
            }
            catch(Exception ex)
            {
                // Failures are logged and not rethrown, so the page may show partial painting.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneLocationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Highlights the child whose index equals the placement value. For example, value 1 paints
        /// the second button light on green and every other button dark on grey. A value outside
        /// the button count highlights nothing and leaves buttonName unchanged. A non-Button child
        /// makes the foreach cast throw, and the catch logs it.
        /// </summary>
        private void AssignValues(int zonePlacement)
        {
            try
            {
                int count = 0;
                foreach (Button btn in zoneLocationGrid.Children)
                {
                    if (zonePlacement == count)
                    {
                        buttonName = btn.Name;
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
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ZoneLocationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Records the clicked button's grid index as the pending placement by matching names.
        /// Nothing is written until Save.
        /// </summary>
        private void ZoneLocation_Click(object sender, RoutedEventArgs e)
        {
            if (!isParameterProtect) {
                try
                {
                    int count = 0;
                    System.Windows.Controls.Button _btn = sender as Button;
                    foreach (Button btn in zoneLocationGrid.Children)
                    {
                        if (_btn.Name == btn.Name)
                        {
                            buttonName = _btn.Name;
                            dzcZoneLocation = count;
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
                    // The clicked button is under the pointer, so its text is darkened to the
                    // hover look straight away. The strings are #AARRGGBB brush text:
                    // (233,240,240) is #FFE9F0F0 and (96,200,0) is #FF60C800.
                    if (_btn.Foreground.ToString() == "#FFE9F0F0" && _btn.Background.ToString() == "#FF60C800")
                    {
                        _btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
                catch (Exception ex)
                {
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneLocation_Click - ZoneLocationScreen", " ", ex.Message, DateTime.Now.ToString());
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }

        /// <summary>
        /// Discards an unsaved selection by reloading the stored placement. The button is disabled
        /// during the reload.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                this.Cancel.IsEnabled = false;
                if (Classes.ZoneController.ControllerConnected)
                {
                    dzcZoneLocation = (int)MainWindow.dualZoneController.Module_Configuration_Object.Zone_Placement;
                }
                else
                {
                    dzcZoneLocation = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Zone_Placement;
                }
                AssignValues(dzcZoneLocation);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneLocationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                this.Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// When connected, this page writes for any controller type, with no base-controller check.
        /// It writes only when the pending value differs from the configuration object. When
        /// offline, it just replaces the offline value.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            if (!isParameterProtect)
            {
                try
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    this.Save.IsEnabled = false;
                    if (Classes.ZoneController.ControllerConnected)
                    {
                        if ((int)MainWindow.dualZoneController.Module_Configuration_Object.Zone_Placement != dzcZoneLocation)
                        {
                            // Assigned before the write, because WriteConfigurationsToZone sends
                            // the whole configuration object, which is passed by reference.
                            MainWindow.dualZoneController.Module_Configuration_Object.Zone_Placement = (Classes.Zone_Placement_Type_e)dzcZoneLocation;

                            if (MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // Yields the remainder of the time slice before re-reading.
                                System.Threading.Thread.Sleep(0);
                                // On a failed write, reloads the configuration from the controller
                                // so the in-memory object no longer holds the placement that was
                                // assigned above.
                                MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);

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
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.Zone_Placement = (Classes.Zone_Placement_Type_e)dzcZoneLocation;
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }
                    // Runs after every non-throwing outcome, including the "already saved" case.
                    mainWindow.UserControlFrame.Refresh();
                }
                catch (Exception ex)
                {
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ZoneLocationScreen", " ", ex.Message, DateTime.Now.ToString());
                }
                finally
                {
                    this.Save.IsEnabled = true;
                    Mouse.OverrideCursor = Cursors.Arrow;
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }

        /// <summary>
        /// Darkens the text only on the selected button, and only while it shows light (#FFE9F0F0)
        /// on green (#FF60C800).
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - ZoneLocationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Returns the selected button from dark (#FF1C1C1C) on green to light text. It forces dark
        /// text on every other button.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach (var item in zoneLocationGrid.Children)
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - ZoneLocationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
