/*
 * Shows reset statistics read from a connected dual zone controller and lets the user refresh
 * them, clear them on the device, or export them to a text file. The constructor and the
 * Read/Refresh button both go through GetDZCResetDataInfo, which queries the controller through
 * MainWindow's static dualZoneController, channel and systemMap and fills the text boxes via
 * AssignValues(byte[]). With no controller connected, the parameterless AssignValues fills zero
 * placeholders instead. Each button handler re-enables its button and resets the cursor in
 * finally, and exceptions are logged to the XML log through MainWindow.logFile rather than
 * rethrown.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Microsoft.Win32;
using PritaFen.Classes;
using PritaFen.Screens.Help;
using PritaFen.Windows;

namespace PritaFen.Screens.Controller
{
    public partial class ResetDataScreen : Page
    {
        /// <summary>
        /// Main window cast with as, so it is null if the main window is not a MainWindow; only
        /// SaveToTextFile reads it, for the label used in the default file name.
        /// </summary>
        readonly MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public ResetDataScreen()
        {
            try
            {
                this.InitializeComponent();

                // The static connection flag decides between querying the device and showing
                // placeholders.
                if (Classes.ZoneController.ControllerConnected)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    // A return of 1 means failure: either the controller answered with a single
                    // byte or the query threw. In the single-byte case GetDZCResetDataInfo has
                    // already shown its own error toast, so two toasts appear.
                    if (GetDZCResetDataInfo() == 1)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowError("Failed to fetch Reset Data for the selected zone. Please refresh or try again later");
                    }
                }
                else
                {
                    AssignValues();
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetDataScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                // The cursor is left unchanged while EmailSupportScreen.isEmailClicked is true;
                // otherwise the wait cursor set above is cleared.
                if(EmailSupportScreen.isEmailClicked == false)
                    Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Returns the length of the controller's reply and uses 1 as the failure value that
        /// callers test for. A full reply must reach index 61 for AssignValues to fill every field.
        /// </summary>
        private int GetDZCResetDataInfo()
        {
            try
            {
                // Sleep(0) gives up the rest of the current time slice to other ready threads and
                // otherwise adds no delay.
                System.Threading.Thread.Sleep(0);
                byte[] res = MainWindow.dualZoneController.QueryResetData(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId); ;
                System.Threading.Thread.Sleep(0);
                // Only a one-byte reply counts as failure, and any other length goes to
                // AssignValues. A reply shorter than 62 bytes makes a read in AssignValues throw,
                // which it catches and logs, so the fields assigned before the throw keep their
                // new values. A null reply throws here and returns 1 through the catch.
                if (res.Length != 1) 
                {
                    AssignValues(res);
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Failed to fetch Reset Data for the selected zone");
                }
                return res.Length;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetDZCResetDataInfo - ResetDataScreen", " ", exception.Message, DateTime.Now.ToString());
                // Mapping an exception to 1 makes callers report it the same way as a one-byte
                // reply.
                return 1;
            }
        }
        private void Clear_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if(Classes.ZoneController.ControllerConnected)
                {
                    // The wait cursor is dropped to an arrow while the confirmation dialog is open
                    // and set back to wait for the device call that follows.
                    Mouse.OverrideCursor = Cursors.Wait;
                    clear.IsEnabled = false;
                    Mouse.OverrideCursor = Cursors.Arrow;
                    bool dialogResult = PritaFen.Windows.WindowDialogBox.ShowDialogBox("This will clear all the Reset Data from the selected zone." + Environment.NewLine + "Do you really want to do this?");
                    Mouse.OverrideCursor = Cursors.Wait;
                    if (dialogResult == true)
                    {
                        // After a successful clear the screen re-queries so the text boxes show
                        // the cleared values. The refresh result is ignored, so the success toast
                        // depends only on ClearResetData.
                        if (MainWindow.dualZoneController.ClearResetData(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId))
                        {
                            GetDZCResetDataInfo();
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Clearing Reset Data successful");
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("Failed to Clear Reset Data for the selected zone");
                        }
                    }                    
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Clear_Click - ResetDataScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                clear.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        
        private void ReadOrRefresh_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                readOrRefresh.IsEnabled = false;
                if (Classes.ZoneController.ControllerConnected)
                {
                    // Any length other than 1 is reported as a successful refresh.
                    if (GetDZCResetDataInfo() != 1)
                   {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Reset data refreshed successfully");
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowError("Failed to refresh Reset Data for the selected zone");
                    }                    
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadOrRefresh_Click - ResetDataScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                readOrRefresh.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void SaveToTextFile_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (Classes.ZoneController.ControllerConnected)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    saveToTextFile.IsEnabled = false;

                    // The report is built before the save dialog opens, so a device query for the
                    // report runs even when the user then cancels.
                    string diagnosticString = MainWindow.generateDiagnosticInfo.CreateDiagnosticReportDZC(MainWindow.dualZoneController, "ResetData");
                    SaveFileDialog diagnosticFile = new SaveFileDialog
                    {
                        FileName = "ResetDataReport-" + mainWindow.comboBoxItem2Lbl.Content,
                        DefaultExt = ".text",
                        Filter = "Text documents (.txt)|*.txt",
                    };

                    // ShowDialog returns a nullable bool, and GetValueOrDefault turns null into
                    // false, so a file is written only when the user confirms.
                    if (diagnosticFile.ShowDialog().GetValueOrDefault() == true)
                    {
                        // StreamWriter creates the file or overwrites an existing one, and Close
                        // flushes the report to disk.
                        StreamWriter diagnosticTextFile = new StreamWriter(diagnosticFile.FileName);
                        diagnosticTextFile.WriteLine(diagnosticString);
                        diagnosticTextFile.Close();
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("File saved successfully");
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("File save canceled");
                    }
                    
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SaveToTextFile_Click - ResetDataScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                saveToTextFile.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Layout read from the reply: eight 32-bit seconds values at offsets 3 to 31 in steps of
        /// 4, a 32-bit register at 35, nine 16-bit counts at 39 to 55 in steps of 2, a last-reset
        /// byte at 59 and two 8-bit codes at 60 and 61. For example, the seventh seconds value sits
        /// at 3 + 6 × 4 = 27. Bytes 0 to 2, 57 and 58 are not read.
        /// </summary>
        private void AssignValues(byte[] resetDataInfo)
        {
            try
            {
                // Each seconds value is turned into display text by ConvertSecondsToString on the
                // controller object.
                secondsSinceLastLPRTB.Text = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(resetDataInfo, 3));
                secondsSinceLastWWDRTB.Text = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(resetDataInfo, 7));
                secondsSinceLastIWDRTB.Text = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(resetDataInfo, 11));
                secondsSinceLastSWRTB.Text = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(resetDataInfo, 15));
                secondsSinceLastPORTB.Text = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(resetDataInfo, 19));
                secondsSinceLastNRSTTB.Text = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(resetDataInfo, 23));
                secondsSinceLastRestoreTB.Text = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(resetDataInfo, 27));
                secondsSinceLastRstErrorTB.Text = MainWindow.dualZoneController.ConvertSecondsToString(MainWindow.dualZoneController.Get32U(resetDataInfo, 31));
                // The format writes lower-case hex right-aligned in eight characters and pads with
                // spaces, not zeros, so 0x1A shows as "0x      1a".
                csrRegisterTB.Text = string.Format("0x{0,8:x}", MainWindow.dualZoneController.Get32U(resetDataInfo, 35));
                lowPowerResetCountTB.Text = MainWindow.dualZoneController.Get16U(resetDataInfo, 39).ToString();
                wWatchdogResetCountTB.Text = MainWindow.dualZoneController.Get16U(resetDataInfo, 41).ToString();
                iWatchdogResetCountTB.Text = MainWindow.dualZoneController.Get16U(resetDataInfo, 43).ToString();
                powerOnResetCountTB.Text = MainWindow.dualZoneController.Get16U(resetDataInfo, 45).ToString();
                swrResetCountTB.Text = MainWindow.dualZoneController.Get16U(resetDataInfo, 47).ToString();
                nrstPinResetCountTB.Text = MainWindow.dualZoneController.Get16U(resetDataInfo, 49).ToString();
                unknownCountTB.Text = MainWindow.dualZoneController.Get16U(resetDataInfo, 51).ToString();
                restoreCountTB.Text = MainWindow.dualZoneController.Get16U(resetDataInfo, 53).ToString();
                rstErrorCntTB.Text = MainWindow.dualZoneController.Get16U(resetDataInfo, 55).ToString();
                // The byte is matched against single-bit values only. Zero, 0x01, or a value with
                // more than one bit set matches no case, and the text box keeps whatever text it
                // had before.
                switch (resetDataInfo[59])
                {
                    case 0x02:
                        lastResetEventTB.Text = "Unknown Reset";
                        break;
                    case 0x04:
                        lastResetEventTB.Text = "Ext-Pin Reset";
                        break;
                    case 0x08:
                        lastResetEventTB.Text = "Power-On Reset";
                        break;
                    case 0x10:
                        lastResetEventTB.Text = "Software Reset";
                        break;
                    case 0x20:
                        lastResetEventTB.Text = "I-Watchdog Reset";
                        break;
                    case 0x40:
                        lastResetEventTB.Text = "W-Watchdog Reset";
                        break;
                    case 0x80:
                        lastResetEventTB.Text = "Low Power Reset";
                        break;
                }
                // The two trailing bytes are shown as plain decimal numbers.
                restoreExitCodeTB.Text = MainWindow.dualZoneController.Get8U(resetDataInfo, 60).ToString(); ;
                deviceIDExitCodeTB.Text = MainWindow.dualZoneController.Get8U(resetDataInfo, 61).ToString();

            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ResetDataScreen", " ", exception.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Placeholder values used when no controller is connected. They match the text shape that
        /// ConvertSecondsToString is expected to produce for zero seconds.
        /// </summary>
        private void AssignValues()
        {
            secondsSinceLastLPRTB.Text = "0 days 0 hrs 0 mins 0 secs";
            secondsSinceLastWWDRTB.Text = "0 days 0 hrs 0 mins 0 secs";
            secondsSinceLastIWDRTB.Text = "0 days 0 hrs 0 mins 0 secs";
            secondsSinceLastSWRTB.Text = "0 days 0 hrs 0 mins 0 secs";
            secondsSinceLastPORTB.Text = "0 days 0 hrs 0 mins 0 secs";
            secondsSinceLastNRSTTB.Text = "0 days 0 hrs 0 mins 0 secs";
            secondsSinceLastRestoreTB.Text = "0 days 0 hrs 0 mins 0 secs";
            secondsSinceLastRstErrorTB.Text = "0 days 0 hrs 0 mins 0 secs";
            // Formatting an empty string with this pattern gives "0x" followed by eight spaces,
            // which keeps the same width as a real register value.
            csrRegisterTB.Text = string.Format("0x{0,8:x}", "");
            lowPowerResetCountTB.Text = "0";
            wWatchdogResetCountTB.Text = "0";
            iWatchdogResetCountTB.Text = "0";
            powerOnResetCountTB.Text = "0";
            swrResetCountTB.Text = "0";
            nrstPinResetCountTB.Text = "0";
            unknownCountTB.Text = "0";
            restoreCountTB.Text = "0";
            rstErrorCntTB.Text = "0";
            // The last-event and exit-code boxes are cleared rather than set to zero.
            lastResetEventTB.Text = "";
            restoreExitCodeTB.Text = "";
            deviceIDExitCodeTB.Text = "";
        }
    }
}
