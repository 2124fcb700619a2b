/*
 * Displays the status of the addressed zone controller and of the two zones on each side of it.
 * PopulateLabels numbers and hides the five zone labels once, at construction, and AssignValues
 * and FillVoltCurrent copy the DeviceStatus flags and RunDiagnostic readings of
 * MainWindow.MyZoneController onto the page. Readings are refreshed either by Refresh_Click in
 * manual mode or by a loop on the static BackgroundWorker: QueryZSMGen3 queries the device off the
 * UI thread and stores two success flags, then zsmGen3_WorkerCompleted updates the page, waits
 * refreshRate milliseconds and restarts the worker while autoBtn or customBtn is checked.
 * RadioBtn_Checked sets refreshRate and starts or cancels that loop. Because the worker and
 * several fields are static, the constructor attaches this page's handlers and Page_Unloaded
 * detaches them, while the flip button swaps the grid columns of the outer zones to mirror the
 * view.
 */
using PritaFen.Classes;
using PritaFen.Controls;
using PritaFen.Screens.Enhanced;
using System;
using System.ComponentModel;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Timers;

namespace PritaFen.Screens.Controller
{
    /// <summary>
    /// Interaction logic for ZoneStatusMonitorScreen.xaml
    /// </summary>
    public partial class ZoneStatusMonitorScreen : Page
    {
        /// <summary>
        /// Uses the as cast, so this is null when the application's main window is not a
        /// MainWindow; Cancel_Click navigates through it.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Static and so shared by every instance of the page; in this file it is only ever
        /// disabled, by GetStatusInfo in remote mode.
        /// </summary>
        public static Timer timMonitor = new Timer();

        /// <summary>
        /// One worker shared by all instances; each page adds its DoWork and RunWorkerCompleted
        /// handlers in the constructor and removes them in Page_Unloaded, and until then every run
        /// invokes this page's handlers.
        /// </summary>
        public static BackgroundWorker zsmGen3Worker = new BackgroundWorker();
        #region "Global Variables"
        /// <summary>
        /// Tells what the next flip will do, not the current layout: SetFlipButtonContents inverts
        /// it each time it runs, so after the constructor's call it is true and the first
        /// ProductFlowDirection_Click moves zone0Lbl to column 4.
        /// </summary>
        private static bool isDirectionFlipped;
        /// <summary>
        /// Written on the worker thread by QueryZSMGen3 from GetDeviceStatus and read by
        /// zsmGen3_WorkerCompleted to decide whether the no-controller overlay is shown and the
        /// status redrawn.
        /// </summary>
        public bool result;
        /// <summary>
        /// Written alongside result from GetRunDiagnosticInfo; when false the completed handler
        /// leaves the voltage and current labels as they were.
        /// </summary>
        public bool diagnostics;
        /// <summary>
        /// Milliseconds the completed handler waits before restarting the worker: -1 in auto mode
        /// skips the wait, 0 is set for manual, and 1000, 2000 or 3000 come from the custom
        /// choices.
        /// </summary>
        public int refreshRate;
        /// <summary>
        /// These four hold absolute distances, in zone numbers, from the local and remote addresses
        /// to the discharge and infeed zones; they are written and read only inside PopulateLabels.
        /// </summary>
        private static int dischargeDistLocal;
        private static int dischargeDistRemote;
        private static int infeedDistLocal;
        private static int infeedDistRemote;
        #endregion
        /// <summary>
        /// Items for customComboBox; the strings must match the case labels in RadioBtn_Checked,
        /// and index 1, selected in the constructor, maps to 2000 ms.
        /// </summary>
        public string[] customTimer = { "Fast", "Intermediate", "Slow" };

