/*
 * Lets the user view and edit the jam timer in milliseconds, while the controller stores it as a
 * byte counting 100 ms steps, so values are multiplied by 100 on load and divided by 100 on save.
 * A textbox and a slider mirror each other through their change handlers, and isTextboxUsed tells
 * the slider handler whether to round. With a controller connected, saving updates the live
 * parameter object and writes it to the zone; otherwise only the offline parameter object changes.
 * Handlers log exceptions to the XML log instead of letting them escape.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using PritaFen.Classes;
using System.Windows.Automation;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Text.RegularExpressions;
using System.Security.AccessControl;
using static System.Windows.Forms.DataFormats;
using System.Threading;
using Microsoft.Win32;
using System.Windows.Threading;
using System.Windows.Markup;
using Label = System.Windows.Controls.Label;

namespace PritaFen.Screens.DZCSettings
{
    public partial class JamTimerScreen : Page
    {
        private MainWindow mainWindow = (MainWindow)System.Windows.Application.Current.MainWindow;
        /// <summary>
        /// Set by JamTimer_TextChanged and cleared by JamTimerSlider_ValueChanged; while true, the
        /// slider handler copies its value unrounded, so a typed 1250 is not snapped to 1200.
        /// </summary>
        private bool isTextboxUsed = false;
        public JamTimerScreen()
        {

            try {
                InitializeComponent();

                Mouse.OverrideCursor = Cursors.Wait;

                // Reads the connected controller's parameters when one is attached, otherwise the
                // offline copy; a stored 12 is shown as 1200.
                if (ZoneController.ControllerConnected)
                {
                    jamTimer.Text = (MainWindow.dualZoneController.Module_Parameter_Object.Jam_Timer * 100).ToString();
                }
                else
                {
                    jamTimer.Text = (MainWindow.dualZoneController.Offline_Module_Parameter_Object.Jam_Timer * 100).ToString();
                }
            } catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "JamTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            } finally {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Discards edits by reloading the stored value with the same ×100 conversion as the
        /// constructor, with the button disabled until finally.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try {
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;
                //Load the current configuration
                if (ZoneController.ControllerConnected)
                {
                    jamTimer.Text = (MainWindow.dualZoneController.Module_Parameter_Object.Jam_Timer * 100).ToString();
                }
                else
                {
                    jamTimer.Text = (MainWindow.dualZoneController.Offline_Module_Parameter_Object.Jam_Timer * 100).ToString();
                }
            } catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - JamTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            } finally {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                int raw_Jam_Timer = 0;
                // An empty box only produces a warning and nothing is stored; text that is not a
                // number makes Convert.ToInt32 throw, and the catch logs it.
                if (jamTimer.Text != "")
                {
                    //Save only if there is a change in the timer value
                    raw_Jam_Timer = Convert.ToInt32(jamTimer.Text);

                    //Convert to multiples of 100 ms, round down
                    if (raw_Jam_Timer % 100 != 0)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer value rounded to nearest increment of 100 ms");

                        // Rounds down by integer division: 1250 / 100 = 12, and 12 * 100 = 1200.
                        raw_Jam_Timer = Convert.ToUInt16((Convert.ToInt32(jamTimer.Text) / 100) * 100);
                    }
                    //The timer value is represented as an integer, that has to be multiplied by 100 ms to get actual value
                    Byte Jam_Timer = Convert.ToByte(raw_Jam_Timer / 100);

                    // The byte above is 12 for 1200 ms; anything over 25500 ms would make
                    // Convert.ToByte throw, and the 15000 ms cap in JamTimer_TextChanged limits it
                    // to 150.
                    if (ZoneController.ControllerConnected)
                    {
                        // An unchanged value is not written to the zone.
                        if (Jam_Timer != MainWindow.dualZoneController.Module_Parameter_Object.Jam_Timer)
                        {
                            MainWindow.dualZoneController.Module_Parameter_Object.Jam_Timer = Jam_Timer;
                            // The shared parameter object is changed before the write and passed
                            // by reference, so it holds the new value even if the write fails.
                            Boolean writeSuccess = MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);

                            if (writeSuccess)
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // Thread.Sleep(0) yields the rest of the time slice; the read-back
                                // then makes the in-memory parameters match the controller again.
                                Thread.Sleep(0);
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
                        // Offline, the value is kept only in the offline parameter object and
                        // nothing is sent.
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Jam_Timer = Jam_Timer;
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a value for Jam timer");
                }
              
                mainWindow.UserControlFrame.Refresh();
            } catch(Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - JamTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            } finally {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Sets the flag first so the slider update below is not rounded. Text above 15000 is
        /// replaced with "15000", which raises this handler again with the capped value. Empty text
        /// makes Convert.ToInt32 throw a FormatException, so the slider keeps its position and the
        /// error is logged.
        /// </summary>
        private void JamTimer_TextChanged(object sender, TextChangedEventArgs e)
        {
            try {
                isTextboxUsed = true;

                // Cap the timer at 15,000 ms
                if (Convert.ToInt32((sender as TextBox).Text) > 15000) {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer value cannot be greater than 15000 milliseconds (15 seconds)");
                    (sender as TextBox).Text = "15000";
                }

                jamTimerSlider.Value = Convert.ToInt32((sender as TextBox).Text);
            } catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "JamTimer_TextChanged - JamTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// A drag (flag clear) snaps to 100 ms steps: 1249 / 100 = 12.49, rounded to 12, gives
        /// 1200; Math.Round rounds halves to even, so 1250 also gives 1200 and 1350 gives 1400. A
        /// change that came from the textbox is written back as a plain integer. Writing Text
        /// re-enters JamTimer_TextChanged, which sets the flag again, so it is cleared at the end
        /// to keep the next drag rounded.
        /// </summary>
        private void JamTimerSlider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            try {
                if (!isTextboxUsed)
                {
                    jamTimer.Text = Convert.ToString(Math.Round(e.NewValue / 100.0) * 100.0);
                }
                else
                {
                    jamTimer.Text = Convert.ToString(Convert.ToInt32(e.NewValue));
                }

                isTextboxUsed = false;
            } catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "JamTimerSlider_ValueChanged - JamTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void JamTimer_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try {
               // Marking the input handled drops it, so any typed text containing a non-digit
               // never reaches the box.
               e.Handled = Regex.IsMatch(e.Text, "[^0-9]+");
            } catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "JamTimer_PreviewTextInput - JamTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
