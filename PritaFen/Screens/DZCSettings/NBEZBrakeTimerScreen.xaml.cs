/*
 * Shows and edits the NBEZ brake timer with a text box and a slider that follow each other. On
 * load and on Cancel, the box is filled from the live parameter object when a controller is
 * connected, and from the offline parameter object when it is not. Save parses the box and stores
 * it as a byte in the matching object. When connected, it also writes the whole parameter object
 * to the zone, and re-reads it from the zone if that write fails. Every handler catches its
 * exceptions and logs the message through MainWindow.logFile instead of showing it.
 */
using System;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.DZCSettings
{
    /// <summary>
    /// Interaction logic for NBEZBrakeTimerScreen.xaml
    /// </summary>
    public partial class NBEZBrakeTimerScreen : Page
    {
        bool isTextboxUsed;
        /// <summary>
        /// Instance handle used only to refresh UserControlFrame after Save; everything else is
        /// reached through MainWindow's static members.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public NBEZBrakeTimerScreen()
        {
            try
            {
                InitializeComponent();
                // The wait cursor is set after InitializeComponent, and the finally block restores
                // the arrow even when reading the stored value throws.
                Mouse.OverrideCursor = Cursors.Wait;
                
                int nbezBrakeTimerValue;

                // Constructor, Cancel and Save all make the same connected/offline choice, so the
                // screen always reads and writes the same object.
                if (Classes.ZoneController.ControllerConnected)
                {
                    nbezBrakeTimerValue = MainWindow.dualZoneController.Module_Parameter_Object.NBEZ_Brake_Timer;
                    nbezBrakeTimer.Text = nbezBrakeTimerValue.ToString();
                }
                else
                {
                    nbezBrakeTimerValue = MainWindow.dualZoneController.Offline_Module_Parameter_Object.NBEZ_Brake_Timer;
                    nbezBrakeTimer.Text = nbezBrakeTimerValue.ToString();
                }
            }
            catch (Exception ex)
            {
                // Only the message is logged, and the box keeps whatever text it had when the
                // exception occurred.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NBEZBrakeTimerScreen", " ", ex.Message, DateTime.Now.ToString());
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
                // Disabling the button blocks a second click while this runs; the finally block
                // re-enables it on every path.
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;

                if (Classes.ZoneController.ControllerConnected)
                {
                    // Cancel discards unsaved edits by reloading the stored value; nothing is sent
                    // to the controller.
                    nbezBrakeTimer.Text = MainWindow.dualZoneController.Module_Parameter_Object.NBEZ_Brake_Timer.ToString();
                }
                else
                {
                    nbezBrakeTimer.Text = MainWindow.dualZoneController.Offline_Module_Parameter_Object.NBEZ_Brake_Timer.ToString();
                }
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - NBEZBrakeTimerScreen", " ", ex.Message, DateTime.Now.ToString());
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

                int nbezBrakeTimerValue = 0;

                // An empty box skips any write and shows a warning, but the frame refresh below
                // still runs.
                if (nbezBrakeTimer.Text != "")
                {
                    // Non-numeric text throws FormatException and digits beyond Int32 range throw
                    // OverflowException; both land in the catch and are only logged.
                    nbezBrakeTimerValue = Convert.ToInt32(nbezBrakeTimer.Text);

                    if (Classes.ZoneController.ControllerConnected)
                    {
                        // Comparing first avoids a needless write; an unchanged value only shows a
                        // warning.
                        if (nbezBrakeTimerValue != MainWindow.dualZoneController.Module_Parameter_Object.NBEZ_Brake_Timer)
                        {                            
                            // The in-memory object is changed before the write, so if the write
                            // fails it holds an unsaved value until the re-read below replaces it.
                            MainWindow.dualZoneController.Module_Parameter_Object.NBEZ_Brake_Timer = (byte)nbezBrakeTimerValue;

                            if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                                                                                    ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                System.Threading.Thread.Sleep(0);
                                // Re-reading after a failed write makes the in-memory parameters
                                // match what the zone actually holds.
                                MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, 
                                                                                     ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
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
                        // Offline, only the in-memory object changes, and there is no comparison
                        // with the stored value, so the success message shows even for an
                        // unchanged value.
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.NBEZ_Brake_Timer = (byte)nbezBrakeTimerValue;
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a value for NBEZ Brake timer");
                }

                // Runs on every path that does not throw, including the empty-box warning.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - NBEZBrakeTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void NBEZBrakeTimer_TextChanged(object sender, TextChangedEventArgs e)
        {
            try
            {
                isTextboxUsed = true;

                // Typing "300" shows the warning and sets the text to "250", which raises this
                // handler again; "250" then passes the check. Clearing the box makes
                // Convert.ToInt32 throw on the empty string, so the slider keeps its old value.
                if (Convert.ToInt32((sender as TextBox).Text) > 250)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer value cannot be greater than 250 seconds");
                    (sender as TextBox).Text = "250";
                }

                // Re-reads Text so the slider gets the capped value rather than the typed one.
                nbezBrakeTimerSlider.Value = Convert.ToInt32((sender as TextBox).Text);
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NBEZBrakeTimer_TextChanged - NBEZBrakeTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void NBEZBrakeTimer_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            try
            {
                // Convert.ToInt32(double) rounds to nearest with ties to even, so 2.5 gives "2"
                // and 3.5 gives "4".
                nbezBrakeTimer.Text = Convert.ToString(Convert.ToInt32(e.NewValue));
                isTextboxUsed = false;
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NBEZBrakeTimer_ValueChanged - NBEZBrakeTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void NBEZBrakeTimer_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                // Marking the event handled cancels any input containing a non-digit, such as "a"
                // or "-"; input made only of digits goes through.
                e.Handled = (Regex.IsMatch(e.Text, "[^0-9]+"));
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NBEZBrakeTimer_PreviewTextInput - NBEZBrakeTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