        #region "Constructor"
        public ZoneStatusMonitorScreen()
        {
            // Cleared before SetFlipButtonContents runs at the end of the constructor, so every
            // new page's button starts with the label before an unrotated arrow, whatever an
            // earlier instance left in this static.
            isDirectionFlipped = false;
            try
            {
                InitializeComponent();

                // CancelAsync throws InvalidOperationException when cancellation is not supported,
                // so this must be set before RadioBtn_Checked, Cancel_Click or Page_Unloaded call
                // it.
                zsmGen3Worker.WorkerSupportsCancellation = true;
                // Each new page adds its own handlers to the shared worker; Page_Unloaded removes
                // the same pair so later runs stop reaching a page that has been left.
                zsmGen3Worker.DoWork += new DoWorkEventHandler(QueryZSMGen3);
                zsmGen3Worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(zsmGen3_WorkerCompleted);

                customComboBox.ItemsSource = customTimer;
                customComboBox.SelectedIndex = 1;
                // The wait cursor covers the synchronous label filling below; the finally block
                // restores the arrow even if one of those calls throws.
                Mouse.OverrideCursor = Cursors.Wait;

                // Manual mode is the starting state in both branches; without a controller the
                // mode buttons are disabled so the refresh loop cannot be started, and the overlay
                // is shown instead of filling any labels.
                if (ZoneController.ControllerConnected)
                {
                    manualBtn.IsEnabled = true;
                    manualBtn.IsChecked = true;
                    autoBtn.IsEnabled = true;
                    autoBtn.IsChecked = false;
                    customBtn.IsEnabled = true;
                    customBtn.IsChecked = false;

                    PopulateLabels();
                    AssignValues();
                    FillVoltCurrent();
                }
                else
                {
                    manualBtn.IsEnabled = false;
                    manualBtn.IsChecked = true;
                    autoBtn.IsEnabled = false;
                    autoBtn.IsChecked = false;
                    customBtn.IsEnabled = false;
                    customBtn.IsChecked = false;
                    noControllerRect.Visibility = Visibility.Visible;
                    noControllerLbl.Visibility = Visibility.Visible;
                }
                SetFlipButtonContents();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ZoneStatusMonitorScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion

        #region "Background Worker Methods"
        //This is the workload needed when the background worker is running
        private void QueryZSMGen3(object sender, DoWorkEventArgs e)
        {
            // Cancellation is checked only once, before the two queries; a CancelAsync that
            // arrives after this point lets the run finish normally, so e.Cancelled is false and
            // the completed handler still updates the page.
            if (!(sender as BackgroundWorker).CancellationPending)
            {
                //WorkStarted  
                result = MainWindow.MyZoneController.DeviceStatus.GetDeviceStatus(MainWindow.LocalAddress, MainWindow.RemoteAddress);
                // Both queries run on the worker thread and only write fields here, because WPF
                // controls may be touched only from the thread that owns them; the completed
                // handler does the UI work.
                diagnostics = MainWindow.MyZoneController.RunDiagnostic.GetRunDiagnosticInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
                System.Threading.Thread.Sleep(10);
            }
            else
            {
                // Setting Cancel makes e.Cancelled true in the completed handler, which then
                // neither updates the page nor restarts the loop.
                e.Cancel = true;
            }
        }

        /// <summary>
        /// RunWorkerCompleted is raised on the thread that called RunWorkerAsync, which here is
        /// always the UI thread, so labels can be set directly. The handler is async void so it can
        /// wait refreshRate milliseconds without blocking the UI before deciding on the next run.
        /// </summary>
        private async void zsmGen3_WorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (!e.Cancelled)
            {
                // A failed status query shows the overlay and keeps the last values on screen;
                // only a successful one hides it and redraws the device status.
                if (!result)
                {
                    noControllerRect.Visibility = Visibility.Visible;
                    noControllerLbl.Visibility = Visibility.Visible;
                }
                else
                {
                    noControllerRect.Visibility = Visibility.Hidden;
                    noControllerLbl.Visibility = Visibility.Hidden;
                    AssignValues();
                }

                if (diagnostics)
                {
                    FillVoltCurrent();
                }
                // With refreshRate -1 in auto mode the wait is skipped and the next query starts
                // at once, apart from the 10 ms sleep in QueryZSMGen3; custom mode waits 1000 to
                // 3000 ms.
                if (refreshRate >= 0)
                {
                    await Task.Delay(refreshRate);
                }
            }

            if (!e.Cancelled)
            {
                // The mode buttons are read after the wait, so choosing manual during the delay
                // stops the loop even though no cancellation reached the worker.
                if (autoBtn.IsChecked == true || customBtn.IsChecked == true)
                {
                    // RunWorkerAsync throws InvalidOperationException when the worker is already
                    // busy; the catch logs that rather than letting it escape this async void
                    // handler onto the UI thread.
                    try
                    {
                        zsmGen3Worker.RunWorkerAsync();
                    }
                    catch (Exception ex)
                    {
                        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "zsmGen3Worker_WorkerCompleted - ZoneStatusMonitorScreen", " ", ex.Message, DateTime.Now.ToString());
                    }
                }
            }
        }
        #endregion

