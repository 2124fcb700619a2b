/*
 * Lets the user switch jam protection on or off with two buttons, then save or revert the choice.
 * The current setting is loaded from one of four sources and painted by AssignValues, which
 * highlights one button and records its name in buttonName. A click changes only pending values:
 * EditController.G3Parameters.JamProtection when connected, the static offlineValue when offline,
 * and dzcJamProtection in every case. Save_Click compares the pending value with the controller
 * and writes it, or copies offlineValue into the offline object. The mouse handlers keep the
 * highlighted button's text colour in step with hover by comparing brush strings.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using Application = System.Windows.Application;
using PritaFen.Classes;
using System.Threading;

namespace PritaFen.Screens.Configuraion
{
    public partial class JamProtectionScreen : Page
    {
        readonly MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Static, so the last offline choice carries into the next instance of this page until a
        /// constructor or Cancel_Click reloads it; only the offline save path reads it.
        /// </summary>
        private static int offlineValue;
        /// <summary>
        /// Pending dual-zone value, 0 or 1. It is set on load and by every click, and Save_Click
        /// compares it with Jam_Enable.
        /// </summary>
        private int dzcJamProtection;
        /// <summary>
        /// Name of the highlighted button, set by the two colour methods and read by the mouse
        /// handlers; it stays empty until a value of 0 or 1 is painted.
        /// </summary>
        private String buttonName = string.Empty;
        public JamProtectionScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    if(MainWindow.controllerIsDZC == false)
                    {
                        AssignValues(MainWindow.MyZoneController.G3Parameters.JamProtection);
                    }
                    else
                    {
                        // The enum is cast to byte and then widened to int, so AssignValues
                        // receives its numeric value.
                        dzcJamProtection = (byte)MainWindow.dualZoneController.Module_Parameter_Object.Jam_Enable;
                        AssignValues(dzcJamProtection);
                    }
                }
                else if(MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected !=4)
                {
                    // Seeding offlineValue here means a save without any click writes back the
                    // same value.
                    offlineValue = MainWindow.OfflineController.G3Parameters.JamProtection;
                    AssignValues(MainWindow.OfflineController.G3Parameters.JamProtection);
                }
                else
                {
                    dzcJamProtection = (byte)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Jam_Enable;
                    offlineValue = dzcJamProtection;
                    AssignValues(dzcJamProtection);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "JamProtectionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Highlights the disabled button as light text on green and greys the enabled button with
        /// dark text. These brushes print as #FFE9F0F0, #FF60C800, #FF1C1C1C and #FFDDDDDD, the
        /// strings the click and mouse handlers compare against.
        /// </summary>
        private void colorDisabledButton()
        {
            try
            {
                buttonName = disabled.Name;
                disabled.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                disabled.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                enabled.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                enabled.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorDisabledButton - JamProtectionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Same as colorDisabledButton with the two buttons swapped.
        /// </summary>
        private void colorEnabledButton()
        {
            try
            {
                buttonName = enabled.Name;
                enabled.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                enabled.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                disabled.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                disabled.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorEnabledButton - JamProtectionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Only 0 and 1 repaint; any other value leaves both buttons and buttonName unchanged.
        /// </summary>
        private void AssignValues(int jamProtection)
        {
            try
            {
                if (jamProtection == 0)
                {
                    colorDisabledButton();
                }

                if (jamProtection == 1)
                {
                    colorEnabledButton();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - JamProtectionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Makes "disabled" the pending choice; nothing is written until Save_Click.
        /// </summary>
        private void Disabled_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                colorDisabledButton();
                Button button = sender as Button;
                // If the clicked button now has the highlight colours, its text turns dark to
                // match the hover look while the pointer is over it; ButtonMouseLeave later
                // restores the light text.
                if (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
                if (ZoneController.ControllerConnected)
                {
                    // When connected, the pending value goes into EditController for either
                    // controller type; the dual-zone save path reads dzcJamProtection instead.
                    MainWindow.EditController.G3Parameters.JamProtection = 0;
                }
                else
                {
                    offlineValue = 0;
                }
                // Set on every path so that a dual-zone save sees the click.
                dzcJamProtection = 0;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Disabled_Click - JamProtectionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Same steps as Disabled_Click, with the value 1 and the enabled button.
        /// </summary>
        private void Enabled_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                colorEnabledButton();
                Button button = sender as Button;
                if(button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.G3Parameters.JamProtection = 1;
                }
                else
                {
                    offlineValue = 1;
                }
                dzcJamProtection = 1;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Enabled_Click - JamProtectionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Reverts the pending value and the highlight to the stored value of the current source.
        /// The connected dual-zone branch resets dzcJamProtection and leaves EditController
        /// unchanged.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Cancel.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    if(MainWindow.controllerIsDZC == false)
                    {
                        MainWindow.EditController.G3Parameters.JamProtection = MainWindow.MyZoneController.G3Parameters.JamProtection;
                        AssignValues(MainWindow.MyZoneController.G3Parameters.JamProtection);
                    }
                    else
                    {
                        dzcJamProtection = (byte)MainWindow.dualZoneController.Module_Parameter_Object.Jam_Enable;
                        AssignValues(dzcJamProtection);
                    }
                }
                else if (MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)
                {
                    offlineValue = MainWindow.OfflineController.G3Parameters.JamProtection;
                    AssignValues(MainWindow.OfflineController.G3Parameters.JamProtection);
                }
                else
                {
                    dzcJamProtection = (byte)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Jam_Enable;
                    offlineValue = dzcJamProtection;
                    AssignValues(dzcJamProtection);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - JamProtectionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Commits the pending choice. A connected single-zone controller gets EditController's
        /// value through WriteJamProtection. A connected dual-zone controller gets the whole
        /// parameter object written to the connected zone. Offline, offlineValue is copied into the
        /// object chosen by offlineControllerSelected. Each path ends with a toast.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    if(MainWindow.controllerIsDZC == false)
                    {
                        // Writes only on a change; with equal values the warning toast is shown
                        // and the controller is left alone.
                        if (MainWindow.EditController.G3Parameters.JamProtection != MainWindow.MyZoneController.G3Parameters.JamProtection)
                        {
                            if (MainWindow.writeToController.WriteJamProtection(MainWindow.EditController.G3Parameters.JamProtection))
                            {
                                // Repaints from MyZoneController's value, not from the pending
                                // one.
                                AssignValues(MainWindow.MyZoneController.G3Parameters.JamProtection);
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                    }
                    else
                    {
                        // Both sides are cast to byte, so a Jam_Enable of 1 and a pending 1
                        // compare equal and produce the warning.
                        if((byte)MainWindow.dualZoneController.Module_Parameter_Object.Jam_Enable != (byte)dzcJamProtection)
                        {
                            // The shared object is updated before the write and passed by
                            // reference.
                            MainWindow.dualZoneController.Module_Parameter_Object.Jam_Enable = (Enable_Type_e)((byte)dzcJamProtection);
                            if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // Sleep(0) gives up the rest of the thread's time slice before the
                                // read-back.
                                Thread.Sleep(0);
                                // Reloads the object from the zone after a failed write, so the
                                // local copy matches the zone and not the rejected value.
                                MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                    }
                    
                    
                }
                else
                {
                    if (MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)
                    {
                        // offlineValue came from the constructor, Cancel_Click or a click,
                        // possibly in an earlier instance of this page because it is static.
                        MainWindow.OfflineController.G3Parameters.JamProtection = offlineValue;
                    }
                    else
                    {
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Jam_Enable = (Enable_Type_e)((byte)offlineValue);
                    }
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }
                // Skipped only when an exception is thrown; the warning and failure cases also
                // refresh.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - JamProtectionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Darkens the text of the highlighted button while the pointer is over it; any other
        /// button is left as it is.
        /// </summary>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button button = sender as Button;
                if (buttonName == button.Name && button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - JamProtectionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// When the pointer leaves a button, resets the colours of every button in buttonGrid. The
        /// highlighted button gets its light text back if hover darkened it, and every other button
        /// gets dark text. Children that are not buttons are skipped.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {                
                foreach (object element in buttonGrid.Children)
                {
                    if (element is Button)
                    {
                        Button button = element as Button;
                        if (button.Name == buttonName)
                        {
                            // Matches only the hover state set by ButtonMouseEnter or a click:
                            // dark text on the green highlight.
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - JamProtectionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
