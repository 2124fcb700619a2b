/*
 * A WPF page that shows and edits the dual zone controller's cascaded release timer in
 * milliseconds, while the stored parameter counts 10 ms steps. On load and on Cancel the textbox
 * is filled from the live module parameters when a controller is connected, otherwise from the
 * offline copy. The textbox and slider update each other through their change handlers, and
 * isTextboxUsed tells the slider handler whether to snap to a multiple of 10. Save turns the text
 * back into 10 ms steps and writes it either to the connected zone or to the offline object. Every
 * handler logs exceptions instead of rethrowing them.
 */
using PritaFen.Classes;
using System;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for CascadeReleaseTimerScreen.xaml
    /// </summary>
    public partial class CascadeReleaseTimerScreen : Page
    {
        /// <summary>
        /// Set by the textbox handler just before it moves the slider. The slider handler then
        /// copies the value unchanged instead of rounding it, and clears the flag after each
        /// change.
        /// </summary>
        private bool isTextboxUsed = false;

        /// <summary>
        /// Used only by Save to refresh the hosting frame after a save attempt.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public CascadeReleaseTimerScreen()
        {
            try
            {
                InitializeComponent();

                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                   // The parameter is in 10 ms steps, so a stored 25 is shown as 250. Setting Text
                   // fires TextChanged, which moves the slider to match.
                   cascadeReleaseTimer.Text = (MainWindow.dualZoneController.Module_Parameter_Object.Cascaded_Release_Timer * 10).ToString();
                }
                else
                {
                   cascadeReleaseTimer.Text = (MainWindow.dualZoneController.Offline_Module_Parameter_Object.Cascaded_Release_Timer * 10).ToString();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CascadeReleaseTimerScreen", " ", ex.Message, System.DateTime.Now.ToString());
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
                Cancel.IsEnabled = false;

                Mouse.OverrideCursor = Cursors.Wait;
                //-------------Revert back to ORIGINAL CONTROLLER VALUE ------------
                if (ZoneController.ControllerConnected)
                {
                    // Discards unsaved edits by reloading the same source the constructor used.
                    cascadeReleaseTimer.Text = (MainWindow.dualZoneController.Module_Parameter_Object.Cascaded_Release_Timer * 10).ToString();
                }
                else
                {
                    cascadeReleaseTimer.Text = (MainWindow.dualZoneController.Offline_Module_Parameter_Object.Cascaded_Release_Timer * 10).ToString();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - CascadeReleaseTimerScreen", " ", ex.Message, System.DateTime.Now.ToString());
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

                int cascdeReleaseSetValue = 0;

                // An empty box is rejected here because Convert.ToInt32 throws on an empty string.
                if (cascadeReleaseTimer.Text != "")
                {
                    cascdeReleaseSetValue = Convert.ToInt32(cascadeReleaseTimer.Text);
                    // Example: 255 shows the warning, and integer division gives 255 / 10 * 10 =
                    // 250.
                    if (cascdeReleaseSetValue % 10 != 0)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer value rounded to nearest increment of 10 ms");
                        cascdeReleaseSetValue = Convert.ToUInt16(Convert.ToInt32(cascadeReleaseTimer.Text) / 10 * 10);

                    }
                    // Converts milliseconds to 10 ms steps, e.g. 250 becomes 25. When the text
                    // parses, the TextChanged handler keeps it at or below 2500, so the result
                    // here is at most 250.
                    cascdeReleaseSetValue = cascdeReleaseSetValue / 10;

                    if (ZoneController.ControllerConnected)
                    {
                        // The zone is written only when the value differs from the live parameter.
                        // Otherwise the user is warned that the value is already saved.
                        if (cascdeReleaseSetValue != MainWindow.dualZoneController.Module_Parameter_Object.Cascaded_Release_Timer)
                        {
                            // The live object is changed before the write, and it is passed by ref
                            // to WriteParametersToZone.
                            MainWindow.dualZoneController.Module_Parameter_Object.Cascaded_Release_Timer = (byte)cascdeReleaseSetValue;

                            if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                System.Threading.Thread.Sleep(0);
                                // On failure the parameters are reread from the zone. This keeps
                                // the live object from holding a value the controller never
                                // accepted.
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
                        // Offline, only the in-memory offline object changes, and nothing is sent
                        // to a controller.
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Cascaded_Release_Timer = (byte)cascdeReleaseSetValue;
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a value for Cascade Release timer");
                }
                // Runs after any outcome, including the empty-text warning.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - CascadeReleaseTimerScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void CascadeReleaseTimer_TextChanged(object sender, TextChangedEventArgs e)
        {
            try
            {
                isTextboxUsed = true;
                // Text that is empty or not a number throws here. The exception is logged and the
                // slider is left unchanged. Assigning "2500" raises this handler again with the
                // capped text.
                if (Convert.ToInt32((sender as TextBox).Text) > 2500)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer value cannot be greater than 2500 milliseconds");
                    (sender as TextBox).Text = "2500";
                }
                // Moving the slider raises ValueChanged, which, with the flag set, writes the same
                // integer back without rounding.
                cascadeReleaseSlider.Value = (double)Convert.ToInt32((sender as TextBox).Text);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CascadeReleaseTimer_TextChanged - CascadeReleaseTimerScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        private void CascadeReleaseSlider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            try
            {
                if (!isTextboxUsed)
                {
                    // For slider drags, the value snaps to 10 ms. Example: 1234 becomes 123.4,
                    // rounds to 123, and gives 1230. Math.Round uses banker's rounding by default,
                    // so 125 becomes 12.5, rounds to 12, and gives 120.
                    cascadeReleaseTimer.Text = Convert.ToString(Math.Round(((e.NewValue / 10)))*10);
                }
                else
                {
                    // The value came from typed text, so it is echoed back as is to avoid changing
                    // what the user typed.
                    cascadeReleaseTimer.Text = Convert.ToString(Convert.ToInt32(e.NewValue));
                }
                isTextboxUsed = false;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CascadeReleaseSlider_ValueChanged - CascadeReleaseTimerScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        private void CascadeReleaseTimer_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                // Marking the event handled drops any typed input that contains a non-digit, so
                // only digits reach the box.
                e.Handled = Regex.IsMatch(e.Text, "[^0-9]+");
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CascadeReleaseTimer_PreviewTextInput - CascadeReleaseTimerScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
    }
}
