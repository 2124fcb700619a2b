/*
 * Shows live readings and status flags for two motor channels, labelled zone A and zone B, read
 * from the connected zone controller's IO device status. The page uses a shared static
 * BackgroundWorker. QueryBLDC runs the query off the UI thread and stores its success in result.
 * bldcWorker_WorkerCompleted then updates the display on the UI thread and restarts the worker, so
 * in auto or custom mode the two handlers form a polling loop. Manual mode stops that loop and
 * leaves updates to Refresh_Click, which queries synchronously, while AssignValues decodes
 * MainWindow.ioDeviceStatus into labels and coloured indicators.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Timers;
using System.Threading.Tasks;

//My References
using PritaFen.Classes;

namespace PritaFen.Screens.BLDCSettings
{
    /// <summary>
    /// Interaction logic for BLDCMonitoringScreen.xaml
    /// </summary>
    public partial class BLDCMonitoringScreen : System.Windows.Controls.Page
    {
        /// <summary>
        /// Set by QueryBLDC on the worker thread and read by the completed handler on the UI
        /// thread. It keeps its previous value when a query is skipped because the connected zone
        /// changed.
        /// </summary>
        public bool result;
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        public static System.Timers.Timer timMonitor = new System.Timers.Timer();        

        /// <summary>
        /// Static, so one worker is shared by every instance of this page. Each instance adds its
        /// own handlers in the constructor and removes them in Page_Unloaded.
        /// </summary>
        public static BackgroundWorker bldcWorker = new BackgroundWorker();
        /// <summary>
        /// Zone address captured when the page is created. The worker loop compares the current
        /// connected zone against it and stops querying and restarting once another zone is
        /// connected.
        /// </summary>
        public int selectedZone = MainWindow.systemMap.ConnectedZoneAddress;
        /// <summary>
        /// Refresh speeds indexed by customComboBox.SelectedIndex. The completed handler maps index
        /// 0, index 1 and anything else to delays of 1, 2 and 3 seconds.
        /// </summary>
        public String[] customTimer = new String[]
        {
            "Fast",
            "Intermediate",
            "Slow"
        };

        /// <summary>
        /// Builds the page in manual mode: it stops any polling already running, wires the worker
        /// and picks the intermediate refresh speed. With a controller connected it enables the
        /// mode buttons and shows current data; without one it disables them and shows the
        /// no-controller overlay.
        /// </summary>
        public BLDCMonitoringScreen()
        {
            try
            {
                // A worker left running by an earlier instance of this page is asked to stop
                // before new handlers are attached. CancelAsync only raises CancellationPending
                // and does not wait for the run to end.
                if (bldcWorker.IsBusy)
                {
                    bldcWorker.CancelAsync();
                }
                // The zone status monitor screen's polling worker is asked to stop as well, so its
                // queries do not run alongside this page's.
                if (Controller.ZoneStatusMonitorDZCScreen.zsmWorker.IsBusy)
                {
                    Controller.ZoneStatusMonitorDZCScreen.zsmWorker.CancelAsync();
                }

                InitializeComponent();

                // Must be set before CancelAsync is called; without it CancelAsync throws
                // InvalidOperationException.
                bldcWorker.WorkerSupportsCancellation = true;

                //Query the controller for the IO device status
                bldcWorker.DoWork += QueryBLDC;
                // Both handlers are added each time a page is built, which is why Page_Unloaded
                // must remove them again. Otherwise a later page's worker runs would also invoke
                // this page's handlers.
                bldcWorker.RunWorkerCompleted += bldcWorker_WorkerCompleted;
                //Custom refresh timer intervals
                customComboBox.ItemsSource = customTimer;
                // Index 1 selects "Intermediate", which gives a 2 second delay between custom-mode
                // polls.
                customComboBox.SelectedIndex = 1;
                Mouse.OverrideCursor = Cursors.Wait;
                // When connected, the page starts in manual mode and fills the display once from
                // whatever MainWindow.ioDeviceStatus already holds, without sending a new query.
                if (ZoneController.ControllerConnected)    // if there is an active Zone Controller connected
                {
                    manualBtn.IsEnabled = true;
                    manualBtn.IsChecked = true;
                    autoBtn.IsEnabled = true;
                    autoBtn.IsChecked = false;
                    customBtn.IsEnabled = true;
                    customBtn.IsChecked = false;

                    noControllerRect.Visibility = Visibility.Hidden;
                    noControllerLbl.Visibility = Visibility.Hidden;
                    AssignValues();
                }
                else        // no active contoller
                {
                    // Manual stays checked but all three mode buttons are disabled, so polling
                    // cannot start until a new page is built while a controller is connected.
                    manualBtn.IsEnabled = false;
                    manualBtn.IsChecked = true;
                    autoBtn.IsEnabled = false;
                    autoBtn.IsChecked = false;
                    customBtn.IsEnabled = false;
                    customBtn.IsChecked = false;

                    noControllerRect.Visibility = Visibility.Visible;
                    noControllerLbl.Visibility = Visibility.Visible;
                }
 
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneStatusMonitorDZCScreen",
                    " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Runs on both the success and the exception path, so the wait cursor set above is
                // always reset.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Worker-thread body of the polling loop. It sends the status query only while the
        /// connected zone is still the one this page was opened for, and it touches no UI elements.
        /// It does not read CancellationPending, so a query already sent always runs to its end.
        /// </summary>
        void QueryBLDC(object sender, DoWorkEventArgs e)
        {
            if (MainWindow.systemMap.ConnectedZoneAddress == selectedZone)
            {
                result = MainWindow.bldcController.QueryIODeviceStatus
                                     (MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                                      MainWindow.systemMap.ConnectedDZCId);
            }

            // Short pause after each query, added to every polling cycle before the completed
            // handler runs.
            System.Threading.Thread.Sleep(10);
        }

        /// <summary>
        /// Runs on the UI thread after each worker run. It shows or hides the no-controller overlay
        /// from result, refreshes the display on success, waits in custom mode, then starts the
        /// next run while auto or custom is still selected and the zone is unchanged. Auto mode has
        /// no wait, so the next query starts right after the previous one plus the 10 ms pause in
        /// QueryBLDC.
        /// </summary>
        async void bldcWorker_WorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // e.Cancelled is true only when DoWork sets e.Cancel, which QueryBLDC does not do. The
            // zone comparison is therefore what stops updates after a different zone becomes
            // connected.
            if (!e.Cancelled && MainWindow.systemMap.ConnectedZoneAddress == selectedZone)
            {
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

                // Example: custom mode with "Slow" selected gives SelectedIndex 2. That falls
                // through to the else branch, which waits 3000 ms before the restart check below.
                if (customBtn.IsChecked == true)
                {
                    if (customComboBox.SelectedIndex == 0)
                    {
                        await System.Threading.Tasks.Task.Delay(1000);
                    }
                    else if (customComboBox.SelectedIndex == 1)
                    {
                        await System.Threading.Tasks.Task.Delay(2000);
                    }
                    else
                    {
                        await System.Threading.Tasks.Task.Delay(3000);
                    }
                }
            }
            // Checked again after the await because the zone may have changed during the delay.
            // The radio buttons are also read fresh here, so choosing manual during the delay ends
            // the loop at this point.
            if (!e.Cancelled && MainWindow.systemMap.ConnectedZoneAddress == selectedZone)
            {
                if (autoBtn.IsChecked == true || customBtn.IsChecked == true)
                {
                    try
                    {
                        // Throws InvalidOperationException if the worker is already busy, for
                        // example when a radio button restarted it during the delay. The exception
                        // is caught and logged, and the worker that is already running keeps the
                        // loop going.
                        bldcWorker.RunWorkerAsync();
                    }
                    catch (System.Exception ex)
                    {
                        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "bldcWorker_WorkerCompleted - ZoneStatusMonitorDZCScreen",
     " ", ex.Message, DateTime.Now.ToString());
                    }
                }
            }
        }

        /// <summary>
        /// Shared Checked handler for the three mode radio buttons, told apart by their Name.
        /// Choosing auto or custom starts the worker if it is idle; choosing manual asks it to
        /// cancel. If sender is not a RadioButton, rb is null and the resulting exception is
        /// logged.
        /// </summary>
        private void RadioBtn_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                RadioButton rb = sender as RadioButton;
                if (rb.Name == "manualBtn")
                {
                    // Polling actually ends because the completed handler restarts the worker only
                    // while auto or custom is checked. The cancel request alone does not stop a
                    // run in progress.
                    bldcWorker.CancelAsync();
                }
                else if (rb.Name == "autoBtn")
                {
                    // The IsBusy check avoids the InvalidOperationException that RunWorkerAsync
                    // raises on a busy worker. If the worker is busy, the running loop picks up
                    // the new mode when that run completes.
                    if (!bldcWorker.IsBusy)
                    {
                        bldcWorker.RunWorkerAsync();
                    }
                }
                else
                {
                    if (rb.Name == "customBtn")
                    {
                        if (!bldcWorker.IsBusy)
                        {
                            bldcWorker.RunWorkerAsync();
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AutomaticCheckbox_Checked - BLDCMonitoringScreen",
          " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Sends the Query packet to gather status of Zone Controllers connected to the unit
        /// </summary>
        private void Refresh_Click(object sender, RoutedEventArgs e)
        {
            // Manual refresh path. The query runs synchronously on the UI thread, so the page
            // cannot respond until QueryIODeviceStatus returns; the wait cursor covers that time.
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected) // if a Zone Controller is detected
                {
                    // Refresh is allowed only in manual mode, so a manual query never overlaps the
                    // worker's queries on the same channel.
                    if (manualBtn.IsChecked == true)
                    {
                        // Uses a local rather than the result field, so the value shared with the
                        // worker loop is left untouched.
                        bool result1 = MainWindow.bldcController.QueryIODeviceStatus(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId);
                        if (!result1)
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

                        // Shown once the query returns, whether it returned true or false. The
                        // overlay is what tells the two outcomes apart.
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Refresh Successful");
                    }

                    else
                    {
                        // In auto or custom mode the worker loop is already refreshing the
                        // display, so only a warning is shown and nothing is queried.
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Refresh_Click - ZoneStatusMonitorDZCScreen",
                " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Leaves the static worker in a state a new page can attach to. Manual mode blocks any
        /// restart, the cancel request is raised, and this page's handlers are removed. If a run is
        /// still in progress when the handlers are removed, its completion is no longer handled by
        /// this page.
        /// </summary>
        private void Page_Unloaded(object sender, RoutedEventArgs e)
        {

            // Set first so that a completion already queued will not restart the worker, since a
            // restart needs auto or custom to be checked.
            manualBtn.IsChecked = true;
            bldcWorker.CancelAsync();

            // Removing both handlers keeps them from stacking on the static worker each time the
            // page is rebuilt.
            bldcWorker.DoWork -= QueryBLDC;
            bldcWorker.RunWorkerCompleted -= bldcWorker_WorkerCompleted;
        }

        /// <summary>
        /// Decodes the raw status buffer into the display. Zone A fields start at byte 13 and zone
        /// B fields at byte 31, the same layout shifted by 18 bytes. Each zone also has one
        /// speed-adjust nibble, at byte 51 and byte 52. The buffer must therefore hold at least 53
        /// bytes; a shorter one throws IndexOutOfRangeException, which is caught and logged,
        /// leaving later fields unchanged.
        /// </summary>
        private void AssignValues()
        {
            try
            {
                // A null buffer, as before any query has filled it, leaves every label and
                // indicator as it was and shows no message.
                if (MainWindow.ioDeviceStatus != null)
                {
                    // A 5-byte buffer is treated as a failed retrieval. Only a warning is shown,
                    // and the display keeps its previous values.
                    if (MainWindow.ioDeviceStatus.Length == 5)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Error retrieving actuator data.");
                    }
                    else
                    {
                        // Each 16-bit field arrives LSB first. BitArray takes the first byte as
                        // bits 0 to 7 and the second as bits 8 to 15, so the value is LSB + 256 ×
                        // MSB. Example: bytes 0x2C and 0x01 give 44 + 256 = 300, shown as "300
                        // mA".
                        var pt4ZoneA = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[13], // Motor Current LSB
                            MainWindow.ioDeviceStatus[14]  // Motor Current MSB 
                        });
                        var finalPtZoneA = new int[1];
                        // CopyTo packs the 16 bits into the low half of one int, with bit 0
                        // lowest. The upper 16 bits stay zero, so the result is always between 0
                        // and 65535 and never negative.
                        pt4ZoneA.CopyTo(finalPtZoneA, 0);
                        lblMotorCurrent_ZoneA.Content = "   " + finalPtZoneA[0] + " mA";

                        var pt5ZoneA = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[15], // PCB Temperature LSB
                            MainWindow.ioDeviceStatus[16]  // PCB Temperature MSB 
                        });
                        var finalPtZoneB = new int[1];
                        pt5ZoneA.CopyTo(finalPtZoneB, 0);
                        // Same two-byte decoding; the raw value is shown directly in degrees with
                        // no scaling.
                        lblPCBTemperature_ZoneA.Content = "   " + finalPtZoneB[0] + " °C";


                        var pt6ZoneA = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[17], // Motor RPM LSB
                            MainWindow.ioDeviceStatus[18] //  Motor RPM MSB
                        });
                        var finalPtZoneC = new int[1];
                        pt6ZoneA.CopyTo(finalPtZoneC, 0);
                        lblMotorRPM_ZoneA.Content ="   " + finalPtZoneC[0];

                        var pt7ZoneA = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[19], // 24V BUS VOLTAGE LSB
                            MainWindow.ioDeviceStatus[20]  // 24V BUS VOLTAGE MSB
                        });
                        var finalPtZoneD = new int[1];
                        pt7ZoneA.CopyTo(finalPtZoneD, 0);
                        // The raw value is in tenths of a volt, so 245 becomes 24.5. Format "N3"
                        // shows it as "24.500", using the current culture's separators.
                        lbl24VBus_ZoneA.Content = "   " + ((double)finalPtZoneD[0] / 10).ToString("N3") + " VDC";

                        var pt11ZoneA = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[21], // Stop Event LSB
                            MainWindow.ioDeviceStatus[22]  // Stop Event MSB
                        });

                        var finalPtZoneJ = new int[1];
                        pt11ZoneA.CopyTo(finalPtZoneJ, 0);
                        lblStopEvent_ZoneA.Content = "   " + finalPtZoneJ[0];

                        var pt15ZoneA = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[23], // Run Status LSB
                            MainWindow.ioDeviceStatus[24]  // Run Status MSB
                        });

                        var finalPtZoneO = new int[1];
                        pt15ZoneA.CopyTo(finalPtZoneO, 0);
                        // The run status word is shown both as a number and, below, bit by bit.
                        // Bits 0 to 10 each colour one indicator Lime when set and White when
                        // clear; bits 11 to 15 have no indicator. Example: raw 5 (0x0005) sets
                        // bits 0 and 2, lighting runStatusRun_A and runStatusCurrentLim_A.
                        lblRunStatus_ZoneA.Content ="   " + finalPtZoneO[0];

                        //Bit maps Run A

                        if (pt15ZoneA[10] == true)
                        {
                            runStatusUnderspeed_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusUnderspeed_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneA[9] == true)
                        {
                            runStatusOverspeed_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusOverspeed_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneA[8] == true)
                        {
                            runStatusErr1_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusErr1_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneA[7] == true)
                        {
                            runStatusRPMBoost_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusRPMBoost_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneA[6] == true)
                        {
                            runStatusStallJam_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusStallJam_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneA[5] == true)
                        {
                            runStatusErr2_A.Fill = new SolidColorBrush(Colors.Green);
                        }
                        else
                        {
                            runStatusErr2_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneA[4] == true)
                        {
                            runStatusClosedLoop_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusClosedLoop_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneA[3] == true)
                        {
                            runStatusCurrentMax_A.Fill = new SolidColorBrush(Colors.Lime);

                        }
                        else
                        {
                            runStatusCurrentMax_A.Fill = new SolidColorBrush(Colors.White);

                        }
                        if (pt15ZoneA[2] == true)
                        {
                            runStatusCurrentLim_A.Fill = new SolidColorBrush(Colors.Lime);

                        }
                        else
                        {
                            runStatusCurrentLim_A.Fill = new SolidColorBrush(Colors.White);

                        }
                        if (pt15ZoneA[1] == true)
                        {
                            runStatusDirCW_A.Fill = new SolidColorBrush(Colors.Lime);

                        }
                        else
                        {
                            runStatusDirCW_A.Fill = new SolidColorBrush(Colors.White);

                        }
                        if (pt15ZoneA[0] == true)
                        {
                            runStatusRun_A.Fill = new SolidColorBrush(Colors.Lime);

                        }
                        else
                        {
                            runStatusRun_A.Fill = new SolidColorBrush(Colors.White);

                        }

                        var pt26ZoneA = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[25], // Fault Status LSB
                            MainWindow.ioDeviceStatus[26]  // Fault Status MSB
                        });

                        var finalPtZoneN = new int[1];
                        pt26ZoneA.CopyTo(finalPtZoneN, 0);
                        // Fault status bits 0 to 11 each light one indicator, from bit 0 for
                        // faultStatusVoltUnderFault_A up to bit 11 for faultStatusCRC_A. Bits 12
                        // to 15 appear only in the number. A new brush is assigned on every
                        // refresh, so an indicator clears as soon as its bit clears.
                        lblFaultStatus_ZoneA.Content = "   " + finalPtZoneN[0];


                        //Bit map Fault A
                        if (pt26ZoneA[11] == true)
                        {
                            faultStatusCRC_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusCRC_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[10] == true)
                        {
                            faultStatusSeq_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusSeq_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[9] == true)
                        {
                            faultStatusActive_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusActive_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[8] == true)
                        {
                            faultStatusInactive_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusInactive_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[7] == true)
                        {
                            faultStatusTempFault_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusTempFault_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[6] == true)
                        {
                            faultStatusTempWarn_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusTempWarn_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[5] == true)
                        {
                            faultStatusPCBTempFault_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusPCBTempFault_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[4] == true)
                        {
                            faultStatusPCBTempWarn_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusPCBTempWarn_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[3] == true)
                        {
                            faultStatusVoltOverFault_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusVoltOverFault_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[2] == true)
                        {
                            faultStatusVoltOverWarn_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusVoltOverWarn_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[1] == true)
                        {
                            faultStatusVoltUnderWarn_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusVoltUnderWarn_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneA[0] == true)
                        {
                            faultStatusVoltUnderFault_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusVoltUnderFault_A.Fill = new SolidColorBrush(Colors.White);
                        }

                        var pt29ZoneA = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[27], // Extended Status LSB
                            MainWindow.ioDeviceStatus[28]  // Extended Status MSB
                        });

                        var finalPtZoneQ = new int[1];
                        pt29ZoneA.CopyTo(finalPtZoneQ, 0);
                        // Extended status is shown only as a number; none of its bits drive an
                        // indicator.
                        lblExtStatusLow_ZoneA.Content = "   " + finalPtZoneQ[0];


                        var pt30ZoneA = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[29], // Protect Status LSB
                            MainWindow.ioDeviceStatus[30]  // Protect Status MSB
                        });

                        var finalPt30_ZoneA = new int[1];
                        pt30ZoneA.CopyTo(finalPt30_ZoneA, 0);
                        // Only bits 0 and 1 of the protect status word have indicators; higher
                        // bits appear only in the numeric label.
                        lblProtectStatus_ZoneA.Content = "   " + finalPt30_ZoneA[0];

                        if (pt30ZoneA[1] == true)
                        {
                            protStatusFET_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            protStatusFET_A.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt30ZoneA[0] == true)
                        {
                            protStatusPhase_A.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            protStatusPhase_A.Fill = new SolidColorBrush(Colors.White);
                        }

                        // The speed adjust value is the upper four bits of byte 51. Shifting right
                        // by 4 drops the low nibble and the mask keeps a value from 0 to 15, so
                        // 0xA3 gives 10.
                        lblSSCSpeedAdj_ZoneA.Content = "   " +  (((int) MainWindow.ioDeviceStatus[51] >> 4) &0x0f);


                        // Zone B repeats the zone A decoding with every byte index 18 higher,
                        // covering bytes 31 to 48, and writes to the _B controls.
                        var pt4ZoneB = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[31], // Motor Current LSB
                            MainWindow.ioDeviceStatus[32]  // Motor Current MSB 
                        });
                        var finalPtZoneEA = new int[1];
                        pt4ZoneB.CopyTo(finalPtZoneEA, 0);
                        lblMotorCurrent_ZoneB.Content = "   " + finalPtZoneEA[0] + " mA";

                        var pt5ZoneB = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[33], // PCB Temperature LSB
                            MainWindow.ioDeviceStatus[34]  // PCB Temperature MSB 
                        });
                        var finalPtZoneEB = new int[1];
                        pt5ZoneB.CopyTo(finalPtZoneEB, 0);
                        lblPCBTemperature_ZoneB.Content = "   " + finalPtZoneEB[0] + " °C";


                        var pt6ZoneB = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[35], // Motor RPM LSB
                            MainWindow.ioDeviceStatus[36] //  Motor RPM MSB
                        });
                        var finalPtZoneEC = new int[1];
                        pt6ZoneB.CopyTo(finalPtZoneEC, 0);
                        lblMotorRPM_ZoneB.Content = "   " + finalPtZoneEC[0];

                        var pt7ZoneB = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[37], // 24V BUS VOLTAGE LSB
                            MainWindow.ioDeviceStatus[38]  // 24V BUS VOLTAGE MSB
                        });
                        var finalPtZoneED = new int[1];
                        pt7ZoneB.CopyTo(finalPtZoneED, 0);
                        // Same tenths-of-a-volt scaling as zone A: raw 238 is shown as "23.800
                        // VDC".
                        lbl24VBus_ZoneB.Content = "   " + ((double)finalPtZoneED[0] / 10).ToString("N3") + " VDC";

                        var pt11ZoneB = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[39], // Stop Event LSB
                            MainWindow.ioDeviceStatus[40]  // Stop Event MSB
                        });

                        var finalPtZoneEJ = new int[1];
                        pt11ZoneB.CopyTo(finalPtZoneEJ, 0);
                        lblStopEvent_ZoneB.Content = "   " + finalPtZoneEJ[0];

                        var pt15ZoneB = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[41], // Run Status LSB
                            MainWindow.ioDeviceStatus[42]  // Run Status MSB
                        });

                        var finalPtZoneEO = new int[1];
                        pt15ZoneB.CopyTo(finalPtZoneEO, 0);
                        // The run status bit mapping matches zone A, with bits 0 to 10 driving the
                        // _B indicators.
                        lblRunStatus_ZoneB.Content = "   " + finalPtZoneEO[0];

                        //Bit maps Run B
                        
                        if (pt15ZoneB[10] == true)
                        {
                            runStatusUnderspeed_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusUnderspeed_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneB[9] == true)
                        {
                            runStatusOverspeed_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusOverspeed_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneB[8] == true)
                        {
                            runStatusErr1_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusErr1_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneB[7] == true)
                        {
                            runStatusRPMBoost_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusRPMBoost_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneB[6] == true)
                        {
                            runStatusStallJam_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusStallJam_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneB[5] == true)
                        {
                            runStatusErr2_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusErr2_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneB[4] == true)
                        {
                            runStatusClosedLoop_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            runStatusClosedLoop_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt15ZoneB[3] == true)
                        {
                            runStatusCurrentMax_B.Fill = new SolidColorBrush(Colors.Lime);

                        }
                        else
                        {
                            runStatusCurrentMax_B.Fill = new SolidColorBrush(Colors.White);

                        }
                        if (pt15ZoneB[2] == true)
                        {
                            runStatusCurrentLim_B.Fill = new SolidColorBrush(Colors.Lime);

                        }
                        else
                        {
                            runStatusCurrentLim_B.Fill = new SolidColorBrush(Colors.White);

                        }
                        if (pt15ZoneB[1] == true)
                        {
                            runStatusDirCW_B.Fill = new SolidColorBrush(Colors.Lime);

                        }
                        else
                        {
                            runStatusDirCW_B.Fill = new SolidColorBrush(Colors.White);

                        }
                        if (pt15ZoneB[0] == true)
                        {
                            runStatusRun_B.Fill = new SolidColorBrush(Colors.Lime);

                        }
                        else
                        {
                            runStatusRun_B.Fill = new SolidColorBrush(Colors.White);

                        }

                        var pt26ZoneB = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[43], // Fault Status LSB
                            MainWindow.ioDeviceStatus[44]  // Fault Status MSB
                        });

                        var finalPtZoneEN = new int[1];
                        pt26ZoneB.CopyTo(finalPtZoneEN, 0);
                        // Fault bits 0 to 11 map onto the _B indicators in the same order as zone
                        // A.
                        lblFaultStatus_ZoneB.Content = "   " + finalPtZoneEN[0];


                        //Bit map Fault B
                        if (pt26ZoneB[11] == true)
                        {
                            faultStatusCRC_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusCRC_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[10] == true)
                        {
                            faultStatusSeq_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusSeq_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[9] == true)
                        {
                            faultStatusActive_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusActive_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[8] == true)
                        {
                            faultStatusInactive_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusInactive_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[7] == true)
                        {
                            faultStatusTempFault_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusTempFault_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[6] == true)
                        {
                            faultStatusTempWarn_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusTempWarn_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[5] == true)
                        {
                            faultStatusPCBTempFault_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusPCBTempFault_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[4] == true)
                        {
                            faultStatusPCBTempWarn_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusPCBTempWarn_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[3] == true)
                        {
                            faultStatusVoltOverFault_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusVoltOverFault_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[2] == true)
                        {
                            faultStatusVoltOverWarn_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusVoltOverWarn_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[1] == true)
                        {
                            faultStatusVoltUnderWarn_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusVoltUnderWarn_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt26ZoneB[0] == true)
                        {
                            faultStatusVoltUnderFault_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            faultStatusVoltUnderFault_B.Fill = new SolidColorBrush(Colors.White);
                        }

                        var pt29ZoneB = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[45], // Extended Status LSB
                            MainWindow.ioDeviceStatus[46]  // Extended Status MSB
                        });

                        var finalPtZoneEQ = new int[1];
                        pt29ZoneB.CopyTo(finalPtZoneEQ, 0);
                        lblExtStatusLow_ZoneB.Content = "   " + finalPtZoneEQ[0];


                        var pt30ZoneB = new System.Collections.BitArray(new byte[]
                        {
                            MainWindow.ioDeviceStatus[47], // Protect Status LSB
                            MainWindow.ioDeviceStatus[48]  // Protect Status MSB
                        });

                        var finalPt30_ZoneB = new int[1];
                        pt30ZoneB.CopyTo(finalPt30_ZoneB, 0);
                        // As in zone A, only bits 0 and 1 of zone B's protect status drive
                        // indicators.
                        lblProtectStatus_ZoneB.Content = "   " + finalPt30_ZoneB[0];

                        if (pt30ZoneB[1] == true)
                        {
                            protStatusFET_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            protStatusFET_B.Fill = new SolidColorBrush(Colors.White);
                        }
                        if (pt30ZoneB[0] == true)
                        {
                            protStatusPhase_B.Fill = new SolidColorBrush(Colors.Lime);
                        }
                        else
                        {
                            protStatusPhase_B.Fill = new SolidColorBrush(Colors.White);
                        }


                        // Zone B's speed adjust comes from the upper nibble of byte 52. This is
                        // the highest index read, which is why the buffer needs at least 53 bytes.
                        lblSSCSpeedAdj_ZoneB.Content = "   " + (((int)MainWindow.ioDeviceStatus[52] >> 4) & 0x0f);
                    }
                }
            }
            catch (Exception ex)
            {
                // Every decoding failure, including a short buffer, ends here. Nothing is shown to
                // the user, and fields already written keep their new values.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ZoneStatusMonitorDZCScreen",
                " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
