/*
 * Lets the user pick the controller's tracking mode from a grid of buttons, where a button's
 * position among the grid's children is the mode value. AssignValues and TrackingOperation_Click
 * both recolor every button: the chosen one gets light text on green and the rest dark text on
 * gray. Both also record the choice in buttonName and the static dzcTrackingOperation. Save casts
 * that index to Enable_Type_e and writes it to the live controller or to the offline copy, while
 * Cancel reloads the stored mode. The mouse enter and leave handlers swap the chosen button's text
 * color by comparing brush strings against those colors.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;


namespace PritaFen.Screens.DZCSettings
{
    /// <summary>
    /// Interaction logic for TrackingOperationScreen.xaml
    /// </summary>
    public partial class TrackingOperationScreen : Page
    {
        /// <summary>
        /// Static, so the chosen index is shared by every instance of this page and survives
        /// leaving and reopening it; a new page overwrites it only when the stored mode matches a
        /// button position.
        /// </summary>
        private static int dzcTrackingOperation;

        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Name of the highlighted button, which the hover handlers compare against.
        /// </summary>
        private string buttonName = string.Empty;
        public TrackingOperationScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;
                if (Classes.ZoneController.ControllerConnected)
                {
                    // The mode is narrowed to a byte before it is matched against button
                    // positions.
                    AssignValues((Byte)MainWindow.dualZoneController.Module_Parameter_Object.Tracking_Mode);
                }
                else
                {
                    AssignValues((Byte)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Tracking_Mode);
                }
                
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "TrackingOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }

            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }

        }

        /// <summary>
        /// Walks the grid in child order, counting positions from 0. The button whose position
        /// equals the mode is highlighted and recorded, and the others are reset; for example, mode
        /// 2 highlights the third child. A mode with no matching position highlights nothing and
        /// keeps the earlier buttonName and static value. The parameter hides the static field, so
        /// the field is written through the class name, and every child must be a Button or the
        /// foreach cast throws.
        /// </summary>
        private void AssignValues(Int32 dzcTrackingOperation)
        {
            Int32 i = 0;
            foreach (Button button in trackingOperationGrid.Children)
            {
                if (dzcTrackingOperation == i)
                {
                    buttonName = button.Name;
                    TrackingOperationScreen.dzcTrackingOperation = dzcTrackingOperation;
                    // Selected colors. These brushes print as #FFE9F0F0 and #FF60C800, the strings
                    // the hover handlers test for.
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    // Unselected colors; this foreground prints as #FF1C1C1C.
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }
                i++;
            }
        }
        private void TrackingOperation_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Int32 i = 0;
                Button button = sender as Button;
                // Counts positions the same way as AssignValues, so the saved index is the one
                // AssignValues would highlight for that mode.
                foreach (Button b in trackingOperationGrid.Children)
                {
                    // Buttons are matched by Name, so grid buttons need distinct names.
                    if (button.Name == b.Name)
                    {
                        buttonName = button.Name;
                        dzcTrackingOperation = i;
                        b.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        b.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        b.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        b.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                    i++;
                }

                // The clicked button is under the pointer, so once it is highlighted its text is
                // set to the dark color that ButtonMouseEnter applies on hover.
                if (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "TrackingOperation_Click - TrackingOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
           
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;
                // Reloads from the same source as the constructor, discarding the unsaved choice.
                if (Classes.ZoneController.ControllerConnected)
                {
                    AssignValues((Byte)MainWindow.dualZoneController.Module_Parameter_Object.Tracking_Mode);
                }
                else
                {
                    AssignValues((Byte)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Tracking_Mode);
                }


            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - TrackingOperationScreen", " ", ex.Message, DateTime.Now.ToString());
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

                if (Classes.ZoneController.ControllerConnected)
                {
                    // Compares as bytes and writes only when the chosen index differs from the
                    // live mode.
                    if (((Byte)MainWindow.dualZoneController.Module_Parameter_Object.Tracking_Mode) != (Byte)dzcTrackingOperation)
                    {
                        // The shared parameter object is changed before the write, since the whole
                        // object is passed by ref.
                        MainWindow.dualZoneController.Module_Parameter_Object.Tracking_Mode = (Classes.Enable_Type_e)((Byte)dzcTrackingOperation);

                        if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                        }
                        else
                        {
                            System.Threading.Thread.Sleep(0);
                            // After a failed write the object holds the unsent mode, so it is read
                            // back from the zone.
                            MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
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
                    // Offline saves go straight into the offline copy without any comparison, so
                    // even an unchanged value reports success.
                    MainWindow.dualZoneController.Offline_Module_Parameter_Object.Tracking_Mode = (Classes.Enable_Type_e)((Byte)dzcTrackingOperation);
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }

                // Refreshes the main window's frame on every path through the try.
                mainWindow.UserControlFrame.Refresh();
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - TrackingOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }

            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button button = sender as Button;
                // Only the highlighted button, while it still shows the selected colors, changes:
                // its text turns dark and the green background stays.
                if ((buttonName == button.Name) && (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800"))
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - TrackingOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
           
        }

        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Uses an is check, so any child that is not a button is skipped here.
                foreach (Object obj in trackingOperationGrid.Children)
                {
                    if (obj is System.Windows.Controls.Button)
                    {
                        Button button = obj as Button;
                        if (button.Name == buttonName)
                        {
                            // Restores the light text only when the selected button still shows
                            // the dark hover text on green.
                            if (button.Foreground.ToString() == "#FF1C1C1C" && button.Background.ToString() == "#FF60C800")
                            {
                                button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            // Every other button gets dark text, and its background is left
                            // untouched.
                            button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }

                    }
                }
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - TrackingOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            
        }



    }
}
