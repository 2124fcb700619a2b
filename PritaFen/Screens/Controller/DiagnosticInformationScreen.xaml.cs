/*
 * Shows a connected zone controller's diagnostic counters and elapsed times on a WPF page, and can
 * clear them or save a report. The constructor and the read/refresh and clear handlers get a
 * ReadDiagnostics object through MainWindow.diagInfo and pass it to AssignDiagnosticValues. That
 * method turns the minute counts into "days hrs mins" text and fills the page's text blocks; when
 * no controller is connected, a parameterless overload fills them with zeros instead. The save
 * handler builds a report through MainWindow.generateDiagnosticInfo and writes it to a text file
 * the user picks. Every handler checks ZoneController.ControllerConnected first, logs exceptions
 * through MainWindow.logFile instead of rethrowing them, and restores the cursor in finally.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Threading;
using PritaFen.Classes;
using PritaFen.Windows;
using Microsoft.Win32;
using System.IO;

namespace PritaFen.Screens.Controller
{
    /// <summary>
    /// Interaction logic for DiagnosticInformationScreen.xaml
    /// </summary>
    public partial class DiagnosticInformation : Page
    {
        /// <summary>
        /// The as-cast gives null rather than throwing if the application's main window is not a
        /// MainWindow; the rest of this page reaches MainWindow only through its static members.
        /// </summary>
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;

        public DiagnosticInformation()
        {
            // When a controller is connected and controllerIsDZC is true, nothing is fetched and
            // no toast is shown, so the text blocks keep whatever InitializeComponent gave them.
            try
            {
                InitializeComponent();
                if (ZoneController.ControllerConnected == true)
                {
                    if (MainWindow.controllerIsDZC == false)
                    {
                        // The read runs synchronously on the UI thread, so the wait cursor covers
                        // it; the finally block sets the arrow back.
                        System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                        Thread.Sleep(0);
                        ReadDiagnostics diagNew = MainWindow.diagInfo.GetDiagnosticInfo();
                        Thread.Sleep(0);
                        // A null result is treated as a failed read, and the text blocks are left
                        // as they were.
                        if (diagNew != null)
                        {
                            AssignDiagnosticValues(diagNew);
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("Failed to fetch Diagnostic Information for the controller connected. Please refresh and try again later");
                        }
                    }
                }
                else
                {
                    // With no controller connected, the zero overload fills every field before the
                    // warning is shown, so the page never stays blank.
                    AssignDiagnosticValues();
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                // The exception is logged with the model number and a timestamp and not rethrown,
                // so the page is still created even if loading fails.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "DiagnosticInformation", " ", ex.Message.ToString(), DateTime.Now.ToString());
            }
            finally
            {
                // This runs on every path, including those that never set the wait cursor.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// This function clears all the Diagnostic information in the zone controller connected and displays the new readings in textblock
        /// exceptfor TIME POWERED UP (LIFETIME) and NUMBER OF ZONE ACTUATIONS(LIFETIME) 
        /// </summary>
        private void Clear_Click(object sender, RoutedEventArgs e)
        {
            // The confirmation dialog is modal, so execution waits here until the user answers;
            // nothing is sent to the controller before that.
            try
            {
                if (ZoneController.ControllerConnected == true)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    // The button is disabled before the dialog opens so that a second click cannot
                    // start another clear; finally turns it back on.
                    clear.IsEnabled = false;
                    // The cursor is set to the arrow while the dialog is open and to the wait
                    // cursor again afterwards for the reset itself.
                    Mouse.OverrideCursor = Cursors.Arrow;
                    bool showDialogBox = WindowDialogBox.ShowDialogBox("This will clear all the diagnostic information from this controller except for TIME POWERED UP (LIFETIME) and NUMBER OF ZONE ACTUATIONS(LIFETIME)." + Environment.NewLine + "Do you really want to do this?");
                    Mouse.OverrideCursor = Cursors.Wait;
                    // If the user declines, the method does nothing more and shows no toast.
                    if (showDialogBox == true)
                    {
                        // The reset returns the readings taken after clearing, so they are shown
                        // directly without a separate read; null counts as a failed clear.
                        ReadDiagnostics diagNew = MainWindow.diagInfo.ResetDiagnosticsInfo();
                        if (diagNew != null)
                        {
                            // AssignDiagnosticValues catches its own exceptions, so the success
                            // toast that follows is shown even if formatting the values failed.
                            AssignDiagnosticValues(diagNew);
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Clear successful");
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("Failed to clear Diagnostic Information for the controller connected");
                        }
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Clear_Click - DiagnosticInformation", " ", ex.Message.ToString(), DateTime.Now.ToString());
            }
            finally
            {
                // Runs after a declined dialog, a failure or an exception alike, so the button is
                // never left disabled.
                clear.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// This function reads the Diagnostic information in the zone controller connected and displays the new readings in textblock
        /// </summary>
        private void ReadOrRefresh_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ZoneController.ControllerConnected == true)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    // The button stays disabled until finally, so the blocking read cannot be
                    // started twice.
                    readOrRefresh.IsEnabled = false;
                    // This is the same fetch the constructor performs, so a refresh replaces every
                    // field with fresh values.
                    ReadDiagnostics diagNew = MainWindow.diagInfo.GetDiagnosticInfo();
                    if (diagNew != null)
                    {
                        AssignDiagnosticValues(diagNew);
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Refreshing Diagnostic Information successful");
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowError("Failed to fetch Diagnostic Information for the controller connected. Please refresh and try again later");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadOrRefresh_Click - DiagnosticInformation", " ", ex.Message.ToString(), DateTime.Now.ToString());
            }
            finally
            {
                readOrRefresh.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// This function saves the diagnostic information in the zone controller connected as .text file
        /// </summary>
        private void SaveToTextFile_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ZoneController.ControllerConnected == true)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    saveToTextFile.IsEnabled = false;
                    // The report is built before the dialog opens, so it is generated even if the
                    // user then cancels.
                    string diagnosticText = MainWindow.generateDiagnosticInfo.CreateDiagnosticReport().ToString();
                    SaveFileDialog saveFileDialog = new SaveFileDialog();
                    // The suggested file name joins a fixed prefix with the model number taken
                    // from the controller's Whois data.
                    saveFileDialog.FileName = "DiagnosticReport" + "-" + MainWindow.MyZoneController.Whois.m_ModelNumber;
                    saveFileDialog.DefaultExt = ".text";
                    saveFileDialog.Filter = "Text documents (.txt)|*.txt";
                    // ShowDialog returns a nullable bool, and only an explicit true (the user
                    // confirmed a path) leads to writing.
                    if (saveFileDialog.ShowDialog() == true)
                    {
                        // StreamWriter created from a path makes the file or overwrites an
                        // existing one, so earlier contents at that path are replaced.
                        StreamWriter writer = new StreamWriter(saveFileDialog.FileName);
                        writer.WriteLine(diagnosticText);
                        // Close flushes the buffered text to disk and releases the file handle.
                        writer.Close();
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("File saved successfully");
                    }
                    else
                    {
                        // Cancelling the dialog is reported as a warning, not an error.
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("File Save Canceled");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SaveToTextFile_Click - DiagnosticInformation", " ", ex.Message.ToString(), DateTime.Now.ToString());
            }
            finally
            {
                saveToTextFile.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Function which converts the minute units to days and hrs + mins and assigns it to
        /// the textblock - This funciton will take values from ReadDiagnostic object 
        /// </summary>
        private void AssignDiagnosticValues(ReadDiagnostics readDiag)
        {
            // Each elapsed time arrives as a number of minutes and is split by integer division:
            // days = m / 1440, then hours = remainder / 60, then minutes = what is left. For
            // example, 1505 minutes gives 1 day (1440), 65 left, 1 hr (60), 5 mins, shown as "1
            // days 1 hrs 5 mins".
            try
            {
                // Example: 3000 minutes gives 3000 / 1440 = 2 days, 3000 - 2880 = 120, 120 / 60 =
                // 2 hrs and 0 mins.
                int lifeTimePowerDays = Convert.ToInt32(readDiag.LifetimePowerOn) / 1440;   //one day = 24 * 60 = 1440 mins
                int lifeTimePowerHrs = Convert.ToInt32(readDiag.LifetimePowerOn - (lifeTimePowerDays * 1440)) / 60;
                int lifeTimePowerMins = Convert.ToInt32(readDiag.LifetimePowerOn - ((lifeTimePowerDays * 1440) + (lifeTimePowerHrs * 60)));
                String lifeTimePowerUpVal = lifeTimePowerDays.ToString() + " days " + lifeTimePowerHrs.ToString() + " hrs "
                    + lifeTimePowerMins.ToString() + " mins";

                // The same split is used for the time since the last reset.
                int resetUpDays = Convert.ToInt32(readDiag.TimeSinceLastReset) / 1440;   //one day = 24 * 60 = 1440 mins
                int resetUpHrs = Convert.ToInt32(readDiag.TimeSinceLastReset - (resetUpDays * 1440)) / 60;
                int resetUpMins = Convert.ToInt32(readDiag.TimeSinceLastReset - ((resetUpDays * 1440) + (resetUpHrs * 60)));
                String resetUpVal = resetUpDays.ToString() + " days " + resetUpHrs.ToString() + " hrs "
                    + resetUpMins.ToString() + " mins";

                // The same split is used for the time since the last upstream error.
                int upstreamCommDays = Convert.ToInt32(readDiag.TimeSinceLastUpstreamError) / 1440;   //one day = 24 * 60 = 1440 mins
                int upstreamCommHrs = Convert.ToInt32(readDiag.TimeSinceLastUpstreamError - (upstreamCommDays * 1440)) / 60;
                int upstreamCommMins = Convert.ToInt32(readDiag.TimeSinceLastUpstreamError - ((upstreamCommDays * 1440) + (upstreamCommHrs * 60)));
                String upstreamCommVal = upstreamCommDays.ToString() + " days " + upstreamCommHrs.ToString() + " hrs "
                    + upstreamCommMins.ToString() + " mins";

                // The same split is used for the time since the last downstream error.
                int downstreamCommDays = Convert.ToInt32(readDiag.TimeSinceLastDownstreamError) / 1440;   //one day = 24 * 60 = 1440 mins
                int downstreamCommHrs = Convert.ToInt32(readDiag.TimeSinceLastDownstreamError - (downstreamCommDays * 1440)) / 60;
                int downstreamCommMins = Convert.ToInt32(readDiag.TimeSinceLastDownstreamError - ((downstreamCommDays * 1440) + (downstreamCommHrs * 60)));
                String downstreamCommVal = downstreamCommDays.ToString() + " days " + downstreamCommHrs.ToString() + " hrs "
                    + downstreamCommMins.ToString() + " mins";

                // The same split is used for the time since the last short circuit.
                int shortCircuitDays = Convert.ToInt32(readDiag.TimeSinceLastShortCircuit) / 1440;   //one day = 24 * 60 = 1440 mins
                int shortCircuitHrs = Convert.ToInt32(readDiag.TimeSinceLastShortCircuit - (shortCircuitDays * 1440)) / 60;
                int shortCircuitMins = Convert.ToInt32(readDiag.TimeSinceLastShortCircuit - ((shortCircuitDays * 1440) + (shortCircuitHrs * 60)));
                String shortCircuitVal = shortCircuitDays.ToString() + " days " + shortCircuitHrs.ToString() + " hrs "
                    + shortCircuitMins.ToString() + " mins";

                // The counts are shown as plain numbers with no unit conversion.
                String zoneActuationsLifeTimeVal = readDiag.NumberOfZoneActuations.ToString();
                String upstreamReceiveErrVal = readDiag.NumberOfUpstreamReceiveErrors.ToString();
                String upstreamTransmitErrVal = readDiag.NumberOfUpstreamTransmitErrors.ToString();
                String downstreamReceiveErrVal = readDiag.NumberOfDownstreamReceiveErrors.ToString();
                String downstreamTransmitErrVal = readDiag.NumberOfDownstreamTransmitErrors.ToString();
                String numOfTripsVal = readDiag.NumberOfShortCircuits.ToString();
                String numOfTimespoweredUpVal = readDiag.NumberOfPowerOnResets.ToString();
                String numOfBrownOutsVal = readDiag.NumberOfBrownOutResets.ToString();

                // No text block is assigned until every string has been built, so an exception
                // above leaves the page showing all its previous values rather than a mix of old
                // and new.
                this.lifeTimePowerUp.Text = lifeTimePowerUpVal;
                this.lastResetOccured.Text = resetUpVal;
                this.lastUpstreamComm.Text = upstreamCommVal;
                this.lastDownstreamComm.Text = downstreamCommVal;
                this.lastShortCircuit.Text = shortCircuitVal;
                this.lifeTimeZoneActuations.Text = zoneActuationsLifeTimeVal;
                this.upstreamReceiveErr.Text = upstreamReceiveErrVal;
                this.upstreamTransmitErr.Text = upstreamTransmitErrVal;
                this.downstreamReceiveErr.Text = downstreamReceiveErrVal;
                this.downstreamTransmitErr.Text = downstreamTransmitErrVal;
                this.numOfTrips.Text = numOfTripsVal;
                this.numOfTimespoweredUp.Text = numOfTimespoweredUpVal;
                this.numOfBrownOuts.Text = numOfBrownOutsVal;

            }
            catch (Exception ex)
            {
                // Any conversion or formatting failure ends here and is logged; callers cannot
                // tell that it happened.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignDiagnosticValues - DiagnosticInformation", " ", ex.Message.ToString(), DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Function to assign 0s to diagnostics page as soon as the page is opened with no zone controller connected
        /// </summary>
        private void AssignDiagnosticValues()
        {
            // These use the same "days hrs mins" format as the filled-in values, so the page
            // layout matches whether or not a controller is connected.
            this.lifeTimePowerUp.Text = "0 days 0 hrs 0 mins";
            this.lastResetOccured.Text = "0 days 0 hrs 0 mins";
            this.lastUpstreamComm.Text = "0 days 0 hrs 0 mins";
            this.lastDownstreamComm.Text = "0 days 0 hrs 0 mins";
            this.lastShortCircuit.Text = "0 days 0 hrs 0 mins";
            this.lifeTimeZoneActuations.Text = "0";
            this.upstreamReceiveErr.Text = "0";
            this.upstreamTransmitErr.Text = "0";
            this.downstreamReceiveErr.Text = "0";
            this.downstreamTransmitErr.Text = "0";
            this.numOfTrips.Text = "0";
            this.numOfTimespoweredUp.Text = "0";
            this.numOfBrownOuts.Text = "0";
        }
    }
}
