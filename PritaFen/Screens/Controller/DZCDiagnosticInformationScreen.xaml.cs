/*
 * Reads a diagnostic byte array from the connected dual zone controller and shows each flag as a
 * GOOD or FAULT label, grouped as controller, zone A and zone B. The constructor and the refresh
 * button both call GetDZCDiagnosticsInfo. It reads through the shared
 * MainWindow.dualZoneController, using the static MainWindow channel and systemMap values, and
 * passes the reply to AssignValues, which decodes bytes 3 to 5 into labels. A returned length of 1
 * is the shared failure signal. The clear and save buttons act on the same controller and zone,
 * and each handler holds the wait cursor and disables its button until it finishes.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using PritaFen.Classes;

namespace PritaFen.Screens.Controller
{
    /// <summary>
    /// Interaction logic for DZCDiagnosticInformationScreen.xaml
    /// </summary>
    public partial class DZCDiagnosticInformationScreen : Page
    {
        /// <summary>
        /// Cast with as, so this is null if the application's main window is not a MainWindow; it
        /// is read only when building the default file name in SaveToTextFile_Click.
        /// </summary>
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;

        public DZCDiagnosticInformationScreen()
        {
            try
            {
                InitializeComponent();
                // Without a connected controller no read is attempted, and the labels keep
                // whatever the XAML gives them.
                if (ZoneController.ControllerConnected)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    int length = GetDZCDiagnosticsInfo();
                    // A length of 1 comes back both when the device replies with one byte and when
                    // the read or decode throws; only the exception path shows no toast inside
                    // GetDZCDiagnosticsInfo, so there this is the only message the user sees.
                    if (length == 1)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowError("Failed to fetch Diagnostic Information for the selected zone. Please refresh or try again later");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "DZCDiagnosticInformationScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                // The arrow cursor is restored even when no read happened, unless the email
                // support screen's static isEmailClicked flag is set, in which case any wait
                // cursor set here is left in place.
                if (!Help.EmailSupportScreen.isEmailClicked)
                {
                    Mouse.OverrideCursor = Cursors.Arrow;
                }
            }
        }

        /// <summary>
        /// Returns the reply length, and 1 means failure. A null reply, or a reply of any length
        /// other than 1 that is shorter than 6 bytes (for example 0 or 4), makes AssignValues or
        /// the Length check throw; the catch below turns that into 1. Labels set before the throw
        /// keep their new values.
        /// </summary>
        int GetDZCDiagnosticsInfo()
        {
            try
            {
                // Thread.Sleep(0) gives up the rest of the current time slice to other ready
                // threads without a fixed delay; the read itself still runs synchronously on the
                // calling thread.
                System.Threading.Thread.Sleep(0);
                // The zone address and controller id come from the shared systemMap, so the read
                // targets whichever zone is currently connected.
                byte[] diagnosticInfo = MainWindow.dualZoneController.ReadDiagnsoticInformation(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId);
                System.Threading.Thread.Sleep(0);
                // Only a one-byte reply is treated as a device-side failure here; every other
                // length is handed to the decoder.
                if (diagnosticInfo.Length != 1)
                {
                    AssignValues(diagnosticInfo);
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Failed to fetch Diagnostic Information for the selected zone");
                }
                return diagnosticInfo.Length;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetDZCDiagnosticsInfo - DZCDiagnosticInformationScreen", " ", ex.Message, System.DateTime.Now.ToString());
                return 1;
            }
        }

        #region BUTTONCLICK ACTIONS
        /// <summary>
        /// Disabling the button stops a second refresh from starting while this one runs; the
        /// finally block re-enables it and restores the cursor on every path, including exceptions.
        /// </summary>
        private void ReadOrRefresh_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                readOrRefresh.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    int length = GetDZCDiagnosticsInfo();
                    // Any length other than 1 counts as success, because short replies have
                    // already been turned into 1 by the catch in GetDZCDiagnosticsInfo.
                    if (length != 1)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Diagnostic Information refreshed successfully");
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowError("Failed to refresh Diagnostic Information for the selected zone");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadOrRefresh_Click - DZCDiagnosticInformation", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                readOrRefresh.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Clears the stored diagnostics on the controller after the user confirms, then reloads
        /// the labels.
        /// </summary>
        private void Clear_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ZoneController.ControllerConnected)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    clear.IsEnabled = false;
                    // The cursor goes back to an arrow before the modal confirmation dialog opens
                    // and returns to wait after it closes.
                    Mouse.OverrideCursor = Cursors.Arrow;

                    bool response = Windows.WindowDialogBox.ShowDialogBox("This will clear all the diagnostic information from the selected zone." + Environment.NewLine +
                                                    "Do you really want to do this?");
                    Mouse.OverrideCursor = Cursors.Wait;
                    // Declining leaves both the controller and the labels unchanged; the finally
                    // block still re-enables the button.
                    if (response)
                    {
                        // ClearDiagnosticInformation targets the same channel, zone address and
                        // controller id as the read.
                        if (MainWindow.dualZoneController.ClearDiagnosticInformation(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId)==true)
                        {
                            // Re-reads after clearing so the labels show the cleared state. The
                            // return value is ignored, so if this read fails its own error toast
                            // can appear alongside the success toast below.
                            GetDZCDiagnosticsInfo();
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Clearing Diagnostic Information successful");
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("Failed to clear Diagnostic Information for the selected zone");
                        }
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Clear_Click - DZCDiagnosticInformation", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                clear.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Builds the report text, asks for a file path, and writes the text there.
        /// </summary>
        private void SaveToTextFile_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ZoneController.ControllerConnected)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    saveToTextFile.IsEnabled = false;
                    // The report is generated before the dialog opens, so it is built even when
                    // the user then cancels.
                    string diagnosticInfo = MainWindow.generateDiagnosticInfo.CreateDiagnosticReportDZC(MainWindow.dualZoneController, "");
                    Microsoft.Win32.SaveFileDialog dlg = new Microsoft.Win32.SaveFileDialog();
                    // The null-conditional gives an empty suffix when the label has no content; if
                    // mainWindow itself is null this line throws, and the catch below logs it.
                    dlg.FileName = "DiagnosticReport-" + mainWindow.comboBoxItem2Lbl.Content?.ToString();
                    dlg.DefaultExt = ".text";
                    dlg.Filter = "Text documents (.txt)|*.txt";
                    bool? result = dlg.ShowDialog();
                    // ShowDialog returns a nullable bool; false and null both take the canceled
                    // branch.
                    if (result == true)
                    {
                        // StreamWriter(path) creates or overwrites the chosen file; WriteLine adds
                        // a line break after the report, and Close flushes and releases the file.
                        System.IO.StreamWriter file = new System.IO.StreamWriter(dlg.FileName);
                        file.WriteLine(diagnosticInfo);
                        file.Close();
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SaveToTextFile_Click - DiagnosticInformation", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                saveToTextFile.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion

        #region Assign DZCDiagnostic Values

        /// <summary>
        /// Layout the decoder relies on: byte 3 holds controller flags, byte 4 zone A flags and
        /// byte 5 zone B flags, so the reply must have at least 6 bytes; bytes 0 to 2 are not read
        /// here.
        /// </summary>
        private void AssignValues(byte[] diagnosticInfo)
        {
            string goodStr = "GOOD";
            string faultStr = "FAULT";
            AssignDZCDiagnosticValues(diagnosticInfo[3], goodStr, faultStr);
            AssignZoneADiagnosticValues(diagnosticInfo[4], goodStr, faultStr);
            AssignZoneBDiagnosticValues(diagnosticInfo[5], goodStr, faultStr);
        }

        /// <summary>
        /// Only bits 0 to 2 of the controller byte are shown, and bits 3 to 7 are ignored. For
        /// example, 0x05 (binary 101) marks swdBusUndervolt and extActUndervolt as FAULT and
        /// railOvercurrent as GOOD.
        /// </summary>
        void AssignDZCDiagnosticValues(byte dzcByte, string goodStr, string faultStr)
        {
            // The mask leaves 0 or a single power of two, and Convert.ToBoolean(int) is true for
            // any nonzero value, so a set bit means FAULT.
            if (Convert.ToBoolean(dzcByte & (1 << 0)))
            {
                // Each assignment creates a new brush; FAULT text uses ARGB (255, 162, 9, 9) and
                // GOOD text uses Colors.Green.
                swdBusUndervolt.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                swdBusUndervolt.Content = faultStr;
            }
            else
            {
                swdBusUndervolt.Foreground = new SolidColorBrush(Colors.Green);
                swdBusUndervolt.Content = goodStr;
            }

            if (Convert.ToBoolean(dzcByte & (1 << 1)))
            {
                railOvercurrent.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                railOvercurrent.Content = faultStr;
            }
            else
            {
                railOvercurrent.Foreground = new SolidColorBrush(Colors.Green);
                railOvercurrent.Content = goodStr;
            }

            if (Convert.ToBoolean(dzcByte & (1 << 2)))
            {
                extActUndervolt.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                extActUndervolt.Content = faultStr;
            }
            else
            {
                extActUndervolt.Foreground = new SolidColorBrush(Colors.Green);
                extActUndervolt.Content = goodStr;
            }
        }

        /// <summary>
        /// Every bit of the zone A byte maps to one label, in order from bit 0 (jammedA) to bit 7
        /// (brakeScpA). For example, 0x81 marks jammedA and brakeScpA as FAULT and the other six as
        /// GOOD.
        /// </summary>
        void AssignZoneADiagnosticValues(byte zoneAByte, string goodStr, string faultStr)
        {
            if (Convert.ToBoolean(zoneAByte & (1 << 0)))
            {
                jammedA.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                jammedA.Content = faultStr;
            }
            else
            {
                jammedA.Foreground = new SolidColorBrush(Colors.Green);
                jammedA.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneAByte & (1 << 1)))
            {
                actuatorOpenA.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                actuatorOpenA.Content = faultStr;
            }
            else
            {
                actuatorOpenA.Foreground = new SolidColorBrush(Colors.Green);
                actuatorOpenA.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneAByte & (1 << 2)))
            {
                actuatorScpA.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                actuatorScpA.Content = faultStr;
            }
            else
            {
                actuatorScpA.Foreground = new SolidColorBrush(Colors.Green);
                actuatorScpA.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneAByte & (1 << 3)))
            {
                intActFaultA.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                intActFaultA.Content = faultStr;
            }
            else
            {
                intActFaultA.Foreground = new SolidColorBrush(Colors.Green);
                intActFaultA.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneAByte & (1 << 4)))
            {
                chAalignmentA.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                chAalignmentA.Content = faultStr;
            }
            else
            {
                chAalignmentA.Foreground = new SolidColorBrush(Colors.Green);
                chAalignmentA.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneAByte & (1 << 5)))
            {
                chBalignmentA.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                chBalignmentA.Content = faultStr;
            }
            else
            {
                chBalignmentA.Foreground = new SolidColorBrush(Colors.Green);
                chBalignmentA.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneAByte & (1 << 6)))
            {
                brakeOpenA.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                brakeOpenA.Content = faultStr;
            }
            else
            {
                brakeOpenA.Foreground = new SolidColorBrush(Colors.Green);
                brakeOpenA.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneAByte & (1 << 7)))
            {
                brakeScpA.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                brakeScpA.Content = faultStr;
            }
            else
            {
                brakeScpA.Foreground = new SolidColorBrush(Colors.Green);
                brakeScpA.Content = goodStr;
            }
        }

        /// <summary>
        /// Uses the same bit-to-label order as zone A, applied to the B labels, so a change to the
        /// bit meanings has to be made in both methods.
        /// </summary>
        void AssignZoneBDiagnosticValues(byte zoneBByte, string goodStr, string faultStr)
        {
            if (Convert.ToBoolean(zoneBByte & (1 << 0)))
            {
                jammedB.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                jammedB.Content = faultStr;
            }
            else
            {
                jammedB.Foreground = new SolidColorBrush(Colors.Green);
                jammedB.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneBByte & (1 << 1)))
            {
                actuatorOpenB.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                actuatorOpenB.Content = faultStr;
            }
            else
            {
                actuatorOpenB.Foreground = new SolidColorBrush(Colors.Green);
                actuatorOpenB.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneBByte & (1 << 2)))
            {
                actuatorScpB.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                actuatorScpB.Content = faultStr;
            }
            else
            {
                actuatorScpB.Foreground = new SolidColorBrush(Colors.Green);
                actuatorScpB.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneBByte & (1 << 3)))
            {
                intActFaultB.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                intActFaultB.Content = faultStr;
            }
            else
            {
                intActFaultB.Foreground = new SolidColorBrush(Colors.Green);
                intActFaultB.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneBByte & (1 << 4)))
            {
                chAalignmentB.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                chAalignmentB.Content = faultStr;
            }
            else
            {
                chAalignmentB.Foreground = new SolidColorBrush(Colors.Green);
                chAalignmentB.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneBByte & (1 << 5)))
            {
                chBalignmentB.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                chBalignmentB.Content = faultStr;
            }
            else
            {
                chBalignmentB.Foreground = new SolidColorBrush(Colors.Green);
                chBalignmentB.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneBByte & (1 << 6)))
            {
                brakeOpenB.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                brakeOpenB.Content = faultStr;
            }
            else
            {
                brakeOpenB.Foreground = new SolidColorBrush(Colors.Green);
                brakeOpenB.Content = goodStr;
            }

            if (Convert.ToBoolean(zoneBByte & (1 << 7)))
            {
                brakeScpB.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                brakeScpB.Content = faultStr;
            }
            else
            {
                brakeScpB.Foreground = new SolidColorBrush(Colors.Green);
                brakeScpB.Content = goodStr;
            }
        }
        #endregion
    }
}
