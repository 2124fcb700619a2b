/*
 * Displays the status read from a zone controller for the addressed zone and the two zones on each
 * side, plus line voltage and solenoid current. Each refresh comes from a timer tick, the Refresh
 * button or the constructor's one-off remote poll. Each one first calls GetStatusInfo, which reads
 * device status and paints the labels through AssignValues. Only when that succeeds does it call
 * GetRunDiagnosticInfo for the electrical readings, and a failed status read shows the
 * no-controller overlay instead. The automatic and manual check boxes switch the timer, and remote
 * mode forces manual polling, while a flow-direction button mirrors the zone columns and rotates
 * the arrow image.
 */
using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Windows
{
    public partial class ZoneStatusMonitor
    {
        /// <summary>
        /// Static, so the flipped state is shared by every instance of this window and survives
        /// after one is closed; ProductFlowDirection_Click toggles it.
        /// </summary>
        private static bool isDirectionFlipped;
        /// <summary>
        /// WinForms timer raises Tick on the thread that created it, so the handler can update WPF
        /// controls directly; it is switched on and off through the check box handlers and
        /// GetStatusInfo.
        /// </summary>
        System.Windows.Forms.Timer timMonitor = new System.Windows.Forms.Timer();
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public ZoneStatusMonitor()
        {
            InitializeComponent();

            // Stops polling however the window is closed.
            Closed += (s, e) =>
            {
                timMonitor.Stop();
                timMonitor.Dispose();
            };

            // Normal pointer
            Mouse.OverrideCursor = Cursors.Arrow;

            timMonitor.Tick += TimMonitor_Tick;
            // Local mode polls automatically; remote mode starts in manual mode with one immediate
            // poll.
            if (ZoneController.RemoteMode == false)
            {
                // Setting IsChecked raises AutomaticCheckbox_Checked, which enables the timer.
                automaticCheckbox.IsChecked = true;
                automaticCheckbox.IsEnabled = true;
            }
            else
            {
                // Checking manual raises ManualCheckbox_Checked, which unchecks automatic and so
                // disables the timer through AutomaticCheckbox_Unchecked.
                manualCheckbox.IsChecked = true;
                // Try to start. If not successful, give feedback to user and don't start
                if (GetStatusInfo() == false)
                {
                    // The overlay covers the panel when the first remote read fails; the timer is
                    // off, so a retry needs Refresh or the automatic box.
                    noControllerRect.Visibility = Visibility.Visible;
                    noControllerLbl.Visibility = Visibility.Visible;
                }
                else
                {
                    noControllerRect.Visibility = Visibility.Collapsed;
                    noControllerLbl.Visibility = Visibility.Collapsed;
                    GetRunDiagnosticInfo();
                }
            }
        }
        /// <summary>
        /// Reads device status for the local/remote address pair and, on success, repaints the
        /// status labels through AssignValues; on failure it returns false and leaves the labels as
        /// they were.
        /// </summary>
        public bool GetStatusInfo()
        {
            bool status = MainWindow.MyZoneController.DeviceStatus.GetDeviceStatus(MainWindow.LocalAddress, MainWindow.RemoteAddress);
            if (status)
            {
                AssignValues();
                // In remote mode each successful read forces polling back to manual, so the timer
                // never keeps polling a remote address past one successful read.
                if (ZoneController.RemoteMode)
                {
                    automaticCheckbox.IsChecked = false;
                    timMonitor.Enabled = false;
                }
            }

            return status;
        }
        /// <summary>
        /// Runs one poll per timer interval; the diagnostic read follows only a successful status
        /// read, so voltage and current keep their old values while the controller is missing.
        /// </summary>
        private void TimMonitor_Tick(object sender, EventArgs e)
        {
            // Try to get info. If not successful, give feedback to user
            if (GetStatusInfo() == false)
            {
                noControllerRect.Visibility = Visibility.Visible;
                noControllerLbl.Visibility = Visibility.Visible;
            }
            else
            {
                noControllerRect.Visibility = Visibility.Collapsed;
                noControllerLbl.Visibility = Visibility.Collapsed;

                GetRunDiagnosticInfo();
            }
        }
        private void RdoAutomatic_CheckedChanged(object sender, EventArgs e)
        {
            // Turn on timer if the check box is checked
            if (automaticCheckbox.IsChecked == true)
                timMonitor.Enabled = true;
            else
                timMonitor.Enabled = false;
        }
        /// <summary>
        /// Reads line voltage and solenoid current into the controller's RunDiagnostic object and
        /// shows them only when the read succeeds.
        /// </summary>
        public bool GetRunDiagnosticInfo()
        {
            bool status = MainWindow.MyZoneController.RunDiagnostic.GetRunDiagnosticInfo(
                                        MainWindow.LocalAddress,
                                        MainWindow.RemoteAddress);
            if (status)
                FillVoltCurrent();

            return status;
        }
        private void FillVoltCurrent()
        {
            RunDiagnostic runDiagnostic = MainWindow.MyZoneController.RunDiagnostic;
            // Format #0.00 keeps at least one integer digit and two decimals, so 24.5 shows as
            // 24.50V.
            lineVoltage.Content = runDiagnostic.LinePowerVoltage.ToString("#0.00") + "V";
            // The value is multiplied by 1000 to match the mA suffix, so 0.125 becomes 125.00mA.
            ouputCurrent.Content = (runDiagnostic.SolenoidCurrent * 1000f).ToString("#0.00") + "mA";
        }
        /// <summary>
        /// Maps each status flag to text, colour or visibility, treating zero as off and any other
        /// value as on; the firmware check at the end can hide rows the earlier steps just showed,
        /// so it must stay last.
        /// </summary>
        private void AssignValues()
        {
            // Address whose neighbours label the zone boxes; set only when the controller reports
            // a nonzero device address.
            int localAddress = 0;

            try
            {
                DeviceStatus myStatus = MainWindow.MyZoneController.DeviceStatus;

                //Drive Open
                if (myStatus.DriveOpen == 0)
                    driveOpenLbl.Content = "";
                else
                    driveOpenLbl.Content = "DRIVE OUTPUT OPEN";

                //Low Voltage
                if (myStatus.LowVoltage == 0)
                    lowVoltageLbl.Content = "";
                else
                    lowVoltageLbl.Content = "LOW VOLTAGE DETECTED";

                //Double Short
                if (myStatus.ShortCircuit == 0)
                    driveShortedLbl.Content = "";
                else
                    driveShortedLbl.Content = "DRIVE OUTPUT SHORTED";

                //Drive State - show on middle box (zone 2)
                if (myStatus.DriveStatus == 0)
                {
                    // Middle box is the local zone: red when its drive is stopped, lime green when
                    // running.
                    zone2Color.Background = new SolidColorBrush(Colors.Red);
                    driveState.Content = "Stopped";
                }
                else
                {
                    zone2Color.Background = new SolidColorBrush(Colors.LimeGreen);
                    driveState.Content = "Running";
                }

                //Sleep state - show on bottom of ZoneStatusMonitor Window
                if (myStatus.SleepStatus == 0)
                    sleepState.Content = "Awake";
                else
                    sleepState.Content = "Sleeping";

                //Jam Detected
                if (myStatus.JamStatus == 0)
                    jamDetectedLbl.Content = "";
                else
                    jamDetectedLbl.Content = "JAM DETECTED";

                //Middle box indicates Clear or Blocked 
                if (myStatus.ZoneFull == 0)
                {
                    // The box image appears only when the zone reports itself full.
                    box2.Visibility = Visibility.Collapsed;
                    transducerState.Content = "Clear";
                }
                else
                {
                    box2.Visibility = Visibility.Visible;
                    transducerState.Content = "Blocked";
                }

                //Long or short box - show on bottom of ZoneStatusMonitor Window
                if (myStatus.LongBox == 0)
                {
                    // The long-box label is shown only for long boxes; the text field always
                    // states the box type.
                    longBoxLbl.Visibility = Visibility.Collapsed;
                    longBox.Content = "Short Box";
                }
                else
                {
                    longBoxLbl.Visibility = Visibility.Visible;
                    longBox.Content = "Long Box";
                }

                //Zone 3 state. Box can show or not show
                if (myStatus.Down2Drive == 0)
                    zone4Color.Background = new SolidColorBrush(Colors.Red);
                else
                    zone4Color.Background = new SolidColorBrush(Colors.LimeGreen);
                // Outer boxes follow the neighbour fields: zone0 and zone1 take Up2 and Up1, zone3
                // and zone4 take Down1 and Down2, matching the N + 2 to N - 2 labels set below for
                // forward running.
                if (myStatus.Down2Full == 0)
                    box4.Visibility = Visibility.Collapsed;
                else
                    box4.Visibility = Visibility.Visible;

                //Zone 4 state. Box can show or not show
                if (myStatus.Down1Drive == 0)
                    zone3Color.Background = new SolidColorBrush(Colors.Red);
                else
                    zone3Color.Background = new SolidColorBrush(Colors.LimeGreen);
                if (myStatus.Down1Full == 0)
                    box3.Visibility = Visibility.Collapsed;
                else
                    box3.Visibility = Visibility.Visible;

                //Zone 1 state. Box can show or not show
                if (myStatus.Up2Drive == 0)
                    zone0Color.Background = new SolidColorBrush(Colors.Red);
                else
                    zone0Color.Background = new SolidColorBrush(Colors.LimeGreen);
                if (myStatus.Up2Full == 0)
                    box0.Visibility = Visibility.Collapsed;
                else
                    box0.Visibility = Visibility.Visible;

                //Zone 2 state. Box can show or not show
                if (myStatus.Up1Drive == 0)
                    zone1Color.Background = new SolidColorBrush(Colors.Red);
                else
                    zone1Color.Background = new SolidColorBrush(Colors.LimeGreen);
                if (myStatus.Up1Full == 0)
                    box1.Visibility = Visibility.Collapsed;
                else
                    box1.Visibility = Visibility.Visible;

                //Zone is Infeed - can show or not show
                if (myStatus.ZoneIsInfeed == 0)
                    zoneInfeed.Content = "NO";
                else
                    zoneInfeed.Content = "YES";

                //Discharge Zone - can show or not show
                if (myStatus.ZoneIsDischarge == 0)
                    dischargeZone.Content = "NO";
                else
                    dischargeZone.Content = "YES";

                //CheckBox - Active Slug 
                if (myStatus.ActiveSlug == 0)
                {
                    // With no active slug, the signal-type row is shown only when the slug node is
                    // set; an active slug always shows it.
                    if (myStatus.SlugNode == 0)
                    {
                        slugInput.Content = "NO";
                        signalStatusLbl.Visibility = Visibility.Collapsed;
                        signalStatus.Visibility = Visibility.Collapsed;
                    }
                    else
                    {
                        slugInput.Content = "YES";
                        signalStatusLbl.Visibility = Visibility.Visible;
                        signalStatus.Visibility = Visibility.Visible;
                    }

                }
                else
                {
                    slugInput.Content = "YES";
                    signalStatusLbl.Visibility = Visibility.Visible;
                    signalStatus.Visibility = Visibility.Visible;
                }

                //CheckBox - Singualte slug - can show or not show
                if (myStatus.SlugNode == 0)
                    singulateSignalActive.Content = "NO";
                else
                    singulateSignalActive.Content = "YES";

                //CheckBox - Direction - can show or not show
                if (myStatus.DirectionNode == 0)
                    directionInput.Content = "NO";
                else
                    directionInput.Content = "YES";

                //Slug status 
                if (myStatus.SlugSignalType == 0)
                    signalStatus.Content = "SINGULATE";
                else
                    signalStatus.Content = "SLUG";

                //Running Status
                if (myStatus.DirectionState == 0)
                    runningStatus.Content = "Running Forward";
                else
                    runningStatus.Content = "Running Reverse";


                // FirmwareRevision is parsed as a number; firmware below 1.98 hides the singulate,
                // signal-type and running-direction rows, overriding the visibility set in the
                // slug step above, and a parse failure lands in the catch below.
                if (float.Parse(MainWindow.MyZoneController.Whois.FirmwareRevision) < 1.98)
                {
                    {
                        singulateSlug.Visibility = Visibility.Collapsed;
                        singulateSignalActive.Visibility = Visibility.Collapsed;
                        signalStatusLbl.Visibility = Visibility.Collapsed;
                        signalStatus.Visibility = Visibility.Collapsed;
                        runningStatus.Visibility = Visibility.Collapsed;

                        //Old screen, old firmware
                        if (MainWindow.MyZoneController.Configuration.DeviceAddress == 0)
                        {
                            // A zero device address gets relative labels instead of numbers.
                            zone0Lbl.Content = "N + 2";
                            zone1Lbl.Content = "N + 1";
                            zone2Lbl.Content = ">>> N <<<";
                            zone3Lbl.Content = "N - 1";
                            zone4Lbl.Content = "N - 2";
                        }
                        else
                        {

                            // With StandardEnhanced zero the remote address is used, otherwise the
                            // configured device address.
                            if (MainWindow.MyZoneController.DeviceStatus.StandardEnhanced == 0)
                                localAddress = MainWindow.RemoteAddress;
                            else
                                localAddress = Convert.ToInt32(MainWindow.MyZoneController.Configuration.DeviceAddress);

                            // Labels drop a 2048 offset: address 2053 gives 7, 6, >>> 5 <<<, 4, 3
                            // from zone0 to zone4.
                            zone0Lbl.Content = Convert.ToString(localAddress + 2 - 2048);
                            zone1Lbl.Content = Convert.ToString(localAddress + 1 - 2048);
                            zone2Lbl.Content = ">>> " + Convert.ToString(localAddress - 2048) + " <<<";
                            zone3Lbl.Content = Convert.ToString(localAddress - 1 - 2048);
                            zone4Lbl.Content = Convert.ToString(localAddress - 2 - 2048);
                        }

                    }
                }
                else
                {
                    //New Screen, check direction status
                    if (MainWindow.MyZoneController.DeviceStatus.DirectionState != 0)  //Running reverse (local)
                    {
                        //New screen, old zone controller / not connected
                        if (MainWindow.MyZoneController.Configuration.DeviceAddress == 0)
                        {
                            // Reverse running swaps the label order so zone0 shows N - 2 and zone4
                            // N + 2, while the box colours still follow the Up and Down fields.
                            zone0Lbl.Content = "N - 2";
                            zone1Lbl.Content = "N - 1";
                            zone2Lbl.Content = ">>> N <<<";
                            zone3Lbl.Content = "N + 1";
                            zone4Lbl.Content = "N + 2";
                        }
                        else
                        {
                            if (MainWindow.MyZoneController.DeviceStatus.StandardEnhanced == 0)
                                localAddress = MainWindow.RemoteAddress;
                            else
                                localAddress = Convert.ToInt32(MainWindow.MyZoneController.Configuration.DeviceAddress);

                            // Same 2048 offset in reverse order: address 2053 gives 3, 4, >>> 5
                            // <<<, 6, 7.
                            zone0Lbl.Content = Convert.ToString(localAddress - 2 - 2048);
                            zone1Lbl.Content = Convert.ToString(localAddress - 1 - 2048);
                            zone2Lbl.Content = ">>> " + Convert.ToString(localAddress - 2048) + " <<<";
                            zone3Lbl.Content = Convert.ToString(localAddress + 1 - 2048);
                            zone4Lbl.Content = Convert.ToString(localAddress + 2 - 2048);
                        }
                    }
                    else  //Running forward (local)
                    {
                        //New screen old zone controller / not connected
                        if (MainWindow.MyZoneController.Configuration.DeviceAddress == 0)
                        {
                            // Forward running on newer firmware uses the same order as older
                            // firmware.
                            zone0Lbl.Content = "N + 2";
                            zone1Lbl.Content = "N + 1";
                            zone2Lbl.Content = ">>> N <<<";
                            zone3Lbl.Content = "N - 1";
                            zone4Lbl.Content = "N - 2";
                        }
                        else
                        {
                            if (MainWindow.MyZoneController.DeviceStatus.StandardEnhanced == 0)
                                localAddress = MainWindow.RemoteAddress;
                            else
                                localAddress = Convert.ToInt32(MainWindow.MyZoneController.Configuration.DeviceAddress);

                            zone0Lbl.Content = Convert.ToString(localAddress + 2 - 2048);
                            zone1Lbl.Content = Convert.ToString(localAddress + 1 - 2048);
                            zone2Lbl.Content = ">>> " + Convert.ToString(localAddress - 2048) + " <<<";
                            zone3Lbl.Content = Convert.ToString(localAddress - 1 - 2048);
                            zone4Lbl.Content = Convert.ToString(localAddress - 2 - 2048);
                        }
                    }
                }
            }
            catch (Exception myEx)
            {
                // Any exception, including an unparsable firmware string, is logged with a
                // timestamp; labels set before it keep their new values.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ZoneStatusMonitorWindow", " ", myEx.Message, DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Automatic and manual boxes act as a pair: checking one unchecks the other, and the timer
        /// follows the automatic box.
        /// </summary>
        private void AutomaticCheckbox_Checked(object sender, RoutedEventArgs e)
        {
            manualCheckbox.IsChecked = false;
            timMonitor.Enabled = true;
        }
        private void AutomaticCheckbox_Unchecked(object sender, RoutedEventArgs e)
        {
            timMonitor.Enabled = false;
        }
        private void ManualCheckbox_Checked(object sender, RoutedEventArgs e)
        {
            // Unchecking automatic raises AutomaticCheckbox_Unchecked, which stops the timer.
            automaticCheckbox.IsChecked = false;
            manualCheckbox.IsChecked = true;
        }

        /// <summary>
        /// One-shot poll that runs only while a controller is connected; the wait cursor is
        /// restored in finally even if the poll throws.
        /// </summary>
        private void Refresh_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    // Try to get info. If not successful, give feedback to user
                    if (GetStatusInfo() == false)
                    {
                        noControllerRect.Visibility = Visibility.Visible;
                        noControllerLbl.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        noControllerRect.Visibility = Visibility.Collapsed;
                        noControllerLbl.Visibility = Visibility.Collapsed;

                        GetRunDiagnosticInfo();
                    }
                    // The success toast is shown for any connected controller whatever the poll
                    // returned; the overlay is what reports a failed read.
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Refresh Successful");
                }

                else
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("No controller detected");
            }

            catch (Exception myEx)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Refresh_Click - ZoneStatusMonitorWindow", " ", myEx.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        private void Close_Click(object sender, RoutedEventArgs e)
        {
            // Stopping here halts ticks at once; the Closed handler then stops and disposes the
            // timer.
            timMonitor.Stop();
            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Resetting to locally-connected address");
            base.Close();
        }
        /// <summary>
        /// Toggles the flow-direction view: rotates the arrow 180 degrees and mirrors the outer
        /// zone columns.
        /// </summary>
        private void ProductFlowDirection_Click(object sender, RoutedEventArgs e)
        {
            RotateTransform rotate;
            if (isDirectionFlipped == false)
            {
                rotate = new RotateTransform(180);
                isDirectionFlipped = true;
            }
            else
            {
                rotate = new RotateTransform(0);
                isDirectionFlipped = false;
            }
            flowDirectionImg.RenderTransform = rotate;
            // Centre origin so the arrow turns in place rather than about its top-left corner.
            flowDirectionImg.RenderTransformOrigin = new Point(.5, .5);

            // Flipped layout swaps columns 0 and 4 and columns 1 and 3, and moves the long-box
            // label from column 2 to 1; the middle zone's controls are not moved.
            if (isDirectionFlipped)
            {
                Grid.SetColumn(zone0Color, 4);
                Grid.SetColumn(zone0Lbl, 4);
                Grid.SetColumn(box0, 4);

                Grid.SetColumn(zone1Color, 3);
                Grid.SetColumn(zone1Lbl, 3);
                Grid.SetColumn(box1, 3);

                Grid.SetColumn(longBoxLbl, 1);

                Grid.SetColumn(zone3Color, 1);
                Grid.SetColumn(zone3Lbl, 1);
                Grid.SetColumn(box3, 1);

                Grid.SetColumn(zone4Color, 0);
                Grid.SetColumn(zone4Lbl, 0);
                Grid.SetColumn(box4, 0);
            }
            else
            {
                // Unflipped layout puts zones 0 to 4 back in columns 0 to 4 and the long-box label
                // in column 2.
                Grid.SetColumn(zone0Color, 0);
                Grid.SetColumn(zone0Lbl, 0);
                Grid.SetColumn(box0, 0);

                Grid.SetColumn(zone1Color, 1);
                Grid.SetColumn(zone1Lbl, 1);
                Grid.SetColumn(box1, 1);

                Grid.SetColumn(longBoxLbl, 2);

                Grid.SetColumn(zone3Color, 3);
                Grid.SetColumn(zone3Lbl, 3);
                Grid.SetColumn(box3, 3);

                Grid.SetColumn(zone4Color, 4);
                Grid.SetColumn(zone4Lbl, 4);
                Grid.SetColumn(box4, 4);
            }


        }
    }
}
