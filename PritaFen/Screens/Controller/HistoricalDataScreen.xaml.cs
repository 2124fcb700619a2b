/*
 * Shows a dual zone controller's historical counters on a WPF page and lets the user refresh,
 * clear or export them. When ZoneController.ControllerConnected is true, the constructor and the
 * Read/Refresh button call GetDZCHistoricalDataInfo, which asks MainWindow.dualZoneController for
 * the connected zone's raw reply bytes and passes them to AssignValues to decode into labels.
 * Without a connection, the labels get zero placeholders instead. Clear asks for confirmation,
 * sends a clear request and then reads the data back, so the labels show the state after clearing.
 * All handlers share the static MainWindow objects (channel, systemMap, toast notifications, log
 * file) and turn failures into toasts or log entries rather than throwing.
 */
#region Package(library) references
using System;
using System.Windows;
using System.Windows.Controls;
using System.Timers;
using PritaFen.Classes;
using PritaFen.Windows;
using PritaFen.Screens.Help;
using System.Data.SqlClient;
using System.IO;
using Microsoft.Win32;
using System.Windows.Input;
using System.Threading;
using System.Net.Mail;
#endregion

namespace PritaFen.Screens.Controller
{
    public partial class HistoricalDataScreen : Page
    {
        #region Declaration of Variables and Objects
        /// <summary>
        /// Main window instance, read only by SaveToTextFile_Click to build the report file name;
        /// the as cast leaves it null if the main window is of another type.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        #endregion
        #region Global methods -> Historical Data Screen
        /// <summary>
        /// This constructor is used to Load Diagnostic controller historical data 
        /// </summary>
        public HistoricalDataScreen()
        {
            // Any exception while building the page, including one from InitializeComponent, is
            // logged under the screen name and not rethrown, so the page is still shown in
            // whatever state it reached.
            try
            {
                InitializeComponent();
                if (ZoneController.ControllerConnected)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    // A return of 1 means failure: either a one-byte reply or an exception caught
                    // inside GetDZCHistoricalDataInfo. For the one-byte reply that method has
                    // already shown its own error toast, and this adds a second one asking the
                    // user to refresh.
                    int diagnosticInfo = GetDZCHistoricalDataInfo();
                    if (diagnosticInfo == 1)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowError("Failed to fetch Historical Data for the selected zone. Please refresh or try again later");
                    }
                }
                else
                {
                    // Without a connection nothing is queried, and every label gets a zero
                    // placeholder so none is left blank.
                    AssignValues();
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "HistoricalDataScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // When EmailSupportScreen.isEmailClicked is true the cursor is not touched here,
                // so the wait cursor set above stays until other code resets it.
                if(!EmailSupportScreen.isEmailClicked)
                    Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// This Method is used to Fetch Diagnostic controller historical data
        /// </summary>
        private int GetDZCHistoricalDataInfo()
        {
            // Returns the reply length, which callers compare with 1. A one-byte reply and any
            // exception both come back as 1, and every other length counts as success; for
            // example, a full reply returns its byte count and fills the labels.
            try
            {
                // Thread.Sleep(0) gives the rest of this thread's time slice to any other ready
                // thread and then continues; it does not let the UI process pending messages.
                Thread.Sleep(0);
                // The query is addressed by the channel plus the zone address and controller id in
                // MainWindow.systemMap, so it reads whichever zone is currently connected, and it
                // runs synchronously on the calling thread.
                byte[] diagnosticInfo = MainWindow.dualZoneController.QueryHistoricalData(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId);
                Thread.Sleep(0);
                // Exactly one byte is the failure marker; any other length, including zero, is
                // handed to AssignValues for decoding.
                if (diagnosticInfo.Length != 1)
                {
                    AssignValues(diagnosticInfo);
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Failed to fetch Historical Data for the selected zone");
                }
                return diagnosticInfo.Length;
            }
            catch (Exception ex)
            {
                // Exceptions from the query or from decoding in AssignValues end up here.
                // Returning 1 makes callers treat them like a failed reply, though this branch
                // shows no toast of its own.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetDZCHistoricalDataInfo - HistoricalDataScreen", " ", ex.Message, DateTime.Now.ToString());
                return 1;
            }
        }
        #endregion

        #region All Button Events
        /// <summary>
        /// Read all the controller historical values from Dual zone controller.
        /// </summary>
        private void ReadOrRefresh_Click(object sender, RoutedEventArgs e)
        {
            // The button is disabled and the wait cursor set before the fetch, and the finally
            // block restores both even if the fetch throws.
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                readOrRefresh.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    // Success is any return other than 1, meaning a reply that was decoded into
                    // the labels.
                    if(GetDZCHistoricalDataInfo() != 1)
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Historical Data refreshed successfully");
                    else
                        MainWindow.TOAST_NOTIFICATION.ShowError("Failed to refresh Historical Data for the selected zone");
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadOrRefresh_Click - HistoricalInformation", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                readOrRefresh.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Reset all the controller historical values from Dual zone controller.
        /// </summary>
        private void Clear_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ZoneController.ControllerConnected)
                {
                    // The cursor goes to wait, back to the arrow while the confirmation dialog is
                    // open, then to wait again for the clear request. The finally block returns it
                    // to the arrow in every case, including when the user declines.
                    Mouse.OverrideCursor = Cursors.Wait;
                    clear.IsEnabled = false;
                    Mouse.OverrideCursor = Cursors.Arrow;
                    bool dialogOk = WindowDialogBox.ShowDialogBox("This will clear all the historical data from the selected zone." + Environment.NewLine + "Do you really want to do this?");
                    Mouse.OverrideCursor = Cursors.Wait;
                    if (dialogOk)
                    {
                        // ClearHistoricalData reports success as a bool. On success the data is
                        // read back so the labels show the values after clearing; the re-read's
                        // result is not checked, so the success toast appears even when the
                        // re-read fails and shows its own error.
                        if (MainWindow.dualZoneController.ClearHistoricalData(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId))
                        {
                            GetDZCHistoricalDataInfo();
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Clearing Historical Information successful");
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("Failed to clear Historical Data for the selected zone");
                        }
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Connect to a dual zone controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Reset_Click - HistoricalInformation", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                clear.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Generate a text file and stores all the controller historical data values from Dual zone controller.
        /// </summary>
        private void SaveToTextFile_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ZoneController.ControllerConnected)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    saveToTextFile.IsEnabled = false;
                    // The report text is built from the controller before the dialog opens, so it
                    // is produced even if the user then cancels.
                    string diagnosticString = MainWindow.generateDiagnosticInfo.CreateDiagnosticReportDZC(MainWindow.dualZoneController, "Historical");

                    // The suggested name appends the main window's comboBoxItem2Lbl content; the
                    // null-conditional call turns null content into an empty suffix, giving just
                    // HistoricalReport-.
                    SaveFileDialog saveFileDialog = new SaveFileDialog()
                    {
                        FileName = "HistoricalReport-" + mainWindow.comboBoxItem2Lbl.Content?.ToString(),
                        DefaultExt = ".text",
                        Filter = "Text documents (.txt)|*.txt"
                    };
                    // ShowDialog returns a nullable bool, so comparing with true treats both false
                    // and null as a cancel.
                    if (saveFileDialog.ShowDialog() == true)
                    {
                        // Save document  
                        StreamWriter output = new StreamWriter(saveFileDialog.FileName);
                        // A StreamWriter opened on a path creates the file or overwrites an
                        // existing one, and WriteLine adds a line break after the report.
                        output.WriteLine(diagnosticString);
                        output.Close();
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("File saved successfully");
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("File save canceled");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Connect to a dual zone controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SaveToTextFile_Click - HistoricalInformation", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                saveToTextFile.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion
        
        #region Assigning Values
        /// <summary>
        /// Method is used to assign all the values.
        /// </summary>
        private void AssignValues(byte[] diagnosticInfo)
        {
            // Fields sit at fixed offsets from byte 3, each packed right after the previous one.
            // 32-bit values take four bytes (runtime at 3 to 6) and 16-bit values take two
            // (temperatures at 7 and 9, rails at 11 and 13), then three 32-bit values per channel:
            // A from 15, B from 27. The last read ends at byte 38, so the reply must hold at least
            // 39 bytes; the caller screens out only length 1.
            runtime.Content = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(diagnosticInfo, 3));
            // Temperatures use the signed 16-bit reader, so values below zero show a minus sign.
            minTemp.Content = MainWindow.dualZoneController.Get16I(diagnosticInfo, 7).ToString() + " °C";
            maxTemp.Content = MainWindow.dualZoneController.Get16I(diagnosticInfo, 9).ToString() + " °C";
            // Rail voltages scale the raw unsigned 16-bit reading by 0.00080566 / 0.090909 and
            // round to three decimals; a raw 1000 gives 0.80566 / 0.090909 ≈ 8.862, shown as +
            // 8.862 VDC.
            minRail.Content = "+ " + Math.Round(MainWindow.dualZoneController.Get16U(diagnosticInfo, 11) * 0.00080566 / 0.090909, 3).ToString() + " VDC";
            maxRail.Content = "+ " + Math.Round(MainWindow.dualZoneController.Get16U(diagnosticInfo, 13) * 0.00080566 / 0.090909, 3).ToString() + " VDC";
            detectionsA.Content = MainWindow.dualZoneController.Get32U(diagnosticInfo, 15).ToString();
            actuationsA.Content = MainWindow.dualZoneController.Get32U(diagnosticInfo, 19).ToString();
            // Actuator runtimes, like the overall runtime, are 32-bit second counts turned into
            // text by ConvertSecondsToString.
            actuatorRuntimeA.Content = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(diagnosticInfo, 23));
            detectionsB.Content = MainWindow.dualZoneController.Get32U(diagnosticInfo, 27).ToString();
            actuationsB.Content = MainWindow.dualZoneController.Get32U(diagnosticInfo, 31).ToString();
            actuatorRuntimeB.Content = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(diagnosticInfo, 35));
        }

        /// <summary>
        /// Method is used to assign all the values while close, no dual zone controller connected.
        /// </summary>
        private void AssignValues()
        {
            // Placeholders for when no controller is connected; each keeps the unit text of its
            // live counterpart.
            runtime.Content = "0 days 0 hrs 0 mins 0 secs";
            minTemp.Content = "0 °C";
            maxTemp.Content = "0 °C";
            minRail.Content = "0 VDC";
            maxRail.Content = "0 VDC";
            detectionsA.Content = "0";
            actuationsA.Content = "0";
            actuatorRuntimeA.Content = "0 days 0 hrs 0 mins 0 secs";
            detectionsB.Content = "0";
            actuationsB.Content = "0";
            actuatorRuntimeB.Content = "0 days 0 hrs 0 mins 0 secs";
        }
        #endregion
    }
}
