/*
 * A WPF page for choosing the zone stop mode. The value 0 means static mode, and any other value
 * is count mode, where the value is a carton count of up to 60. The page serves three targets. A
 * connected controller that is not a dual zone controller is read from MyZoneController and staged
 * in EditController. A dual zone controller, online or picked as offline type 3 or 4, is staged in
 * dzcZoneStopMode. Any other offline controller is staged in offlineValue. The constructor and
 * Cancel load the stored value and show it through AssignValues, the Static and Count clicks stage
 * 0 or 1, and Save reads the carton count from the text box, checks it and writes it to the
 * controller or the offline object.
 */
using PritaFen.Classes;
using System;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.Configuraion
{
    public partial class ZoneStopModeScreen : Page
    {
        /// <summary>
        /// Holds the offline Static/Count choice (0 or 1) between a button click and Save. The
        /// constructor and Cancel load it from the stored offline mode.
        /// </summary>
        static int offlineValue;
        /// <summary>
        /// Used only to refresh UserControlFrame after Save. It is null when the application's main
        /// window is not a MainWindow, because of the as-cast.
        /// </summary>
        private MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Name of the button currently shown as selected: "staticMode" or "countMode". The colour
        /// methods set it, and the hover handlers compare it with the sender's Name.
        /// </summary>
        string buttonName = string.Empty;
        /// <summary>
        /// Staged mode for a dual zone controller, online or offline. A click stages 0 or 1, and
        /// Save replaces a nonzero value with the text box count. It is static, so every instance
        /// of this page shares it.
        /// </summary>
        static int dzcZoneStopMode;
        /// <summary>
        /// Chooses a source with the same three-way test that Cancel and Save use, then shows the
        /// stored mode.
        /// </summary>
        public ZoneStopModeScreen()
        {
            try
            {
                InitializeComponent();
                // The finally block puts the cursor back to Arrow even when loading throws.
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    if (MainWindow.controllerIsDZC == false)
                    {
                        AssignValues(MainWindow.MyZoneController.G3Parameters.ZoneStopMode);
                    }
                    else
                    {
                        dzcZoneStopMode = MainWindow.dualZoneController.Module_Parameter_Object.Zone_Stop_Mode;
                        AssignValues(dzcZoneStopMode);
                    }
                }
                else if (MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)
                {
                    // This collapses a stored count to 1 because the count itself goes into the
                    // text box. For example, a stored 25 gives offlineValue 1 and the text "25".
                    // Save tests offlineValue != 0 to decide whether the text box must hold a
                    // count.
                    offlineValue = MainWindow.OfflineController.G3Parameters.ZoneStopMode != 0 ? 1 : 0;
                    AssignValues(MainWindow.OfflineController.G3Parameters.ZoneStopMode);
                }
                else
                {
                    dzcZoneStopMode = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Stop_Mode;
                    AssignValues(dzcZoneStopMode);
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneStopModeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Marks the static button as selected with a green (96,200,0) background and light
        /// (233,240,240) text, and greys out the count button. As brush strings these colours are
        /// "#FF60C800" and "#FFE9F0F0", which the click and hover handlers compare against.
        /// </summary>
        private void colorStaticMode()
        {
            try
            {
                buttonName = "staticMode";
                staticMode.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                staticMode.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 00));
                countText.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                countMode.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorStaticMode - ZoneStopModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                
            }
        }

        /// <summary>
        /// The mirror of colorStaticMode. The count button's text colour is set through countText,
        /// not through the button's Foreground.
        /// </summary>
        private void colorCountMode()
        {
            try
            {
                buttonName = "countMode";
                countText.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                countMode.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 00));
                staticMode.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                staticMode.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorCountMode - ZoneStopModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                
            }
        }

        /// <summary>
        /// A mode of 0 hides the count label and box and selects static. Any other value, negative
        /// included, is written into the box and selects count mode; for example, 12 shows "12".
        /// The box text is left as it was when the mode is 0.
        /// </summary>
        public void AssignValues(int zoneStopMode)
        {
            try
            {
                if (zoneStopMode == 0)
                {
                    countModeLabel.Visibility = Visibility.Hidden;
                    countModeTextBox.Visibility = Visibility.Hidden;
                    colorStaticMode();
                }
                else
                {
                    countModeLabel.Visibility = Visibility.Visible;
                    countModeTextBox.Visibility = Visibility.Visible;
                    countModeTextBox.VerticalContentAlignment = System.Windows.VerticalAlignment.Center;
                    countModeTextBox.IsEnabled = true;
                    countModeTextBox.Text = Convert.ToString(zoneStopMode);
                    colorCountMode();
                }
                return;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ZoneStopModeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                
            }
        }

        /// <summary>
        /// Stages static mode. When connected, it stages it in EditController, and when offline in
        /// offlineValue. dzcZoneStopMode is reset in both cases, and the count text is cleared.
        /// </summary>
        private void Static_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                countModeLabel.Visibility = Visibility.Hidden;
                countModeTextBox.Visibility = Visibility.Hidden;
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.G3Parameters.ZoneStopMode = 0;
                }
                else
                {
                    offlineValue = 0;
                }
                dzcZoneStopMode = 0;
                countModeTextBox.Text = "";
                colorStaticMode();
                // colorStaticMode has just made this button light text on green, so the test
                // matches and the text turns dark (28,28,28) while the pointer is over it.
                // ButtonMouseLeave turns it light again.
                var x = sender as Button;
                if (x.Foreground.ToString() == "#FFE9F0F0" && x.Background.ToString() == "#FF60C800")
                {
                    x.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
                return;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Static_Click - ZoneStopModeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                
            }
            return;
        }

        /// <summary>
        /// Stages 1 only as a count-mode flag; Save takes the real count from the text box. Any
        /// text already in the box is kept.
        /// </summary>
        private void CountMode_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                countModeLabel.Visibility = Visibility.Visible;
                countModeTextBox.Visibility = Visibility.Visible;
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.G3Parameters.ZoneStopMode = 1;
                }
                else
                {
                    offlineValue = 1;
                }
                dzcZoneStopMode = 1;
                colorCountMode();
                // The pointer is over the button, so the count text gets the same dark colour that
                // ButtonMouseEnter would give it.
                countText.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                return;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CountMode_Click - ZoneStopModeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                
            }
            return;
        }

        /// <summary>
        /// Marks any typed text that holds a non-digit as handled, so typing can add only digits.
        /// TextChanged then caps the value at 60.
        /// </summary>
        private void CountModeTextBox_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                e.Handled = new Regex("[^0-9]+").IsMatch(e.Text);
                return;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CountModeTextBox_PreviewTextInput - ZoneStopModeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            return;
        }

        /// <summary>
        /// Throws away a staged click by reloading the stored value. Cancel is disabled while this
        /// runs and enabled again in finally.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Cancel.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    // The same test as the constructor and Save (controllerIsDZC only), so Cancel
                    // resets the value that Save compares.
                    if (MainWindow.controllerIsDZC == false)
                    {
                        AssignValues(MainWindow.MyZoneController.G3Parameters.ZoneStopMode);
                        // Copies the stored value back into EditController, so that after Cancel,
                        // Save sees no change to write.
                        MainWindow.EditController.G3Parameters.ZoneStopMode = MainWindow.MyZoneController.G3Parameters.ZoneStopMode;
                    }
                    else
                    {
                        dzcZoneStopMode = MainWindow.dualZoneController.Module_Parameter_Object.Zone_Stop_Mode;
                        AssignValues(dzcZoneStopMode);
                    }
                }
                else if (MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)
                {
                    offlineValue = MainWindow.OfflineController.G3Parameters.ZoneStopMode != 0 ? 1 : 0;
                    AssignValues(MainWindow.OfflineController.G3Parameters.ZoneStopMode);
                }
                else
                {
                    dzcZoneStopMode = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Stop_Mode;
                    AssignValues(dzcZoneStopMode);
                }
                return;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneStopModeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
            return;
        }

        /// <summary>
        /// Save is disabled while this runs. The finally block re-enables it and resets the cursor
        /// on every path, early returns included.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                // This carton check covers only targets that are not dual zone controllers; the
                // dual zone paths check their counts further down.
                if ((ZoneController.ControllerConnected && MainWindow.controllerIsDZC == false) || (ZoneController.ControllerConnected == false && MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4))
                {
                    if ((MainWindow.EditController.G3Parameters.ZoneStopMode != 0 && ZoneController.ControllerConnected) || (offlineValue != 0 && ZoneController.ControllerConnected == false))
                    {
                        // With count mode staged, an empty box or a count above 60 is refused.
                        // Text that Convert.ToInt32 cannot parse throws, and the catch logs it
                        // without saving.
                        if (countModeTextBox.Text == null || countModeTextBox.Text == "" || Convert.ToInt32(countModeTextBox.Text) > 60)
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("Number of cartons cannot be empty or greater than 60");
                            Mouse.OverrideCursor = Cursors.Arrow;
                            Save.IsEnabled = true;
                            return;
                        }
                    }
                }
                if (ZoneController.ControllerConnected)
                {
                    if (MainWindow.controllerIsDZC == false)
                    {
                        if (MainWindow.EditController.G3Parameters.ZoneStopMode != 0)
                        {
                            // Turns the staged flag 1 into the typed count. For example, "25"
                            // becomes 25.
                            MainWindow.EditController.G3Parameters.ZoneStopMode = Convert.ToInt32(countModeTextBox.Text);
                        }
                        // The controller is written only when the staged value differs from
                        // MyZoneController. Otherwise a warning says the value is already saved.
                        if (MainWindow.EditController.G3Parameters.ZoneStopMode != MainWindow.MyZoneController.G3Parameters.ZoneStopMode)
                        {
                            if (MainWindow.writeToController.WriteZoneStopMode(MainWindow.EditController.G3Parameters.ZoneStopMode) == true)
                            {
                                // After a successful write, the page shows the value that
                                // MyZoneController now holds.
                                AssignValues(MainWindow.MyZoneController.G3Parameters.ZoneStopMode);
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller controller");
                        }
                        mainWindow.UserControlFrame.Refresh();
                    }
                    else
                    {
                        // Dual zone online path. A nonzero staged mode is replaced by the box text
                        // through Convert.ToInt16. Empty text throws here, and the catch logs it.
                        if (dzcZoneStopMode != 0)
                        {
                            dzcZoneStopMode = Convert.ToInt16(countModeTextBox.Text);
                        }
                        // A count above 60 is not written; the box is reset to "60" so the user
                        // can save again.
                        if (dzcZoneStopMode > 60)
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Number of cartons cannot be empty or greater than 60");
                            countModeTextBox.Text = "60";
                            Mouse.OverrideCursor = Cursors.Arrow;
                            Save.IsEnabled = true;
                            return;
                        }
                        // The write happens only when the value changes and is not a zero count in
                        // count mode. For example, with 10 stored and "0" typed while the label is
                        // visible, the test fails and the warning at the other branch is shown.
                        if (MainWindow.dualZoneController.Module_Parameter_Object.Zone_Stop_Mode != dzcZoneStopMode && (dzcZoneStopMode != 0 || countModeLabel.Visibility != Visibility.Visible))
                        {
                            // The new mode is stored in the shared parameter object before the
                            // write, because WriteParametersToZone sends that whole object by ref.
                            // A count of at most 60 fits in a byte.
                            MainWindow.dualZoneController.Module_Parameter_Object.Zone_Stop_Mode = (byte)dzcZoneStopMode;
                            if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId) == true)
                            {
                                AssignValues(dzcZoneStopMode);
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // When the write fails, the parameters are read back from the zone
                                // into the same object it changed just above.
                                System.Threading.Thread.Sleep(0);
                                MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            // A visible count label with a value of 0 means a zero count was
                            // typed, so the carton warning is shown in place of "already saved".
                            if (dzcZoneStopMode == 0 && countModeLabel.Visibility == Visibility.Visible)
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Number of cartons cannot be empty or greater than 60");
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller controller");
                            }
                        }
                        mainWindow.UserControlFrame.Refresh();
                    }
                }
                else
                {
                    // Offline controllers are not written to a device. Save only updates the
                    // offline parameter object and shows the result.
                    if (MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)
                    {
                        MainWindow.OfflineController.G3Parameters.ZoneStopMode = offlineValue;
                        if (offlineValue == 1)
                        {
                            MainWindow.OfflineController.G3Parameters.ZoneStopMode = Convert.ToInt32(countModeTextBox.Text);
                        }
                        AssignValues(MainWindow.OfflineController.G3Parameters.ZoneStopMode);
                        mainWindow.UserControlFrame.Refresh();
                    }
                    else
                    {
                        // This offline dual zone path does no carton check here and relies on the
                        // TextChanged cap. Empty text makes Convert.ToInt16 throw, and the catch
                        // logs it with nothing stored.
                        if (dzcZoneStopMode != 0)
                        {
                            dzcZoneStopMode = Convert.ToInt16(countModeTextBox.Text);
                        }
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Stop_Mode = (byte)dzcZoneStopMode;
                        AssignValues(MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Stop_Mode);
                    }
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: changes saved successfully");
                }
                mainWindow.UserControlFrame.Refresh();
                return;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ZoneStopModeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
            return;
        }

        /// <summary>
        /// Caps the typed count at 60. For example, "75" raises a warning, becomes "60", and the
        /// caret moves to the end. Setting Text raises this handler again with "60", which passes.
        /// Digits too many for an Int32 make Convert throw an OverflowException, which the catch
        /// logs, leaving the text unchanged.
        /// </summary>
        private void CountModeTextBox_TextChanged(object sender, TextChangedEventArgs e)
        {
            try
            {
                var x = sender as TextBox;
                if (x.Text != "" && Convert.ToInt32(x.Text) > 60)
                {
                    if (Convert.ToInt32(x.Text) > 60)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Number of cartons cannot be greater than 60");
                    }
                    x.Text = "60";
                    x.SelectionStart = x.Text.Length;
                }
                return;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CountModeTextBox_TextChanged - ZoneStopModeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                
            }
            return;
        }

        /// <summary>
        /// Only the selected button changes on hover: its text turns dark (28,28,28). For count
        /// mode that text is countText, and for static mode the change happens only while the
        /// button is still light on green.
        /// </summary>
        private void ButtonMouseEnter(object sender, System.Windows.Input.MouseEventArgs e)
        {
            try
            {
                var x = sender as Button;
                if (buttonName == x.Name)
                {
                    if (buttonName == "countMode")
                    {
                        countText.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                    else
                    {
                        if (x.Foreground.ToString() == "#FFE9F0F0" && x.Background.ToString() == "#FF60C800")
                        {
                            x.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
                return;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - ZoneStopModeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            return;
        }

        /// <summary>
        /// Walks every Button in buttonGrid. The selected button gets its light text back, and
        /// every other button is set to dark text.
        /// </summary>
        private void ButtonMouseLeave(object sender, System.Windows.Input.MouseEventArgs e)
        {
            try
            {
                foreach (var control in buttonGrid.Children)
                {
                    if (control is Button)
                    {
                        var x = control as Button;
                        if (x.Name == buttonName)
                        {
                            if (buttonName == "countMode")
                            {
                                countText.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                            else
                            {
                                // "#FF1C1C1C" is the dark (28,28,28) text that ButtonMouseEnter or
                                // Static_Click set. The green check limits the restore to the
                                // selected button while it still has its selected background.
                                if (x.Foreground.ToString() == "#FF1C1C1C" && x.Background.ToString() == "#FF60C800")
                                {
                                    x.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                                }
                            }
                        }
                        else
                        {
                            x.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
                return;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - ZoneStopModeScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            return;
        }
    }
}
