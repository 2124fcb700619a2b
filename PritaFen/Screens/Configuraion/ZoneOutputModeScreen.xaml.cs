/*
 * Lets the user pick one of two zone output modes, Off-To-Stop (0) or On-To-Stop (1), and save it
 * either to a connected controller or to the offline controller model. While connected, the
 * pending choice is held in MainWindow.EditController; while offline, it is held in the static
 * offlineValue. Cancel resets that pending choice from the stored value, and Save writes it only
 * when ConfirmCheck is ticked. The two mode buttons are enabled only while that box is ticked, and
 * every repaint goes through ColorOffToStop or ColorOnToStop, which also record the highlighted
 * button in buttonName. The mouse handlers read button brushes back as "#AARRGGBB" strings to
 * switch the selected button's text between light and dark on hover, and every method logs
 * exceptions to MainWindow.logFile and swallows them.
 */
using System;
using System.Windows.Controls;
using System.Windows.Input;
using PritaFen.Classes;
using System.Windows.Media;
using System.Windows;
using ToastNotifications;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for ZoneOutputScreen.xaml
    /// </summary>
    public partial class ZoneOutputModeScreen : Page
    {
        /// <summary>
        /// Resolved once when the page is created; it is null if the application's main window is
        /// not a MainWindow, and it is used only for the frame refresh after a Save.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Static, so an offline selection outlives this page instance and is what a later offline
        /// Save writes. It is reset to the stored offline mode on load and on Cancel.
        /// </summary>
        private static int offlineValue;
        /// <summary>
        /// Name of the button last highlighted, "OffToStop" or "OnToStop", matching the buttons'
        /// Name values so the checkbox and mouse handlers can find the selected one; it stays empty
        /// until a color method first runs, and while empty those handlers recolor nothing.
        /// </summary>
        private string buttonName = string.Empty;

        /// <summary>
        /// Draws the stored mode under a wait cursor. Offline, it also resets offlineValue so a
        /// selection left from an earlier visit to the page is dropped; connected, the pending
        /// value in EditController is not touched here.
        /// </summary>
        public ZoneOutputModeScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    AssignValues(MainWindow.MyZoneController.G3Parameters.ZoneOutputMode);
                }
                else
                {
                    offlineValue = MainWindow.OfflineController.G3Parameters.ZoneOutputMode;
                    AssignValues(MainWindow.OfflineController.G3Parameters.ZoneOutputMode);
                }
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// Marks OffToStop as the selection: light text on green (#FFE9F0F0 on #FF60C800) when
        /// ConfirmCheck is ticked, green text on grey when it is not, while OnToStop is reset to
        /// dark text on grey (#FF1C1C1C on #FFDDDDDD).
        /// </summary>
        private void ColorOffToStop()
        {
            try
            {
                buttonName = "OffToStop";
                if (ConfirmCheck.IsChecked == true)
                {
                    OffToStop.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    OffToStop.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    OffToStop.Foreground = new SolidColorBrush(Colors.Green);
                    OffToStop.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }

                OnToStop.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                OnToStop.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ColorOffToStop - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Mirror of ColorOffToStop with the two buttons swapped.
        /// </summary>
        private void ColorOnToStop()
        {
            try
            {
                buttonName = "OnToStop";
                if (ConfirmCheck.IsChecked == true)
                {
                    OnToStop.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    OnToStop.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    OnToStop.Foreground = new SolidColorBrush(Colors.Green);
                    OnToStop.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }

                OffToStop.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                OffToStop.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ColorOnToStop - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Resets the page to an unconfirmed state and highlights the button for zoneOutputMode.
        /// Setting IsChecked to false raises ConfirmCheck_Unchecked when the box was ticked, which
        /// disables the buttons and repaints the old selection first; the branches below then
        /// repaint the new one. A value other than 0 or 1 leaves buttonName and the colors as they
        /// were.
        /// </summary>
        private void AssignValues(int zoneOutputMode)
        {
            try
            {
                ConfirmCheck.IsChecked = false;
                OffToStop.IsEnabled = false;
                OnToStop.IsEnabled = false;

                if (zoneOutputMode == 0)
                {
                    // For a connected controller flagged controllerIsDZC, or offline with model
                    // selection 3 or 4, mode 0 highlights OnToStop instead of OffToStop; for
                    // example, a DZC reporting 0 shows OnToStop selected, while any other
                    // controller reporting 0 shows OffToStop.
                    if ((ZoneController.ControllerConnected && MainWindow.controllerIsDZC) || (!ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)))
                    {
                        ColorOnToStop();
                    }
                    else
                    {
                        ColorOffToStop();
                    }
                }
                else if (zoneOutputMode == 1)
                {
                    // Same test with the mapping reversed: mode 1 highlights OffToStop on those
                    // controllers and OnToStop on the rest.
                    if ((ZoneController.ControllerConnected && MainWindow.controllerIsDZC) || (!ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)))
                    {
                        ColorOffToStop();
                    }
                    else
                    {
                        ColorOnToStop();
                    }
                }
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Disables both buttons and repaints the current selection so it drops back to green text
        /// on grey.
        /// </summary>
        private void ConfirmCheck_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                OffToStop.IsEnabled = false;
                OnToStop.IsEnabled = false;

                if (buttonName == "OffToStop")
                {
                    ColorOffToStop();
                }
                else if (buttonName == "OnToStop")
                {
                    ColorOnToStop();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConfirmCheck_Checked - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Enables both buttons and repaints the current selection as light text on green; with
        /// buttonName still empty nothing is highlighted.
        /// </summary>
        private void ConfirmCheck_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                OffToStop.IsEnabled = true;
                OnToStop.IsEnabled = true;

                if (buttonName == "OffToStop")
                {
                    ColorOffToStop();
                }
                else if (buttonName == "OnToStop")
                {
                    ColorOnToStop();
                }
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConfirmCheck_Checked - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// The buttons are enabled only while the box is ticked, so here ColorOffToStop paints
        /// light text on green; the check below then darkens the text because the pointer is over
        /// the button, matching what ButtonMouseEnter does.
        /// </summary>
        private void OffToStop_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                ColorOffToStop();
                Button clickedButton = sender as Button;
                if (clickedButton.Foreground.ToString() == "#FFE9F0F0" && clickedButton.Background.ToString() == "#FF60C800")
                {
                    clickedButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }

                // Connected, the choice is staged in EditController for Save to compare against
                // MyZoneController; offline, it goes to offlineValue. Nothing reaches a controller
                // until Save.
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.G3Parameters.ZoneOutputMode = 0; // Off-To-Stop
                }
                else
                {
                    offlineValue = 0;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "OffToStop_Click - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        } 
        /// <summary>
        /// Same as OffToStop_Click, for mode 1.
        /// </summary>
        private void OnToStop_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                ColorOnToStop();
                Button clickedButton = sender as Button;
                if (clickedButton.Foreground.ToString() == "#FFE9F0F0" && clickedButton.Background.ToString() == "#FF60C800")
                {
                    clickedButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }

                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.G3Parameters.ZoneOutputMode = 1; // On-To-Stop
                }
                else
                {
                    offlineValue = 1;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "OnToStop_Click - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Discards the pending choice by copying the stored mode back into EditController or
        /// offlineValue and redrawing, which also unticks ConfirmCheck. The button is disabled
        /// during the work and re-enabled in finally, even after an exception.
        /// </summary>
        private void Cancel_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Cancel.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.G3Parameters.ZoneOutputMode = MainWindow.MyZoneController.G3Parameters.ZoneOutputMode;
                    AssignValues(MainWindow.MyZoneController.G3Parameters.ZoneOutputMode);
                }
                else
                {
                    offlineValue = MainWindow.OfflineController.G3Parameters.ZoneOutputMode;
                    AssignValues(MainWindow.OfflineController.G3Parameters.ZoneOutputMode);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// Writes the pending mode only when ConfirmCheck is ticked. Connected, it calls
        /// WriteZoneOutputMode only if EditController differs from MyZoneController, showing a
        /// toast for success, failure or no change; offline, it copies offlineValue into
        /// OfflineController. AssignValues after a successful save unticks the box, so each further
        /// save needs a fresh confirmation.
        /// </summary>
        private void Save_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;

                if (ConfirmCheck.IsChecked == true)
                {
                    if (ZoneController.ControllerConnected)
                    {
                        if (MainWindow.EditController.G3Parameters.ZoneOutputMode != MainWindow.MyZoneController.G3Parameters.ZoneOutputMode)
                        {
                            if (MainWindow.writeToController.WriteZoneOutputMode(MainWindow.EditController.G3Parameters.ZoneOutputMode))
                            {
                                // Redraws from MyZoneController's value rather than from
                                // EditController's.
                                AssignValues(MainWindow.MyZoneController.G3Parameters.ZoneOutputMode);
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
                    else
                    {
                        MainWindow.OfflineController.G3Parameters.ZoneOutputMode = offlineValue;
                        AssignValues(MainWindow.OfflineController.G3Parameters.ZoneOutputMode);
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }

                    // Runs after any confirmed Save attempt, including a failed write or an
                    // unchanged value.
                    mainWindow.UserControlFrame.Refresh(); // Reloads User Controls
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please checkmark the box to assure changes should be made");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// Hover style for the selected button: when the box is ticked and the pointer enters the
        /// button named in buttonName while it shows light text on green, the text turns dark
        /// (#FF1C1C1C). Unselected buttons are left alone.
        /// </summary>
        private void ButtonMouseEnter(object sender, System.Windows.Input.MouseEventArgs e)
        {
            try
            {
                if (ConfirmCheck.IsChecked == true)
                {
                    Button clickedButton = sender as Button;

                    if (buttonName == clickedButton.Name && clickedButton.Foreground.ToString() == "#FFE9F0F0" && clickedButton.Background.ToString() == "#FF60C800")
                    {
                        clickedButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// On leave, walks every Button in buttonGrid rather than only the sender. The selected one
        /// gets its light text back if hover or a click had darkened it, and all others are set to
        /// dark text. Nothing changes while the box is unticked.
        /// </summary>
        private void ButtonMouseLeave(object sender, System.Windows.Input.MouseEventArgs e)
        {
            try
            {
                if (ConfirmCheck.IsChecked == true)
                {
                    foreach (Object obj in buttonGrid.Children)
                    {
                        if (obj is Button)
                        {
                            Button clickedButton = obj as Button;

                            //  Keeps the same color of the selected button since the mouse entered it
                            if (clickedButton.Name == buttonName)
                            {
                                if (clickedButton.Foreground.ToString() == "#FF1C1C1C" && clickedButton.Background.ToString() == "#FF60C800")
                                {
                                    clickedButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                                }
                            }
                            else
                            {
                                clickedButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - ZoneOutputModeScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
    }
}
