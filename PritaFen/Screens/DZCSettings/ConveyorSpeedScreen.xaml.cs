/*
 * Shows and edits the conveyor speed of a dual zone controller with a text box and a slider that
 * are kept in step. Values come from the live parameter object when
 * ZoneController.ControllerConnected is true, and from the offline copy otherwise. Cancel reloads
 * the stored value from that same source. Save clamps the entry to 20–500, then either writes it
 * to the controller or stores it in the offline copy, and finally refreshes the main window's
 * frame. Each handler catches its exceptions and logs them through MainWindow.logFile instead of
 * rethrowing.
 */
using System;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using PritaFen.Classes;

namespace PritaFen.Screens.DZCSettings
{
    /// <summary>
    /// Interaction logic for ConveyorSpeedScreen.xaml
    /// </summary>
    public partial class ConveyorSpeedScreen : Page
    {
        private bool isTextboxUsed;
        /// <summary>
        /// Holds the speed last loaded from the parameter object; Save clears it and then refills
        /// it from the text before comparing and writing.
        /// </summary>
        private ushort conveyorSpeedVal;

        /// <summary>
        /// Resolved once per page from the running application's main window; the 'as' cast gives
        /// null if that window is not a MainWindow.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
       
        public ConveyorSpeedScreen()
        {
            try
            {
                InitializeComponent();
                // The wait cursor is shown while parameters are read, and the finally block
                // restores the arrow even when loading fails.
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    conveyorSpeedVal = MainWindow.dualZoneController.Module_Parameter_Object.Conveyor_Speed;
                    // The text is filled first and then the slider. Setting the slider raises
                    // ConveyorSpeeedSlider_ValueChanged, which writes the slider's value back into
                    // the box, so the box ends up showing what the slider accepted.
                    this.conveyorSpeed.Text = conveyorSpeedVal.ToString();
                    this.conveyorSpeeedSlider.Value = Convert.ToInt32(this.conveyorSpeed.Text);
                }
                else
                {
                    conveyorSpeedVal = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Conveyor_Speed;
                    this.conveyorSpeed.Text = conveyorSpeedVal.ToString();
                    this.conveyorSpeeedSlider.Value = Convert.ToInt32(this.conveyorSpeed.Text);
                }
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConveyorSpeedScreen", " ", ex.Message, DateTime.Now.ToString());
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
                // The button stays disabled until the reload finishes and is re-enabled in
                // finally.
                this.Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;
               
                if (ZoneController.ControllerConnected)
                {
                    // Discards unsaved edits by reloading the stored value from the same source
                    // the constructor used.
                    this.conveyorSpeed.Text = MainWindow.dualZoneController.Module_Parameter_Object.Conveyor_Speed.ToString();
                    this.conveyorSpeeedSlider.Value = Convert.ToInt32(this.conveyorSpeed.Text);
                }
                else
                {
                    this.conveyorSpeed.Text = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Conveyor_Speed.ToString();
                    this.conveyorSpeeedSlider.Value = Convert.ToInt32(this.conveyorSpeed.Text);
                }
                
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ConveyorSpeedScreen", " ", ex.Message, DateTime.Now.ToString());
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
                // Cleared so that an empty or failed entry never carries an earlier value into the
                // write.
                this.conveyorSpeedVal = 0;

                // Empty text only shows a warning and skips saving; the frame is still refreshed
                // below.
                if (this.conveyorSpeed.Text != "")
                {
                    // Clamps to 20–500. For example, 650 warns and becomes 500, 5 becomes 20, and
                    // 250 passes unchanged. A digit string too long for Int32 makes Convert throw,
                    // which the catch logs without saving anything.
                    if (Convert.ToInt32(this.conveyorSpeed.Text) > 500)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Conveyor Speed value cannot be greater than 500 fpm");
                        this.conveyorSpeed.Text = "500";

                    }
                    else if (Convert.ToInt32(this.conveyorSpeed.Text) < 20)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Conveyor Speed value cannot be less than 20 fpm");
                        this.conveyorSpeed.Text = "20";

                    }
                    // The slider follows the clamped text, and its ValueChanged handler rewrites
                    // the text from the slider value before the parse below.
                    this.conveyorSpeeedSlider.Value = Convert.ToInt32(this.conveyorSpeed.Text);

                    this.conveyorSpeedVal = Convert.ToUInt16(this.conveyorSpeed.Text);
                    if (ZoneController.ControllerConnected)
                    {
                        // Writes only when the value differs from the live parameter object; an
                        // equal value just shows a warning.
                        if (this.conveyorSpeedVal != MainWindow.dualZoneController.Module_Parameter_Object.Conveyor_Speed)
                        {
                            // The shared parameter object is changed before the write because
                            // WriteParametersToZone receives the whole object by ref.
                            MainWindow.dualZoneController.Module_Parameter_Object.Conveyor_Speed = this.conveyorSpeedVal;

                            if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                System.Threading.Thread.Sleep(0);
                                // After a failed write the object already holds the unsent speed,
                                // so it is read back from the zone to match the controller again.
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
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Conveyor_Speed = conveyorSpeedVal;
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a value for Conveyor Speed");
                }

                // Runs on every path through the try, including the warning paths.
                mainWindow.UserControlFrame.Refresh();
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ConveyorSpeedScreen", " ", ex.Message, DateTime.Now.ToString());
            }

            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void ConveyorSpeed_TextChanged(object sender, TextChangedEventArgs e)
        {
            try
            {
                this.isTextboxUsed = true;
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConveyorSpeed_TextChanged - ConveyorSpeedScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void ConveyorSpeeedSlider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            try
            {
                // The slider's double is rounded to the nearest int, with midpoints going to even;
                // for example, 123.6 shows as 124.
                this.conveyorSpeed.Text = Convert.ToString(Convert.ToInt32(e.NewValue));
                this.isTextboxUsed = false;
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConveyorSpeeedSlider_ValueChanged - ConveyorSpeedScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void ConveyorSpeed_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                // Rejects any typed text that contains a non-digit, so signs and decimal points
                // never reach the box.
                e.Handled = new Regex("[^0-9]+").IsMatch(e.Text);
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConveyorSpeed_PreviewTextInput - ConveyorSpeedScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