        #region "Event Handlers"
        /// <summary>
        /// Handles all three mode radio buttons, told apart by their control name, and sets
        /// refreshRate before starting the worker so the first completed run already uses it.
        /// </summary>
        private void RadioBtn_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                RadioButton src = (sender as RadioButton);
                if (src.Name == "manualBtn")
                {
                    refreshRate = 0;
                    // Cancels only a run that has not yet passed its cancellation check; the loop
                    // also ends because the completed handler restarts only while auto or custom
                    // is checked.
                    zsmGen3Worker.CancelAsync();
                }
                else if (src.Name == "autoBtn")
                {
                    refreshRate = -1;
                    // IsBusy keeps RunWorkerAsync from throwing when switching between auto and
                    // custom during a run; the running loop then uses the new refreshRate on its
                    // next wait.
                    if (zsmGen3Worker.IsBusy != true)
                    {
                        zsmGen3Worker.RunWorkerAsync();
                    }
                }
                else if (src.Name == "customBtn")
                {
                    // The rate is read from the combo box here, when customBtn becomes checked; a
                    // null SelectedItem throws and is logged by the catch, and any unmatched text
                    // falls back to 3000 ms.
                    switch (customComboBox.SelectedItem.ToString())
                    {
                        case "Fast":
                            refreshRate = 1000;
                            break;
                        case "Intermediate":
                            refreshRate = 2000;
                            break;
                        case "Slow":
                            refreshRate = 3000;
                            break;
                        default:
                            refreshRate = 3000;
                            break;
                    }
                    if (zsmGen3Worker.IsBusy != true)
                    {
                        zsmGen3Worker.RunWorkerAsync();
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AutomaticCheckbox_Checked - ZoneStatusMonitorScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Synchronous status read used by Refresh_Click on the UI thread; the local result shadows
        /// the field, so the worker's flag is left unchanged. Returns false both when the device
        /// reports failure and when an exception is logged.
        /// </summary>
        public bool GetStatusInfo()
        {
            try
            {
                bool result = MainWindow.MyZoneController.DeviceStatus.GetDeviceStatus(MainWindow.LocalAddress, MainWindow.RemoteAddress);
                if (result)
                {
                    AssignValues();

                    if (ZoneController.RemoteMode)
                    {
                        autoBtn.IsChecked = false;       //disable auto refresh
                        timMonitor.Enabled = false;
                    }
                }
                return result;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetStatusInfo - ZoneStatusMonitorScreen", " ", ex.Message, DateTime.Now.ToString());
                return false;
            }
        }

        /// <summary>
        /// Same pattern for the run diagnostics: the voltage and current labels are refreshed only
        /// on success, and an exception is logged and reported as false.
        /// </summary>
        public bool GetRunDiagnosticInfo()
        {
            try
            {
                bool result = MainWindow.MyZoneController.RunDiagnostic.GetRunDiagnosticInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
                if (result)
                {
                    FillVoltCurrent();
                }
                return result;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetRunDiagnosticInfo - ZoneStatusMonitorScreen", " ", ex.Message, DateTime.Now.ToString());
                return false;
            }
        }

        /// <summary>
        /// Formats both readings with two decimals: a LinePowerVoltage of 24 shows as 24.00V, and a
        /// SolenoidCurrent of 0.0125 is multiplied by 1000 and shows as 12.50mA. It shows whatever
        /// RunDiagnostic currently holds and does not query the device itself.
        /// </summary>
        private void FillVoltCurrent()
        {
            try
            {
                RunDiagnostic diagnostic = MainWindow.MyZoneController.RunDiagnostic;
                lineVoltage.Content = diagnostic.LinePowerVoltage.ToString("#0.00") + "V";
                ouputCurrent.Content = (diagnostic.SolenoidCurrent * 1000).ToString("#0.00") + "mA";
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "FillVoltCurrent - ZoneStatusMonitorScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Called once, from the constructor, to number the five zone labels around the device and
        /// hide those beyond an infeed or discharge end; it only hides zone labels, and nothing in
        /// this file shows them again.
        /// </summary>
        private void PopulateLabels()
        {
            // Every numbered label subtracts 2048 from addr; for example addr 2053 puts 5 in the
            // centre, 7 and 6 in zone0Lbl and zone1Lbl, and 4 and 3 in zone3Lbl and zone4Lbl in
            // the forward layout.
            int addr = 0;

            // Firmware below 1.98 hides the slug, signal and running labels and always uses the
            // forward numbering whatever DirectionState says. float.Parse follows the current
            // culture and is outside any try here, so a parse failure reaches the constructor's
            // catch and the two fills after PopulateLabels are skipped.
            if ((float.Parse(MainWindow.MyZoneController.Whois.FirmwareRevision) < 1.98))
            {
                singulateSlug.Visibility = Visibility.Hidden;
                singulateSignalActive.Visibility = Visibility.Hidden;
                signalStatusLbl.Visibility = Visibility.Hidden;
                signalStatus.Visibility = Visibility.Hidden;
                runningStatus.Visibility = Visibility.Hidden;

                if (MainWindow.MyZoneController.Configuration.DeviceAddress != 0)
                {
                    // The remote address is used only when StandardEnhanced is 0 and the remote
                    // address is at least 2048; otherwise the configured device address is used.
                    // The same choice is repeated in the other two branches.
                    if ((MainWindow.MyZoneController.DeviceStatus.StandardEnhanced == 0) && (MainWindow.RemoteAddress >= 2048))
                    {
                        addr = MainWindow.RemoteAddress;
                    }
                    else
                    {
                        addr = Convert.ToInt32(MainWindow.MyZoneController.Configuration.DeviceAddress);
                    }

                    zone0Lbl.Content = (Convert.ToString(addr + 2 - 2048));
                    zone1Lbl.Content = (Convert.ToString(addr + 1 - 2048));
                    zone2Lbl.Content = ">>> " + Convert.ToString(addr - 2048) + " <<<";
                    zone3Lbl.Content = (Convert.ToString(addr - 1- 2048));
                    zone4Lbl.Content = (Convert.ToString(addr - 2- 2048));
                }
                else
                {
                    // With device address 0 the real position is unknown, so relative placeholders
                    // are shown; they are not numbers, which is why the later Convert.ToInt32
                    // check also requires a nonzero address.
                    zone0Lbl.Content = ("N + 2");
                    zone1Lbl.Content = ("N + 1");
                    zone2Lbl.Content = (">>> N <<<");
                    zone3Lbl.Content = ("N - 1");
                    zone4Lbl.Content = ("N - 2");
                }
            }
            else if (MainWindow.MyZoneController.DeviceStatus.DirectionState != 0)
            {
                // A nonzero DirectionState reverses the numbering, so zone0Lbl becomes N - 2 and
                // zone4Lbl N + 2; with addr 2053 zone0Lbl shows 3 and zone4Lbl shows 7.
                if (MainWindow.MyZoneController.Configuration.DeviceAddress != 0)
                {
                    if ((MainWindow.MyZoneController.DeviceStatus.StandardEnhanced == 0) && (MainWindow.RemoteAddress >= 2048))
                    {
                        addr = MainWindow.RemoteAddress;
                    }
                    else
                    {
                        addr = Convert.ToInt32(MainWindow.MyZoneController.Configuration.DeviceAddress);
                    }
                    zone0Lbl.Content = (Convert.ToString(addr - 2 - 2048));
                    zone1Lbl.Content = (Convert.ToString(addr - 1 - 2048));
                    zone2Lbl.Content = ">>> " + Convert.ToString(addr - 2048) + " <<<";
                    zone3Lbl.Content = (Convert.ToString(addr + 1 - 2048));
                    zone4Lbl.Content = (Convert.ToString(addr + 2 - 2048));
                }
                else
                {
                    zone0Lbl.Content = ("N - 2");
                    zone1Lbl.Content = ("N - 1");
                    zone2Lbl.Content = (">>> N <<<");
                    zone3Lbl.Content = ("N + 1");
                    zone4Lbl.Content = ("N + 2");
                }
            }
            else
            {
                // DirectionState 0 on newer firmware uses the same forward numbering as the
                // old-firmware branch.
                if (MainWindow.MyZoneController.Configuration.DeviceAddress != 0)
                {
                    if ((MainWindow.MyZoneController.DeviceStatus.StandardEnhanced == 0) && (MainWindow.RemoteAddress >= 2048))
                    {
                        addr = MainWindow.RemoteAddress;
                    }
                    else
                    {
                        addr = Convert.ToInt32(MainWindow.MyZoneController.Configuration.DeviceAddress);
                    }
                    zone0Lbl.Content = (Convert.ToString(addr + 2 - 2048));
                    zone1Lbl.Content = (Convert.ToString(addr + 1 - 2048));
                    zone2Lbl.Content = ">>> " + Convert.ToString(addr - 2048) + " <<<";
                    zone3Lbl.Content = (Convert.ToString(addr - 1- 2048));
                    zone4Lbl.Content = (Convert.ToString(addr - 2- 2048));
                }
                else
                {
                    zone0Lbl.Content = ("N + 2");
                    zone1Lbl.Content = ("N + 1");
                    zone2Lbl.Content = (">>> N <<<");
                    zone3Lbl.Content = ("N - 1");
                    zone4Lbl.Content = ("N - 2");
                }
            }

            //handle collapsing zones if zone is either infeed or discharge
            if (MapControllerChainScreen.mapControllerClicked)
            {
                // Distances compare zone numbers, so 2048 is taken off each address first; for
                // local address 2053 and discharge zone 6, dischargeDistLocal is 1.
                dischargeDistLocal = Math.Abs((MainWindow.LocalAddress - 2048) - MainWindow.dischargeZoneAddress);
                dischargeDistRemote = Math.Abs((MainWindow.RemoteAddress - 2048) - MainWindow.dischargeZoneAddress);
                infeedDistLocal = Math.Abs((MainWindow.LocalAddress - 2048) - MainWindow.infeedZoneAddress);
                infeedDistRemote = Math.Abs((MainWindow.RemoteAddress - 2048) - MainWindow.infeedZoneAddress);

                //Local Address
                if ((ZoneController.RemoteMode) == false)
                {
                    // A distance under 2 hides the outermost label on that side and a distance of
                    // 0 hides both; with dischargeDistLocal 1 only zone4Lbl goes, with 0 zone3Lbl
                    // goes as well. The infeed side works the same way on zone0Lbl and zone1Lbl.
                    if (dischargeDistLocal < 2)
                    {
                        zone4Lbl.Visibility = Visibility.Hidden;
                        if (dischargeDistLocal < 1)
                        {
                            zone3Lbl.Visibility = Visibility.Hidden;
                        }
                    }
                    if (infeedDistLocal < 2)
                    {
                        zone0Lbl.Visibility = Visibility.Hidden;
                        if (infeedDistLocal < 1)
                        {
                            zone1Lbl.Visibility = Visibility.Hidden;
                        }
                    }
                }
                //Remote Address
                else if ((ZoneController.RemoteMode) == true)
                {
                    // In remote mode the discharge side hides zone3Lbl at distance 1 and adds
                    // zone4Lbl at distance 0, the reverse of the local order; the infeed side
                    // matches local mode.
                    if (dischargeDistRemote < 2)
                    {
                        zone3Lbl.Visibility = Visibility.Hidden;
                        if (dischargeDistRemote < 1)
                        {
                            zone4Lbl.Visibility = Visibility.Hidden;
                        }
                    }
                    if (infeedDistRemote < 2)
                    {
                        zone0Lbl.Visibility = Visibility.Hidden;
                        if (infeedDistRemote < 1)
                        {
                            zone1Lbl.Visibility = Visibility.Hidden;
                        }
                    }
                }
            }

            //not map chain screen; hide zones beyond infeed and discharge
            else
            {
                // Without map data the device's own flags decide: a discharge zone hides both
                // labels on the zone3Lbl and zone4Lbl side, and an infeed zone both on the
                // zone0Lbl and zone1Lbl side.
                if (MainWindow.MyZoneController.DeviceStatus.ZoneIsDischarge == 1)
                {
                    zone3Lbl.Visibility = zone4Lbl.Visibility = Visibility.Hidden;
                }
                else if ((MainWindow.MyZoneController.Configuration.DeviceAddress != 0) && (Convert.ToInt32(zone4Lbl.Content) <= 0))
                {
                    // Reached with a real address when zone4Lbl shows zero or less; the label
                    // Content is a numeric string here, so Convert.ToInt32 parses it. For addr
                    // 2049 zone4Lbl shows -1 and zone3Lbl 0, so both are hidden.
                    zone4Lbl.Visibility = Visibility.Hidden;
                    if (Convert.ToInt32(zone3Lbl.Content) <= 0)
                    {
                        zone3Lbl.Visibility = Visibility.Hidden;
                    }
                }

                if (MainWindow.MyZoneController.DeviceStatus.ZoneIsInfeed == 1)
                {
                    zone1Lbl.Visibility = zone0Lbl.Visibility = Visibility.Hidden;
                }
            }
        }

        /// <summary>
        /// Copies each DeviceStatus flag to the page, where 0 means off and any other value means
        /// on. Drive flags colour a zone label red or white, full flags show or hide its box, and
        /// the rest set text. Up2 maps to zone0Lbl, Up1 to zone1Lbl, Down1 to zone3Lbl and Down2 to
        /// zone4Lbl, with the device itself in zone2Lbl and box2.
        /// </summary>
        private void AssignValues()
        {
            DeviceStatus ds = MainWindow.MyZoneController.DeviceStatus;

            try
            {
                //write out device information
                if (ds.DriveOpen == 0)
                {
                    driveOpenLbl.Content = ("");
                }
                else
                {
                    driveOpenLbl.Content = ("DRIVE OUTPUT OPEN");
                }
                if (ds.LowVoltage == 0)
                {
                    lowVoltageLbl.Content = ("");
                }
                else
                {
                    lowVoltageLbl.Content = ("LOW VOLTAGE DETECTED");
                }
                if (ds.ShortCircuit == 0)
                {
                    driveShortedLbl.Content = ("");
                }
                else
                {
                    driveShortedLbl.Content = ("DRIVE OUTPUT SHORTED");
                }

                //drive state
                if (ds.DriveStatus == 0)
                {
                    zone2Lbl.Background = new SolidColorBrush(Colors.White);
                    driveState.Content = "Stopped";
                }
                else
                {
                    zone2Lbl.Background = new SolidColorBrush(Colors.Red);
                    driveState.Content = "Running";
                }

                //sleep state
                if (ds.SleepStatus == 0)
                {
                    sleepState.Content = "Awake";
                }
                else
                {
                    sleepState.Content = "Sleeping";
                }

                //jam state
                if (ds.JamStatus == 0)
                {
                    jamDetectedLbl.Content = "";
                }
                else
                {
                    jamDetectedLbl.Content = ("JAM DETECTED");
                }

                //transducer state
                if (ds.ZoneFull == 0)
                {
                    box2.Visibility = Visibility.Hidden;
                    transducerState.Content = "Clear";
                }
                else
                {
                    box2.Visibility = Visibility.Visible;
                    transducerState.Content = "Blocked";
                }

                //long box
                if (ds.LongBox == 0)
                {
                    longBoxLbl.Visibility = Visibility.Hidden;
                    longBox.Content = "Short Box";
                }
                else
                {
                    longBoxLbl.Visibility = Visibility.Visible;
                    longBox.Content = "Long Box";
                }

                //down 2
                if (ds.Down2Drive == 0)
                {
                    zone4Lbl.Background = new SolidColorBrush(Colors.White);
                }
                else
                {
                    zone4Lbl.Background = new SolidColorBrush(Colors.Red);
                }
                if (ds.Down2Full == 0)
                {
                    box4.Visibility = Visibility.Hidden;
                }
                else
                {
                    box4.Visibility = Visibility.Visible;
                }

                //down 1
                if (ds.Down1Drive == 0)
                {
                    zone3Lbl.Background = new SolidColorBrush(Colors.White);
                }
                else
                {
                    zone3Lbl.Background = new SolidColorBrush(Colors.Red);
                }
                if (ds.Down1Full == 0)
                {
                    box3.Visibility = Visibility.Hidden;
                }
                else
                {
                    box3.Visibility = Visibility.Visible;
                }

                //up 2
                if (ds.Up2Drive == 0)
                {
                    zone0Lbl.Background = new SolidColorBrush(Colors.White);
                }
                else
                {
                    zone0Lbl.Background = new SolidColorBrush(Colors.Red);
                }
                if (ds.Up2Full == 0)
                {
                    box0.Visibility = Visibility.Hidden;
                }
                else
                {
                    box0.Visibility = Visibility.Visible;
                }

                //up 1
                if (ds.Up1Drive == 0)
                {
                    zone1Lbl.Background = new SolidColorBrush(Colors.White);
                }
                else
                {
                    zone1Lbl.Background = new SolidColorBrush(Colors.Red);
                }
                if (ds.Up1Full == 0)
                {
                    box1.Visibility = Visibility.Hidden;
                }
                else
                {
                    box1.Visibility = Visibility.Visible;
                }

                //Zone Is Infeed
                if (ds.ZoneIsInfeed == 0)
                {
                    zoneInfeed.Content = "NO";
                }
                else
                {
                    zoneInfeed.Content = "YES";
                }

                //Zone Is Discharge
                if (ds.ZoneIsDischarge == 0)
                {
                    dischargeZone.Content = "NO";
                }
                else
                {
                    dischargeZone.Content = "YES";
                }

                //singulate slug
                if (ds.ActiveSlug == 0)
                {
                    // slugInput shows YES when either ActiveSlug or SlugNode is nonzero, and the
                    // signal type labels are visible only then; this can show again the
                    // signalStatusLbl and signalStatus that PopulateLabels hid for firmware below
                    // 1.98.
                    if (ds.SlugNode == 0)
                    {
                        slugInput.Content = "NO";
                        signalStatusLbl.Visibility = Visibility.Hidden;
                        signalStatus.Visibility = Visibility.Hidden;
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

                //singulate signal active
                if (ds.SlugNode == 0)
                {
                    singulateSignalActive.Content = "NO";
                }
                else
                {
                    singulateSignalActive.Content = "YES";
                }

                //direction input
                if (ds.DirectionNode == 0)
                {
                    directionInput.Content = "NO";
                }
                else
                {
                    directionInput.Content = "YES";
                }

                //singulate signal 
                if (ds.SlugSignalType == 0)
                {
                    signalStatus.Content = "SINGULATE";
                }
                else
                {
                    signalStatus.Content = "SLUG";
                }

                //forwards or reverse
                if (ds.DirectionState == 0)
                {
                    runningStatus.Content = ("Running Forward");
                }
                else
                {
                    runningStatus.Content = ("Running Reverse");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ZoneStatusMonitorScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Manual-mode refresh run on the UI thread, so the wait cursor shows while the device
        /// reads block; in auto and custom modes it only warns, because the worker loop is doing
        /// the refreshing.
        /// </summary>
        private void Refresh_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    if (manualBtn.IsChecked == true)
                    {
                        //get status info
                        if (!GetStatusInfo())
                        {
                            noControllerRect.Visibility = Visibility.Visible;
                            noControllerLbl.Visibility = Visibility.Visible;
                        }
                        else
                        {
                            noControllerRect.Visibility = Visibility.Hidden;
                            noControllerLbl.Visibility = Visibility.Hidden;

                            //get VOLT/CURRENT information and display it
                            GetRunDiagnosticInfo();

                            //Assign values to DEVICE STATUS
                            AssignValues();
                        }
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Refresh Successful");
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Refresh is disabled in Auto and Custom Refresh Modes");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("No controller detected");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Refresh_Click - ZoneStatusMonitorScreen", " ", ex.Message, DateTime.Now.ToString());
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
                if (ZoneController.ControllerConnected)
                {
                    manualBtn.IsChecked = false;
                    autoBtn.IsChecked = true;
                }
                // Called whether or not a controller is connected; CancelAsync only sets a request
                // that QueryZSMGen3 checks at its start.
                zsmGen3Worker.CancelAsync();

                // Clears the remembered page name before the frame is pointed back at the
                // controller items control.
                ControllerItemsControl.pageName = "";
                //go back to Controller Screen
                mainWindow.UserControlFrame.Source = new System.Uri("/PritaFen;component/Controls/ControllerItemsControl.xaml", System.UriKind.RelativeOrAbsolute);
                MainWindow.currentTabName = "Controller";
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneStatusMonitorScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Checking manualBtn first makes the completed handler stop restarting the worker; the
        /// handlers are then detached from the static worker. Removing with new delegate instances
        /// works because delegates compare equal by target and method.
        /// </summary>
        private void Page_Unloaded(object sender, RoutedEventArgs e)
        {
            manualBtn.IsChecked = true;
            zsmGen3Worker.CancelAsync();

            zsmGen3Worker.DoWork -= new DoWorkEventHandler(QueryZSMGen3);
            zsmGen3Worker.RunWorkerCompleted -= new RunWorkerCompletedEventHandler(zsmGen3_WorkerCompleted);

            MainWindow.Selected_Button = "";
        }
        
        /// <summary>
        /// Mirrors the view by swapping the grid columns of the outer zone labels, their boxes and
        /// longBoxLbl, while zone2Lbl and box2 stay put. The direction comes from
        /// isDirectionFlipped, which SetFlipButtonContents then inverts.
        /// </summary>
        private void ProductFlowDirection_Click(object sender, RoutedEventArgs e)
        {
            if (isDirectionFlipped)
            {
                Grid.SetColumn(zone0Lbl, 4);
                Grid.SetColumn(box0, 4);

                Grid.SetColumn(zone1Lbl, 3);
                Grid.SetColumn(box1, 3);

                Grid.SetColumn(longBoxLbl, 1);

                Grid.SetColumn(zone3Lbl, 1);
                Grid.SetColumn(box3, 1);

                Grid.SetColumn(zone4Lbl, 0);
                Grid.SetColumn(box4, 0);
            }
            else
            {
                Grid.SetColumn(zone0Lbl, 0);
                Grid.SetColumn(box0, 0);

                Grid.SetColumn(zone1Lbl, 1);
                Grid.SetColumn(box1, 1);

                Grid.SetColumn(longBoxLbl, 2);

                Grid.SetColumn(zone3Lbl, 3);
                Grid.SetColumn(box3, 3);

                Grid.SetColumn(zone4Lbl, 4);
                Grid.SetColumn(box4, 4);
            }
            SetFlipButtonContents();
        }
        #endregion

        #region "Helper Methods"
        /// <summary>
        /// Rebuilds the flip button's content on every call and inverts isDirectionFlipped, so it
        /// must run exactly once per layout change; an extra call would leave the flag out of step
        /// with the columns. With the flag false the arrow is unrotated and follows the label; with
        /// it true the arrow is turned 180 degrees and placed before the label.
        /// </summary>
        private void SetFlipButtonContents()
        {
            StackPanel stackPanel = new StackPanel();
            stackPanel.Orientation = Orientation.Horizontal;

            Label lblFlipView = new Label();
            lblFlipView.Content = "Flip View";
            lblFlipView.FontSize = 14;
            lblFlipView.FontFamily = new FontFamily("Arial Narrow");
            lblFlipView.VerticalAlignment = VerticalAlignment.Center;
            lblFlipView.Foreground = new SolidColorBrush(Color.FromArgb(255, 41, 41, 40));

            Image imgArrow = new Image();
            BitmapImage bitmapImage = new BitmapImage();
            bitmapImage.BeginInit();
            bitmapImage.UriSource = new Uri("/PritaFen;component/Images/StatusMonitor/RightArrow.png", UriKind.Relative);
            bitmapImage.EndInit();
            imgArrow.Source = bitmapImage;
            // Centre origin so the 180 degree rotation turns the arrow in place rather than about
            // its corner.
            imgArrow.RenderTransformOrigin = new Point(.5, .5);
            imgArrow.Height = 24;

            if (isDirectionFlipped)
            {
                imgArrow.RenderTransform = new RotateTransform(180);
                isDirectionFlipped = !isDirectionFlipped;
                stackPanel.Children.Add(imgArrow);
                stackPanel.Children.Add(lblFlipView);
            }
            else
            {
                imgArrow.RenderTransform = new RotateTransform(0);
                isDirectionFlipped = !isDirectionFlipped;
                stackPanel.Children.Add(lblFlipView);
                stackPanel.Children.Add(imgArrow);
            }
            ProductFlowFlipBtn.Content = stackPanel;
        }
        #endregion
    }
}
