/*
 * Shows and edits the zone length of a dual zone controller, in inches according to the warnings,
 * with a text box and a slider. Values are read from the live parameter object when
 * ZoneController.ControllerConnected is true and from the offline copy otherwise. Save clamps the
 * entry to 12–120 and stores it as a byte. It then either writes the whole parameter object to the
 * zone or updates the offline copy, and refreshes the main window's frame. Each handler logs its
 * exceptions through MainWindow.logFile and does not rethrow them.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Text.RegularExpressions;

namespace PritaFen.Screens.DZCSettings
{
    /// <summary>
    /// Interaction logic for ZoneLengthScreen.xaml
    /// </summary>
    public partial class ZoneLengthScreen : Page
    {
        private bool isTextboxUsed;

        /// <summary>
        /// Taken from the application's main window; the 'as' cast gives null if that window is not
        /// a MainWindow.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        public ZoneLengthScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;
                if (Classes.ZoneController.ControllerConnected)
                {
                    Byte dzcZoneLength = MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length;
                    // The slider is set before the text here. Its ValueChanged handler writes the
                    // rounded slider value into the box, and the next line then overwrites the box
                    // with the stored byte.
                    this.zoneLengthSlider.Value = MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length;
                    this.zoneLength.Text = dzcZoneLength.ToString();
                }
                else
                {
                    Byte dzcZoneLength = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Length;
                    this.zoneLengthSlider.Value = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Length;
                    this.zoneLength.Text = dzcZoneLength.ToString();
                }
                
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneLengthScreen", " ", ex.Message, DateTime.Now.ToString());
            }

            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                this.Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;
                if (Classes.ZoneController.ControllerConnected)
                {
                    // Only the text box is reloaded; the slider keeps its position until the next
                    // Save or slider move.
                    this.zoneLength.Text = MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length.ToString();
                }
                else
                {
                    this.zoneLength.Text = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Length.ToString();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneLengthScreen", " ", ex.Message, DateTime.Now.ToString());
            }

            finally
            {
                this.Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                // Starts at 0 and is set from the text only after clamping.
                Byte dzcZoneLength = 0;

                if (this.zoneLength.Text != "")
                {
                    // Clamps to 12–120. For example, 200 warns and becomes 120, 6 becomes 12, and
                    // 48 passes unchanged. This range fits in a byte, so Convert.ToByte below
                    // cannot overflow. A digit string too long for Int32 throws and is logged, and
                    // nothing is saved.
                    if (Convert.ToInt32(this.zoneLength.Text) > 120)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Zone Length value cannot be greater than 120 inches");
                        this.zoneLength.Text = "120";

                    }
                    else if (Convert.ToInt32(this.zoneLength.Text) < 12)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Zone Length value cannot be less than 12 inches");
                        this.zoneLength.Text = "12";

                    }
                    // The slider follows the clamped text, and its handler writes the value back
                    // into the box before the box is parsed.
                    this.zoneLengthSlider.Value = Convert.ToInt32(this.zoneLength.Text);

                    dzcZoneLength = Convert.ToByte(this.zoneLength.Text);
                    if (Classes.ZoneController.ControllerConnected)
                    {
                        // An unchanged value is not written; a warning is shown instead.
                        if (dzcZoneLength != MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length)
                        {

                            // The object is updated before the write because WriteParametersToZone
                            // takes the whole object by ref.
                            MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length = dzcZoneLength;

                            if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                System.Threading.Thread.Sleep(0);
                                // After a failed write the object is re-read from the zone so it
                                // no longer holds the unsent length.
                                MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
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
                        // Offline, only the offline copy changes and nothing is sent.
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Length = dzcZoneLength;
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                    }

                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a value for Zone Length");
                }

                // Refreshes the main window's frame on every path, including the warning paths.
                mainWindow.UserControlFrame.Refresh();
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ZoneLengthScreen", " ", ex.Message, DateTime.Now.ToString());
            }

            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void ZoneLength_TextChanged(object sender, TextChangedEventArgs e)
        {
            try
            {
                this.isTextboxUsed = true;
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneLength_TextChanged - ZoneLengthScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void ZoneLengthSlider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            try
            {
                // Rounded to the nearest int, with midpoints going to even; for example, 30.5
                // shows as 30 and 31.5 as 32.
                this.zoneLength.Text = Convert.ToString(Convert.ToInt32(e.NewValue));
                isTextboxUsed = false;
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneLengthSlider_ValueChanged - ZoneLengthScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void ZoneLength_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                // Blocks typed text that contains any non-digit, keeping signs and decimal points
                // out of the box.
                e.Handled = new Regex("[^0-9]+").IsMatch(e.Text);
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneLength_PreviewTextInput - ZoneLengthScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
