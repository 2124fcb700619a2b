/*
 * Lets the user pick one zone actuation type from a grid of buttons and save it to the
 * controller's live configuration when connected, or to the offline configuration otherwise. A
 * button's position among buttonGrid's children is the numeric actuation type, kept in the static
 * dzcZoneActuationType, while buttonName tracks which button is highlighted. The constructor and
 * Cancel load the stored type and repaint through AssignValues. A click only changes the pending
 * value and the colors; Save writes it, re-reading the zone if the write fails. Mouse enter and
 * leave handlers swap the highlighted button's text between light and dark while the pointer is
 * over it.
 */
using System;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using PritaFen.Classes;

namespace PritaFen.Screens.SWDParameters
{
    /// <summary>
    /// Interaction logic for ZoneActuationTypeScreen.xaml
    /// </summary>
    public partial class ZoneActuationTypeScreen : Page
    {
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Static, so it is shared by every instance of this page, and each new instance overwrites
        /// it with the stored type; it holds the pending selection between a click and Save.
        /// </summary>
        static int dzcZoneActuationType;
        /// <summary>
        /// Name of the highlighted button, which the hover handlers compare against; it keeps its
        /// old value if AssignValues finds no button at the stored index.
        /// </summary>
        private string buttonName = string.Empty;
        private bool isParameterProtect;

        public ZoneActuationTypeScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    dzcZoneActuationType = (int)MainWindow.dualZoneController.Module_Configuration_Object.Zone_Actuation_Type;

                    // Connected, protection applies only when the flag is enabled and the
                    // controller is not the base one; offline, an enabled flag alone sets it, and
                    // nothing clears it later.
                    if (MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled && MainWindow.isBaseController == false)
                    {
                        isParameterProtect = true;
                    }
                }
                else
                {
                    dzcZoneActuationType = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Zone_Actuation_Type;

                    if (MainWindow.dualZoneController.Offline_Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled)
                    {
                        isParameterProtect = true;
                    }
                }

                AssignValues(dzcZoneActuationType);

                if (isParameterProtect == true) MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneActuationTypeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            { Mouse.OverrideCursor = Cursors.Arrow; }
        }

        /// <summary>
        /// Walks the children in order, highlights the one whose position equals the type, and
        /// paints the rest grey; e.g. type 2 paints the third child green with light text. A type
        /// at or beyond the child count highlights none. foreach casts each child to Button, so any
        /// other element type throws and the caller logs it.
        /// </summary>
        private void AssignValues(int dzcZoneActuationType)
        {
            int i = 0;
            foreach (Button button in buttonGrid.Children)
            {
                if (dzcZoneActuationType == i)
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
                i++;
            }
        }

        private void ZoneActuationType_Click(object sender, RoutedEventArgs e)
        {
            if (!isParameterProtect)
            {
                try
                {
                    // Counts the position among the children so the clicked button's index becomes
                    // the pending actuation type; nothing is written until Save.
                    int zoneActuationTypeIndex = 0;
                    Button btn = sender as Button;

                    foreach (Button button in buttonGrid.Children)
                    {
                        if (btn.Name == button.Name)
                        {
                            buttonName = btn.Name;
                            dzcZoneActuationType = zoneActuationTypeIndex;
                            button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                        }
                        else
                        {
                            button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                            button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                        }

                        zoneActuationTypeIndex++;
                    }

                    // SolidColorBrush.ToString gives #AARRGGBB, so these strings match the
                    // 233,240,240 text and 96,200,0 background just set. The clicked button is
                    // under the pointer, so it gets the dark hover text that ButtonMouseEnter
                    // would give it.
                    if (btn.Foreground.ToString() == "#FFE9F0F0" && btn.Background.ToString() == "#FF60C800")
                    {
                        btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
                catch (Exception exception)
                {
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneActuationType_Click - ZoneActuationTypeScreen", " ", exception.Message, DateTime.Now.ToString());
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;

                // Discards any pending click by reloading the stored type and repainting.
                if (ZoneController.ControllerConnected)
                {
                    dzcZoneActuationType = (int)MainWindow.dualZoneController.Module_Configuration_Object.Zone_Actuation_Type;
                }
                else
                {
                    dzcZoneActuationType = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Zone_Actuation_Type;
                }

                AssignValues(dzcZoneActuationType);
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneActuationTypeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            if (!isParameterProtect)
            {
                try
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    Save.IsEnabled = false;

                    if (ZoneController.ControllerConnected)
                    {
                        // Writes only when the pending type differs from the connected
                        // controller's stored one; equal values just produce a warning.
                        if ((int)MainWindow.dualZoneController.Module_Configuration_Object.Zone_Actuation_Type != dzcZoneActuationType)
                        {
                            // The stored object changes before the write, so on failure the
                            // re-read below restores it from the zone.
                            MainWindow.dualZoneController.Module_Configuration_Object.Zone_Actuation_Type = (Actuator_Drive_Type_e)dzcZoneActuationType;

                            if (MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                Thread.Sleep(0);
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
                        // Offline saves are unconditional and always report success.
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.Zone_Actuation_Type = (Actuator_Drive_Type_e)dzcZoneActuationType;
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }
                    // Runs after either branch, even when the value was unchanged or the write
                    // failed, but not after an exception.
                    mainWindow.UserControlFrame.Refresh();
                }
                catch (Exception exception)
                {
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ZoneActuationTypeScreen", " ", exception.Message, DateTime.Now.ToString());
                }
                finally
                {
                    Save.IsEnabled = true;
                    Mouse.OverrideCursor = Cursors.Arrow;
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }

        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button btn = sender as Button;
                // Only the highlighted button, while it still has light text (#FFE9F0F0,
                // 233,240,240) on green (#FF60C800, 96,200,0), switches to dark text on hover.
                if (buttonName == btn.Name && btn.Foreground.ToString() == "#FFE9F0F0" && btn.Background.ToString() == "#FF60C800")
                {
                    btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - SWDParameterProtectScreen", " ", exception.Message, DateTime.Now.ToString());
            }
        }

        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach (var child in buttonGrid.Children)
                {
                    // Unlike the other loops, this one skips non-Button children instead of
                    // throwing on them.
                    if (child is Button)
                    {
                        Button btn = child as Button;
                        if (btn.Name == buttonName)
                        {
                            // #FF1C1C1C is 28,28,28: the highlighted button goes back from dark
                            // hover text to light text only if it is still on its green
                            // background.
                            if (btn.Foreground.ToString() == "#FF1C1C1C" && btn.Background.ToString() == "#FF60C800")
                            {
                                btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            // Every non-highlighted button gets dark text on any leave, whatever
                            // color it had.
                            btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - SWDParameterProtectScreen", " ", exception.Message, DateTime.Now.ToString());
            }
        }
    }
}
