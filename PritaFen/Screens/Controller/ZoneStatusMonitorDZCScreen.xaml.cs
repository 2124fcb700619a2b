/*
 * Shows the live status of the connected dual-zone controller and of the modules on either side of
 * it. The constructor wires a shared static BackgroundWorker: its DoWork handler queries the
 * controller, and its completion handler runs on the UI thread, redraws the page through
 * AssignValues and restarts the query while Auto or Custom mode is selected. In Manual mode the
 * Refresh button does the querying instead. PopulateLabels fills the zone ids for the upstream,
 * local and downstream modules, then SortColumns orders each zone pair by id and packs the swaps
 * it makes into zoneSwaps, which later decides which bits of MainWindow.deviceStatus feed each
 * neighbour box and label. The Flip View button mirrors the grid columns, and Page_Unloaded
 * detaches the handlers so the static worker stops calling into a page that is gone.
 */
using System;
using System.Threading.Tasks;
using System.Timers;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.ComponentModel;
using System.Threading;
using PritaFen.Classes;
using ToastNotifications;
using System.Windows.Threading;
using PritaFen.Controls;
using PritaFen.Screens.BLDCSettings;
using System.Windows.Input;

namespace PritaFen.Screens.Controller
{
    /// <summary>
    /// Interaction logic for ZoneStatusMonitorDZCScreen.xaml
    /// </summary>
    public partial class ZoneStatusMonitorDZCScreen : Page
    {
        /// <summary>
        /// Cached main window; Cancel_Click uses it to point the frame back at the controller list.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Zone address captured when the page is built. QueryZSM and the completion handler
        /// compare it with the current connected address, so once the connection moves to another
        /// zone this page stops querying and redrawing.
        /// </summary>
        public int selectedZone = MainWindow.systemMap.ConnectedZoneAddress;
        /// <summary>
        /// Static, so every instance shares it, and each constructor resets it to false. It is
        /// inverted by SetFlipButtonContents, not by the click handler. So when
        /// ProductFlowDirection_Click reads it, true means this click applies the mirrored layout.
        /// The constructor's own call to SetFlipButtonContents already turns it to true while the
        /// layout is still the normal one.
        /// </summary>
        private static bool isDirectionFlipped;

        /// <summary>
        /// Outcome of the last background query. It is written on the worker thread in QueryZSM and
        /// read in zsmWorker_WorkerCompleted, where false shows the no-controller overlay.
        /// </summary>
        public bool result;
        /// <summary>
        /// Numeric ids of the local module's zone A and zone B, parsed from the label contents in
        /// PopulateLabels. When nup is the smaller one, zone A takes the left column of the local
        /// pair; otherwise the pair is swapped, both in SortColumns and in the flip handler.
        /// </summary>
        public int nup, ndn;
        /// <summary>
        /// One flag per module pair, set by SortColumns: index 0 is downstream, 1 is local and 2 is
        /// upstream. A 1 means the pair's columns were swapped because the first label held the
        /// larger id. A hidden neighbour leaves its flag at 0.
        /// </summary>
        public int[] zoneSwapsArray = new int[3];
        /// <summary>
        /// Bit mask built from zoneSwapsArray with bit i equal to zoneSwapsArray[i], so values run
        /// from 0 to 7. Example: upstream swapped, local not and downstream swapped gives 1*1 + 0*2
        /// + 1*4 = 5. AssignValues, UpStreamInfo and DownStreamInfo branch on this value to pick
        /// the status byte and mask for each neighbour element.
        /// </summary>
        public int zoneSwaps = 0;

        // Allows you to select between 1 second, 2 seconds, 3 seconds
        // These values are used when in Custom Mode for the monitoring
        public string[] customTimer = new string[3] { "Fast", "Intermediate", "Slow" };

        public static System.Timers.Timer timMonitor = new System.Timers.Timer();
        /// <summary>
        /// Static, so the same worker outlives every page instance. That is why the constructor
        /// cancels a busy run before adding its handlers, and why Page_Unloaded removes them again.
        /// </summary>
        public static BackgroundWorker zsmWorker = new BackgroundWorker();

        /// <summary>
        ///This Function is invoked when Zone Status Monitor tab is Running 
        /// </summary>
        public ZoneStatusMonitorDZCScreen()
        {
            // Reset because the static field may still hold the value an earlier page left.
            // SetFlipButtonContents at the end of the constructor relies on it starting at false
            // to draw the initial button.
            isDirectionFlipped = false;

            try
            {
                // Cancels the background workers if its busy to make sure that no background workers are active on this page
                if (zsmWorker.IsBusy == true)
                {
                    // CancelAsync only sets a request, so a run already in progress still
                    // completes.
                    zsmWorker.CancelAsync();
                }

                if (BLDCMonitoringScreen.bldcWorker.IsBusy == true)
                {
                    BLDCMonitoringScreen.bldcWorker.CancelAsync();
                }

                // InitializeComponent must run before any named control used below, such as
                // customComboBox or autoBtn, is touched.
                InitializeComponent();

                // Giving options for the Background Worker
                // Enabling  the cancellation of the Background Worker and assigning method for DoWork and RunWorkerComplete Event
                zsmWorker.WorkerSupportsCancellation = true;
                // Handlers are added on every construction. Without the matching removal in
                // Page_Unloaded, the static worker would also keep calling each earlier page's
                // handlers.
                zsmWorker.DoWork += QueryZSM;
                zsmWorker.RunWorkerCompleted += zsmWorker_WorkerCompleted;

                // The three speed names become the combo items. The completion handler maps
                // SelectedIndex 0, 1 and anything else to delays of 1, 2 and 3 seconds.
                customComboBox.ItemsSource = customTimer;

                // Default display for custom monitoring mode is Intermediate
                customComboBox.SelectedIndex = 1;

                // The wait cursor covers the synchronous label and status setup below, and the
                // finally block restores it even if setup throws.
                Mouse.OverrideCursor = Cursors.Wait;

                // Display the Local Module and the underlining Zones
                if (ZoneController.ControllerConnected)
                {
                    // Enables the three modes of monitoring process
                    autoBtn.IsEnabled = true;
                    autoBtn.IsChecked = false;
                    customBtn.IsEnabled = true;
                    customBtn.IsChecked = false;
                    manualBtn.IsEnabled = true;
                    // Manual is the starting mode, so no background polling runs until the user
                    // picks Auto or Custom.
                    manualBtn.IsChecked = true;

                    // PopulateLabels must run before AssignValues, because it sets nup and ndn
                    // and, through SortColumns, zoneSwaps, all of which AssignValues reads.
                    PopulateLabels();

                    // Populates the page values and information
                    AssignValues();
                }
                else
                {
                    // Disables the three modes of monitoring process
                    manualBtn.IsEnabled = false;
                    // Manual stays checked while all three modes are disabled, so no mode button
                    // on this page can start the worker while no controller is connected.
                    manualBtn.IsChecked = true;
                    autoBtn.IsEnabled = false;
                    autoBtn.IsChecked = false;
                    customBtn.IsEnabled = false;
                    customBtn.IsChecked = false;

                    // The overlay rectangle and label cover the page while no controller answers.
                    // The completion and refresh handlers hide them again after a successful
                    // query.
                    noControllerRect.Visibility = Visibility.Visible;
                    noControllerLbl.Visibility = Visibility.Visible;
                }

                // This function handles the Product Flow button contents at the beginning - (Eg: Left to Right ->)
                SetFlipButtonContents();
            }
            catch (Exception e)
            {
                // Any exception during setup is logged with the screen name, and the page is left
                // partly filled. Examples are a zone id that Convert.ToInt32 cannot parse in
                // PopulateLabels, or an index outside DzcZonesInformation.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneStatusMonitorDZCScreen", " ", e.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        #region Background Worker

        /// <summary>
        /// Queries the device status of the connected controller in the background
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void QueryZSM(object sender, DoWorkEventArgs e)
        {
            
            // Runs on a thread-pool thread. The address check skips the query once the connection
            // has moved to another zone, leaving result at its previous value.
            if (MainWindow.systemMap.ConnectedZoneAddress == selectedZone)
            {
                // The return value is kept in result rather than in the DoWork event args, and the
                // completion handler reads it from there.
                result = MainWindow.dualZoneController.QueryDeviceStatus(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId);
            }
            // The 100 ms pause sets a minimum gap between queries. In Auto mode it is the only
            // pause, because the completion handler restarts the worker at once.
            Thread.Sleep(100);
        }

 
        /// <summary>
        /// This function is the background worker work Complete event
        /// If in Auto or Custom mode, the controller will automatically be refreshed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public async void zsmWorker_WorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // For a worker started from the UI this handler runs on the UI thread, so it sets
            // controls directly. All updates are skipped when the run was cancelled or the
            // connected zone has changed.
            if ((e.Cancelled != true) && (MainWindow.systemMap.ConnectedZoneAddress == selectedZone))
            {
                // A failed query shows the overlay and leaves the previous values on screen; only
                // a successful query redraws through AssignValues.
                if (result == false)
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

                // If the interval chosen for the custom mode is Fast -> Refreshes every 1 second
                // If the interval chosen for the custom mode is Intermediate -> Refreshes every 2 seconds
                // If the interval chosen for the custom mode is Slow -> Refreshes every 3 seconds
                if (customBtn.IsChecked == true)
                {
                    // Example: with Intermediate selected, SelectedIndex is 1, so the handler
                    // waits 2000 ms before the restart below. Any index other than 0 or 1 falls
                    // into the 3000 ms branch.
                    if (customComboBox.SelectedIndex == 0)
                    {
                        // The await hands control back to the UI thread, so the page stays
                        // responsive and the worker is idle, with IsBusy false, during the wait.
                        await Task.Delay(1000);
                    }
                    else if (customComboBox.SelectedIndex == 1)
                    {
                        await Task.Delay(2000);
                    }
                    else
                    {
                        await Task.Delay(3000);
                    }
                }
            }
            // Restarts the controller query when Auto or Custom mode is selected
            if ((e.Cancelled != true) && (MainWindow.systemMap.ConnectedZoneAddress == selectedZone))
            {
                // The mode is read again after the delay, because the user may have changed it
                // meanwhile. Choosing Manual leaves both of these unchecked, and the restart loop
                // ends here.
                if ((autoBtn.IsChecked == true) || (customBtn.IsChecked == true))
                {
                    try
                    {
                        // RunWorkerAsync throws InvalidOperationException if the worker is already
                        // busy. That can happen when a mode button started it during the delay
                        // above; the catch logs it and the query already running carries on.
                        zsmWorker.RunWorkerAsync();
                    }
                    catch (Exception a)
                    {
                        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "zsmWorker_WorkerCompleted - ZoneStatusMonitorDZCScreen", " ", a.Message, DateTime.Now.ToString());
                    }
                }
            }
        }

        #endregion

        #region Controller Refresh Mode Selection Buttons

        /// <summary>
        /// Checker to change the controller refresh modes
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void RadioBtn_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                //Auto and Details Radio Buttons
                RadioButton rb = sender as RadioButton;
                // The buttons are told apart by their XAML names, so renaming a control in the
                // markup means none of these branches runs for it.
                if (rb.Name == "manualBtn")
                {
                    // The loop actually ends because the completion handler restarts the worker
                    // only while Auto or Custom is checked.
                    zsmWorker.CancelAsync();
                }
                else if (rb.Name == "autoBtn")
                {
                    // The IsBusy guard stops RunWorkerAsync from throwing when the user switches
                    // between Auto and Custom while a query runs. The running loop picks up the
                    // new mode at its next completion.
                    if (zsmWorker.IsBusy != true)
                    {
                        zsmWorker.RunWorkerAsync();
                    }
                }
                else if (rb.Name == "customBtn")
                {
                    if (zsmWorker.IsBusy != true)
                    {
                        zsmWorker.RunWorkerAsync();
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RadioBtn_Checked - ZoneStatusMonitorDZCScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        #endregion

        #region Common Buttons

        /// <summary>
        /// Refreshing the page values when clicked on the Refresh button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Refresh_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The query below runs synchronously on the UI thread, so the wait cursor stays
                // until it returns.
                Mouse.OverrideCursor = Cursors.Wait;
                // Refreshes the page, only if the manual selection button is chosen, otherwise shows the toast saying Refresh button is not clickable in the other 2 modes
                if (ZoneController.ControllerConnected)
                {
                    // Only Manual mode refreshes from here; in Auto and Custom the background loop
                    // does the querying.
                    if (manualBtn.IsChecked == true)
                    {
                        // Checks if the Queried value is successful, if not failed shows the no Controller rectangle and shows the detector disconnected from the host 
                        if (MainWindow.dualZoneController.QueryDeviceStatus(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId) == false)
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Refresh_Click - ZoneStatusMonitorDZCScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Cancels the current page and takes the user to the Controller Page
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Changes the refresh mode to the details single refresh mode
                if (ZoneController.ControllerConnected)
                {
                    // Switching back to Manual makes the completion handler stop restarting the
                    // worker, in addition to the CancelAsync call below.
                    manualBtn.IsChecked = true;
                    autoBtn.IsChecked = false;
                }

                // Background Worker is stopped
                zsmWorker.CancelAsync();

                ControllerItemsControl.pageName = "";

                // The frame gets the controller list as a pack URI, and Refresh reloads it so the
                // page is rebuilt even if that source was shown before.
                mainWindow.UserControlFrame.Source = new Uri("/PritaFen;component/Controls/ControllerItemsControl.xaml", UriKind.RelativeOrAbsolute);
                MainWindow.currentTabName = "Controller";
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneStatusMonitorDZCScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        #endregion

        private void Page_Unloaded(object sender, RoutedEventArgs e)
        {
            // Checking Manual first stops the restart loop. The handlers are then removed because
            // the static worker would otherwise keep calling this page's QueryZSM and redraw code,
            // and the next page would add a second set on top.
            manualBtn.IsChecked = true;
            zsmWorker.CancelAsync();
            zsmWorker.DoWork -= QueryZSM;
            zsmWorker.RunWorkerCompleted -= zsmWorker_WorkerCompleted;

            MainWindow.Selected_Button = "";
        }

        /// <summary>
        /// Mirrors the module layout across grid columns 3 to 8, moving column c to 11 - c. The
        /// upstream pair in 3,4 lands in 8,7, the local pair in 5,6 lands in 6,5, and the
        /// downstream pair in 7,8 lands in 4,3. The order within each neighbour pair is read from
        /// the current column of boxA_2 and boxB2, and the local order from nup and ndn, so the id
        /// order set by SortColumns survives the mirroring.
        /// </summary>
        private void ProductFlowDirection_Click(object sender, RoutedEventArgs e)
        {
            // True applies the mirrored layout and false restores the normal one, because
            // SetFlipButtonContents inverts the flag after every call.
            if (isDirectionFlipped)
            {
                #region BOX A

                // Example: boxA_2 in column 3 means the upstream ids were in order, so boxA_2 goes
                // to 8 and boxA_1 to 7. If boxA_2 was in 4, the pair was swapped, so boxA_2 goes
                // to 7 and boxA_1 to 8.
                if (Grid.GetColumn(boxA_2) == 3)
                {
                    Grid.SetColumn(boxA_2, 8);
                    Grid.SetColumn(lblZoneN_2, 8);
                    Grid.SetColumn(boxA_1, 7);
                    Grid.SetColumn(lblZoneN_1, 7);
                }
                else
                {
                    Grid.SetColumn(boxA_2, 7);
                    Grid.SetColumn(lblZoneN_2, 7);
                    Grid.SetColumn(boxA_1, 8);
                    Grid.SetColumn(lblZoneN_1, 8);
                }

                // When zone A has the smaller id it sat in column 5 in the normal layout, so
                // mirrored it takes 6 and zone B takes 5.
                if (nup < ndn)
                {
                    Grid.SetColumn(boxA, 6);
                    Grid.SetColumn(lblZoneN, 6);

                    Grid.SetColumn(boxB, 5);
                    Grid.SetColumn(lblZoneN1, 5);
                }
                else
                {
                    Grid.SetColumn(boxA, 5);
                    Grid.SetColumn(lblZoneN, 5);

                    Grid.SetColumn(boxB, 6);
                    Grid.SetColumn(lblZoneN1, 6);
                }

                #endregion

                #region BOX B

                // boxB2 in column 8 means the downstream pair was in order, so mirrored, boxB1
                // takes 4 and boxB2 takes 3; a swapped pair takes 3 and 4 instead.
                if (Grid.GetColumn(boxB2) == 8)
                {
                    Grid.SetColumn(boxB1, 4);
                    Grid.SetColumn(lblZoneN2, 4);
                    Grid.SetColumn(boxB2, 3);
                    Grid.SetColumn(lblZoneN3, 3);
                }
                else
                {
                    Grid.SetColumn(boxB1, 3);
                    Grid.SetColumn(lblZoneN2, 3);
                    Grid.SetColumn(boxB2, 4);
                    Grid.SetColumn(lblZoneN3, 4);
                }

                #endregion

                // The neighbour module labels change sides together with their zone pairs, while
                // localModule_lbl is not moved.
                Grid.SetColumn(localModule_1_lbl, 7);
                Grid.SetColumn(localModule1_lbl, 3);
            }
            else
            {
                #region BOX A

                // Restoring: boxA_2 in column 8 means the mirrored upstream pair was in order, so
                // it returns to 3 and boxA_1 to 4. Otherwise the swapped order of 4 and 3 is
                // restored.
                if (Grid.GetColumn(boxA_2) == 8)
                {
                    Grid.SetColumn(boxA_2, 3);
                    Grid.SetColumn(lblZoneN_2, 3);
                    Grid.SetColumn(boxA_1, 4);
                    Grid.SetColumn(lblZoneN_1, 4);
                }
                else
                {
                    Grid.SetColumn(boxA_2, 4);
                    Grid.SetColumn(lblZoneN_2, 4);
                    Grid.SetColumn(boxA_1, 3);
                    Grid.SetColumn(lblZoneN_1, 3);
                }

                if (nup < ndn)
                {
                    Grid.SetColumn(boxA, 5);
                    Grid.SetColumn(lblZoneN, 5);

                    Grid.SetColumn(boxB, 6);
                    Grid.SetColumn(lblZoneN1, 6);
                }
                else
                {
                    Grid.SetColumn(boxA, 6);
                    Grid.SetColumn(lblZoneN, 6);

                    Grid.SetColumn(boxB, 5);
                    Grid.SetColumn(lblZoneN1, 5);
                }

                #endregion

                #region BOX B

                // boxB2 in column 3 means the mirrored downstream pair was in order, so boxB1
                // returns to 7 and boxB2 to 8; otherwise the swapped 8 and 7 is restored.
                if (Grid.GetColumn(boxB2) == 3)
                {
                    Grid.SetColumn(boxB1, 7);
                    Grid.SetColumn(lblZoneN2, 7);
                    Grid.SetColumn(boxB2, 8);
                    Grid.SetColumn(lblZoneN3, 8);
                }
                else
                {
                    Grid.SetColumn(boxB1, 8);
                    Grid.SetColumn(lblZoneN2, 8);
                    Grid.SetColumn(boxB2, 7);
                    Grid.SetColumn(lblZoneN3, 7);
                }

                #endregion

                // The neighbour module labels go back to their normal sides, upstream on the left
                // and downstream on the right.
                Grid.SetColumn(localModule_1_lbl, 3);
                Grid.SetColumn(localModule1_lbl, 7);
            }

            // Handles the flip direction button UX value contents (Eg: Flip View <-)
            SetFlipButtonContents();
        }

        /// <summary>
        /// This function handles the Product Flow button contents - 
        /// There are two ways to flip the arrow contents. Left to Right -> or Right to Left <-
        /// Simple method to flip the entire button content to display the arrow in the left or the right of the text
        /// This also adds the arrow image and the Flip View text to the button content
        /// </summary>
        private void SetFlipButtonContents()
        {
            // A new panel, label and image are built on every call and replace the button content
            // whole, so nothing from an earlier call needs clearing.
            StackPanel contents_StackPanel = new StackPanel();
            contents_StackPanel.Orientation = Orientation.Horizontal;

            Label contents_Label = new Label();
            contents_Label.Content = "Flip View";
            contents_Label.FontSize = 14;
            contents_Label.FontFamily = new FontFamily("Arial Narrow");
            contents_Label.VerticalAlignment = VerticalAlignment.Center;
            contents_Label.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 41, 41, 40));

            Image flip_Image = new Image();
            BitmapImage bitmap = new BitmapImage();
            bitmap.BeginInit();
            // BeginInit and EndInit bracket the UriSource assignment, because a BitmapImage takes
            // its source only during initialization.
            bitmap.UriSource = new Uri("/PritaFen;component/Images/StatusMonitor/RightArrow.png", UriKind.Relative);
            bitmap.EndInit();
            flip_Image.Source = bitmap;
            // Putting the transform origin at the centre makes the 180 degree rotation turn the
            // arrow in place instead of swinging it out of its slot.
            flip_Image.RenderTransformOrigin = new Point(.5, .5);
            flip_Image.Height = 24;

            // Reads the flag, then inverts it. True draws the image rotated 180 degrees ahead of
            // the text and sets the flag to false; false draws the text followed by the unrotated
            // image and sets it to true. Each call therefore flips the state that
            // ProductFlowDirection_Click reads next.
            if (isDirectionFlipped)
            {
                flip_Image.RenderTransform = new RotateTransform(180);
                isDirectionFlipped = !isDirectionFlipped;
                contents_StackPanel.Children.Add(flip_Image);
                contents_StackPanel.Children.Add(contents_Label);
            }
            else
            {
                flip_Image.RenderTransform = new RotateTransform(0);
                isDirectionFlipped = !isDirectionFlipped;
                contents_StackPanel.Children.Add(contents_Label);
                contents_StackPanel.Children.Add(flip_Image);
            }
            ProductFlowFlipBtn.Content = contents_StackPanel;
        }

        /// <summary>
        /// Redraws the page from MainWindow.deviceStatus in this order: UpStreamInfo, then boxA_1
        /// and lblZoneN_1, then local zones A and B, then boxB1 and lblZoneN2, then DownStreamInfo.
        /// Bytes 3 to 5 feed the neighbour elements, with the byte and mask chosen from zoneSwaps.
        /// Bytes 6 to 11 feed the local zones. In every neighbour mask pair, the lower bit shows or
        /// hides the box and the higher bit colours the label red when set or gray when clear.
        /// </summary>
        private void AssignValues()
        {
            try
            {
                #region ZoneA

                UpStreamInfo();

                // Example: zoneSwaps 1, where only the downstream pair is swapped, reads byte 3
                // masks 0x01 and 0x02. Values 2 to 5 read byte 4 masks 0x40 and 0x80. Values 6 and
                // 7 read byte 4 masks 0x10 and 0x20.
                if ((zoneSwaps == 0) || (zoneSwaps == 1))
                {
                    if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x01))
                    {
                        boxA_1.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        boxA_1.Visibility = Visibility.Hidden;
                    }

                    if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x02))
                    {
                        lblZoneN_1.Background = new SolidColorBrush(Colors.Red);
                    }
                    else
                    {
                        lblZoneN_1.Background = new SolidColorBrush(Colors.Gray);
                    }
                }
                else if ((zoneSwaps == 2) || (zoneSwaps == 3) || (zoneSwaps == 4) || (zoneSwaps == 5))
                {
                    if (Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x40))
                    {
                        boxA_1.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        boxA_1.Visibility = Visibility.Hidden;
                    }

                    if (Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x80))
                    {
                        lblZoneN_1.Background = new SolidColorBrush(Colors.Red);
                    }
                    else
                    {
                        lblZoneN_1.Background = new SolidColorBrush(Colors.Gray);
                    }
                }
                else
                {
                    if (Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x10))
                    {
                        boxA_1.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        boxA_1.Visibility = Visibility.Hidden;
                    }

                    if (Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x20))
                    {
                        lblZoneN_1.Background = new SolidColorBrush(Colors.Red);
                    }
                    else
                    {
                        lblZoneN_1.Background = new SolidColorBrush(Colors.Gray);
                    }
                }

                // Zone A's three panels read bytes 6, 7 and 8, and ZoneBInformation below reads
                // bytes 9, 10 and 11.
                ZoneAInformation();

                #endregion

                #region ZoneB

                ZoneBInformation();

                #endregion

                // Values 0 and 4 read byte 3 masks 0x04 and 0x08. Values 1, 2, 5 and 6 read byte 5
                // masks 0x01 and 0x02. Values 3 and 7 read byte 5 masks 0x04 and 0x08.
                if ((zoneSwaps == 0) || (zoneSwaps == 4))
                {
                    if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x04))
                    {
                        boxB1.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        boxB1.Visibility = Visibility.Hidden;
                    }
                    if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x08))
                    {
                        lblZoneN2.Background = new SolidColorBrush(Colors.Red);
                    }
                    else
                    {
                        lblZoneN2.Background = new SolidColorBrush(Colors.Gray);
                    }
                }
                else if ((zoneSwaps == 1) || (zoneSwaps == 2) || (zoneSwaps == 5) || (zoneSwaps == 6))
                {
                    if (Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x01))
                    {
                        boxB1.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        boxB1.Visibility = Visibility.Hidden;
                    }

                    if (Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x02))
                    {
                        lblZoneN2.Background = new SolidColorBrush(Colors.Red);
                    }
                    else
                    {
                        lblZoneN2.Background = new SolidColorBrush(Colors.Gray);
                    }
                }
                else
                {
                    if (Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x04))
                    {
                        boxB1.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        boxB1.Visibility = Visibility.Hidden;
                    }

                    if (Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x08))
                    {
                        lblZoneN2.Background = new SolidColorBrush(Colors.Red);
                    }
                    else
                    {
                        lblZoneN2.Background = new SolidColorBrush(Colors.Gray);
                    }
                }

                DownStreamInfo();
            }
            catch (Exception e)
            {
                // An exception stops the redraw at that point, leaving the remaining elements with
                // their old values, and is logged. One example is deviceStatus being shorter than
                // the index read.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ZoneStatusMonitorDZCScreen", " ", e.Message, DateTime.Now.ToString());
            }
        }

        #region Zone Information

        /// <summary>
        /// Each of the three calls reads its own status byte (6, 7 and 8) and sets only its own
        /// labels, so none depends on another's result.
        /// </summary>
        private void ZoneAInformation()
        {
            ZoneAControlSignalInfo();
            ZoneAZPASignalsInfo();
            ZoneAFaultStatusInfo();
        }

        /// <summary>
        /// Same split as zone A, applied to status bytes 9, 10 and 11 and the _ZoneB labels.
        /// </summary>
        private void ZoneBInformation()
        {
            ZoneBControlSignalInfo();
            ZoneBZPASignalsInfo();
            ZoneBFaultStatusInfo();
        }

        #endregion

        #region Upstream and Downstream

        /// <summary>
        /// Sets boxA_2 and lblZoneN_2. Values 0, 1, 6 and 7 read byte 4 with 0x40 for the box and
        /// 0x80 for the label. Values 2 and 3 read byte 4 with 0x10 and 0x20. Values 4 and 5 read
        /// byte 3 with 0x01 and 0x02.
        /// </summary>
        private void UpStreamInfo()
        {
            if ((zoneSwaps == 0) || (zoneSwaps == 1) || (zoneSwaps == 6) || (zoneSwaps == 7))
            {
                if (Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x80))
                {
                    lblZoneN_2.Background = new SolidColorBrush(Colors.Red);
                }
                else
                {
                    lblZoneN_2.Background = new SolidColorBrush(Colors.Gray);
                }
                if (Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x40))
                {
                    boxA_2.Visibility = Visibility.Visible;
                }
                else
                {
                    boxA_2.Visibility = Visibility.Hidden;
                }
            }
            else if ((zoneSwaps == 2) || (zoneSwaps == 3))
            {
                if (Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x20))
                {
                    lblZoneN_2.Background = new SolidColorBrush(Colors.Red);
                }
                else
                {
                    lblZoneN_2.Background = new SolidColorBrush(Colors.Gray);
                }
                if (Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x10))
                {
                    boxA_2.Visibility = Visibility.Visible;
                }
                else
                {
                    boxA_2.Visibility = Visibility.Hidden;
                }
            }
            else
            {
                if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x02))
                {
                    lblZoneN_2.Background = new SolidColorBrush(Colors.Red);
                }
                else
                {
                    lblZoneN_2.Background = new SolidColorBrush(Colors.Gray);
                }
                if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x01))
                {
                    boxA_2.Visibility = Visibility.Visible;
                }
                else
                {
                    boxA_2.Visibility = Visibility.Hidden;
                }
            }
        }

        /// <summary>
        /// Sets boxB2 and lblZoneN3. Values 0, 3, 4 and 7 read byte 5 masks 0x01 and 0x02; values 2
        /// and 6 read byte 5 masks 0x04 and 0x08; values 1 and 5 read byte 3 masks 0x04 and 0x08.
        /// Example: zoneSwaps 5 falls through to the last branch and reads bits 0x04 and 0x08 of
        /// byte 3.
        /// </summary>
        private void DownStreamInfo()
        {
            if ((zoneSwaps == 0) || (zoneSwaps == 3) || (zoneSwaps == 4) || (zoneSwaps == 7))
            {
                if (Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x01))
                {
                    boxB2.Visibility = Visibility.Visible;
                }
                else
                {
                    boxB2.Visibility = Visibility.Hidden;
                }

                if (Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x02))
                {
                    lblZoneN3.Background = new SolidColorBrush(Colors.Red);
                }
                else
                {
                    lblZoneN3.Background = new SolidColorBrush(Colors.Gray);
                }
            }
            else if ((zoneSwaps == 2) || (zoneSwaps == 6))
            {
                if (Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x04))
                {
                    boxB2.Visibility = Visibility.Visible;
                }
                else
                {
                    boxB2.Visibility = Visibility.Hidden;
                }

                if (Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x08))
                {
                    lblZoneN3.Background = new SolidColorBrush(Colors.Red);
                }
                else
                {
                    lblZoneN3.Background = new SolidColorBrush(Colors.Gray);
                }
            }
            else
            {
                if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x04))
                {
                    boxB2.Visibility = Visibility.Visible;
                }
                else
                {
                    boxB2.Visibility = Visibility.Hidden;
                }

                if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x08))
                {
                    lblZoneN3.Background = new SolidColorBrush(Colors.Red);
                }
                else
                {
                    lblZoneN3.Background = new SolidColorBrush(Colors.Gray);
                }
            }
            
        }

        #endregion

        #region Zone Information - Individual Modules

        /// <summary>
        /// Decodes byte 6 one bit per label, from 0x01 to 0x80. A set bit gives the first text of
        /// each pair, such as ENABLED, SLUG, ACTIVE or REVERSE, and a clear bit gives the other.
        /// Only label text changes here, with no colours or boxes.
        /// </summary>
        private void ZoneAControlSignalInfo()
        {
            // Zone Enabled - Enabled / Disabled
            if (Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x01))
            {
                lblZoneEnabled_ZoneA.Content = "ENABLED";
            }
            else
            {
                lblZoneEnabled_ZoneA.Content = "DISABLED";
            }

            // Slug Mode - Slug / Singulate
            if (Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x02))
            {
                lblSlugMode_ZoneA.Content = "SLUG";
            }
            else
            {
                lblSlugMode_ZoneA.Content = "SINGULATE";
            }

            // Zone Stop
            if (Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x04))
            {
                lblZoneStop_ZoneA.Content = "ACTIVE";
            }
            else
            {
                lblZoneStop_ZoneA.Content = "OFF";
            }

            // Zone Kill
            if (Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x08))
            {
                lblZoneKill_ZoneA.Content = "ACTIVE";
            }
            else
            {
                lblZoneKill_ZoneA.Content = "OFF";
            }

            // Forward Reverse
            if (Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x10))
            {
                lblFwdRev_ZoneA.Content = "REVERSE";
            }
            else
            {
                lblFwdRev_ZoneA.Content = "FORWARD";
            }

            // Transducer Channel B
            if (Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x20))
            {
                lblTransducerChB_ZoneA.Content = "ACTIVE";
            }
            else
            {
                lblTransducerChB_ZoneA.Content = "OFF";
            }
            
            // Logic Block
            if (Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x40))
            {
                lblLogicBlock_ZoneA.Content = "ACTIVE";
            }
            else
            {
                lblLogicBlock_ZoneA.Content = "OFF";
            }

            // Wake Up
            if (Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x80))
            {
                lblWakeUp_ZoneA.Content = "ACTIVE";
            }
            else
            {
                lblWakeUp_ZoneA.Content = "OFF";
            }
        }

        /// <summary>
        /// Byte 7. Besides the label text, bit 0x01 shows or hides the package box boxA, and bit
        /// 0x02 sets the lblZoneN background. Bits 0x20 and 0x40 are tested before 0x10, but each
        /// bit sets only its own label, so the order has no effect.
        /// </summary>
        private void ZoneAZPASignalsInfo()
        {
            // Index 7
            // Zone Full - Blocked / Clear, also shows or hides the package box
            if (Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x01))
            {
                lblZoneFull_ZoneA.Content = "BLOCKED";

                boxA.Visibility = Visibility.Visible;
            }
            else
            {
                lblZoneFull_ZoneA.Content = "CLEAR";
                boxA.Visibility = Visibility.Hidden;
            }

            // Index 7
            // Zone run - changing the background colour of the zone label
            if (Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x02))
            {
                lblZoneRun_ZoneA.Content = "RUNNING";
                lblZoneN.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblZoneRun_ZoneA.Content = "STOPPED";
                lblZoneN.Background = new SolidColorBrush(Colors.Gray);
            }

            // Index 7
            // Zone dynamic - long / short
            if (Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x04))
            {
                lblZoneDynamic_ZoneA.Content = "LONG";
            }
            else
            {
                lblZoneDynamic_ZoneA.Content = "SHORT";
            }

            // Index 7
            // Zone sleep - sleep / wake
            if (Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x08))
            {
                lblZoneSleep_ZoneA.Content = "SLEEP";
            }
            else
            {
                lblZoneSleep_ZoneA.Content = "WAKE";
            }

            // Index 7
            // Infeed Zone - True / False
            if (Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x20))
            {
                lblInfeedZone_ZoneA.Content = "TRUE";
            }
            else
            {
                lblInfeedZone_ZoneA.Content = "FALSE";
            }

            // Index 7
            // Discharge Zone - True / False
            if (Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x40))
            {
                lblDischargeZone_ZoneA.Content = "TRUE";
            }
            else
            {
                lblDischargeZone_ZoneA.Content = "FALSE";
            }

            // Index 7
            // Product Flow - Inverted / Normal
            if (Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x10))
            {
                lblProductFlow_ZoneA.Content = "INVERTED";
            }
            else
            {
                lblProductFlow_ZoneA.Content = "NORMAL";
            }

            // Index 7
            // Aux in - On / Off
            if (Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x80))
            {
                lblAuxIn_ZoneA.Content = "ON";
            }
            else
            {
                lblAuxIn_ZoneA.Content = "OFF";
            }
        }

        /// <summary>
        /// Byte 8 holds one fault per bit, from 0x01 to 0x80. A set bit shows FAULT in red and a
        /// clear bit shows GOOD in green, so a byte of 0 shows all eight as GOOD. Example: 0x05
        /// sets bits 0x01 and 0x04, marking Actuator Open and Zone Jammed as faults.
        /// </summary>
        private void ZoneAFaultStatusInfo()
        {
            // Index 8
            // Fault Status - Actuator Open
            if (Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x01))
            {
                lblActuatorOpen_ZoneA.Content = "FAULT";
                lblActuatorOpen_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblActuatorOpen_ZoneA.Content = "GOOD";
                lblActuatorOpen_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 8
            // Fault Staus - Actuator SCP
            if (Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x02))
            {
                lblActuatorSCP_ZoneA.Content = "FAULT";
                lblActuatorSCP_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblActuatorSCP_ZoneA.Content = "GOOD";
                lblActuatorSCP_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 8
            // Fault Status - Zone Jammed
            if (Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x04))
            {
                lblZoneJammed_ZoneA.Content = "FAULT";
                lblZoneJammed_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblZoneJammed_ZoneA.Content = "GOOD";
                lblZoneJammed_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 8
            // Fault Status - Internal Actuator Faults
            if (Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x08))
            {
                lblIntActFault_ZoneA.Content = "FAULT";
                lblIntActFault_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblIntActFault_ZoneA.Content = "GOOD";
                lblIntActFault_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 8
            // Fault Status - Excess Gain Channel A
            if (Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x10))
            {
                lblExcessGainChA_ZoneA.Content = "FAULT";
                lblExcessGainChA_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblExcessGainChA_ZoneA.Content = "GOOD";
                lblExcessGainChA_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 8
            // Fault Status - Excess Gain Channel B
            if (Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x20))
            {
                lblExcessGainChB_ZoneA.Content = "FAULT";
                lblExcessGainChB_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblExcessGainChB_ZoneA.Content = "GOOD";
                lblExcessGainChB_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 8
            // Fault Status - Brake Open Fault
            if (Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x40))
            {
                lblBrakeOpen_ZoneA.Content = "FAULT";
                lblBrakeOpen_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblBrakeOpen_ZoneA.Content = "GOOD";
                lblBrakeOpen_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 8
            // Fault Status - Brake SCP Fault
            if (Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x80))
            {
                lblBrakeSCP_ZoneA.Content = "FAULT";
                lblBrakeSCP_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblBrakeSCP_ZoneA.Content = "GOOD";
                lblBrakeSCP_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }
        }

        /// <summary>
        /// Same bit-to-text decoding as zone A's control signals, applied to byte 9 and the _ZoneB
        /// labels.
        /// </summary>
        private void ZoneBControlSignalInfo()
        {
            // Zone Enabled - Enabled / Disabled
            if (Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x01))
            {
                lblZoneEnabled_ZoneB.Content = "ENABLED";
            }
            else
            {
                lblZoneEnabled_ZoneB.Content = "DISABLED";
            }

            // Slug Mode - Slug / Singulate
            if (Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x02))
            {
                lblSlugMode_ZoneB.Content = "SLUG";
            }
            else
            {
                lblSlugMode_ZoneB.Content = "SINGULATE";
            }

            // Zone Stop
            if (Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x04))
            {
                lblZoneStop_ZoneB.Content = "ACTIVE";
            }
            else
            {
                lblZoneStop_ZoneB.Content = "OFF";
            }

            // Zone Kill
            if (Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x08))
            {
                lblZoneKill_ZoneB.Content = "ACTIVE";
            }
            else
            {
                lblZoneKill_ZoneB.Content = "OFF";
            }

            // Forward Reverse
            if (Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x10))
            {
                lblFwdRev_ZoneB.Content = "REVERSE";
            }
            else
            {
                lblFwdRev_ZoneB.Content = "FORWARD";
            }

            // Transducer Channel B
            if (Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x20))
            {
                lblTransducerChB_ZoneB.Content = "ACTIVE";
            }
            else
            {
                lblTransducerChB_ZoneB.Content = "OFF";
            }

            // Logic Block
            if (Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x40))
            {
                lblLogicBlock_ZoneB.Content = "ACTIVE";
            }
            else
            {
                lblLogicBlock_ZoneB.Content = "OFF";
            }

            // Wake Up
            if (Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x80))
            {
                lblWakeUp_ZoneB.Content = "ACTIVE";
            }
            else
            {
                lblWakeUp_ZoneB.Content = "OFF";
            }
        }

        /// <summary>
        /// Byte 10 with the same layout as zone A's byte 7. Bit 0x01 shows or hides boxB, and bit
        /// 0x02 sets the lblZoneN1 background.
        /// </summary>
        private void ZoneBZPASignalsInfo()
        {
            // Index 10
            // Zone Full - Blocked / Clear, also shows or hides the package box
            if (Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x01))
            {
                lblZoneFull_ZoneB.Content = "BLOCKED";
                boxB.Visibility = Visibility.Visible;
            }
            else
            {
                lblZoneFull_ZoneB.Content = "CLEAR";
                boxB.Visibility = Visibility.Hidden;
            }

            // Index 10
            // Zone run - changing the background colour of the zone label
            if (Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x02))
            {
                lblZoneRun_ZoneB.Content = "RUNNING";
                lblZoneN1.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblZoneRun_ZoneB.Content = "STOPPED";
                lblZoneN1.Background = new SolidColorBrush(Colors.Gray);
            }

            // Index 10
            // Zone dynamic - long / short
            if (Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x04))
            {
                lblZoneDynamic_ZoneB.Content = "LONG";
            }
            else
            {
                lblZoneDynamic_ZoneB.Content = "SHORT";
            }

            // Index 10
            // Zone sleep - sleep / wake
            if (Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x08))
            {
                lblZoneSleep_ZoneB.Content = "SLEEP";
            }
            else
            {
                lblZoneSleep_ZoneB.Content = "WAKE";
            }


            // Index 10
            // Infeed Zone - True / False
            if (Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x20))
            {
                lblInfeedZone_ZoneB.Content = "TRUE";
            }
            else
            {
                lblInfeedZone_ZoneB.Content = "FALSE";
            }

            // Index 10
            // Discharge Zone - True / False
            if (Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x40))
            {
                lblDischargeZone_ZoneB.Content = "TRUE";
            }
            else
            {
                lblDischargeZone_ZoneB.Content = "FALSE";
            }

            // Index 10
            // Product Flow - Inverted / Normal
            if (Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x10))
            {
                lblProductFlow_ZoneB.Content = "INVERTED";
            }
            else
            {
                lblProductFlow_ZoneB.Content = "NORMAL";
            }

            // Index 10
            // Aux in - On / Off
            if (Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x80))
            {
                lblAuxIn_ZoneB.Content = "ON";
            }
            else
            {
                lblAuxIn_ZoneB.Content = "OFF";
            }
        }

        /// <summary>
        /// Byte 11 with the same FAULT and GOOD colouring as zone A. Example: 0x80 on its own flags
        /// only Brake SCP.
        /// </summary>
        private void ZoneBFaultStatusInfo()
        {
            // Index 11
            // Fault Status - Actuator Open
            if (Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x01))
            {
                lblActuatorOpen_ZoneB.Content = "FAULT";
                lblActuatorOpen_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblActuatorOpen_ZoneB.Content = "GOOD";
                lblActuatorOpen_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 11
            // Fault Staus - Actuator SCP
            if (Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x02))
            {
                lblActuatorSCP_ZoneB.Content = "FAULT";
                lblActuatorSCP_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblActuatorSCP_ZoneB.Content = "GOOD";
                lblActuatorSCP_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 11
            // Fault Status - Zone Jammed
            if (Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x04))
            {
                lblZoneJammed_ZoneB.Content = "FAULT";
                lblZoneJammed_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblZoneJammed_ZoneB.Content = "GOOD";
                lblZoneJammed_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 11
            // Fault Status - Internal Actuator Faults
            if (Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x08))
            {
                lblIntActFault_ZoneB.Content = "FAULT";
                lblIntActFault_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblIntActFault_ZoneB.Content = "GOOD";
                lblIntActFault_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 11
            // Fault Status - Excess Gain Channel A
            if (Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x10))
            {
                lblExcessGainChA_ZoneB.Content = "FAULT";
                lblExcessGainChA_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblExcessGainChA_ZoneB.Content = "GOOD";
                lblExcessGainChA_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 11
            // Fault Status - Excess Gain Channel B
            if (Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x20))
            {
                lblExcessGainChB_ZoneB.Content = "FAULT";
                lblExcessGainChB_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblExcessGainChB_ZoneB.Content = "GOOD";
                lblExcessGainChB_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 11
            // Fault Status - Brake Open Fault
            if (Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x40))
            {
                lblBrakeOpen_ZoneB.Content = "FAULT";
                lblBrakeOpen_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblBrakeOpen_ZoneB.Content = "GOOD";
                lblBrakeOpen_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            // Index 11
            // Fault Status - Brake SCP Fault
            if (Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x80))
            {
                lblBrakeSCP_ZoneB.Content = "FAULT";
                lblBrakeSCP_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblBrakeSCP_ZoneB.Content = "GOOD";
                lblBrakeSCP_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }
        }
        #endregion

        /// <summary>
        /// Addresses up to 128 take the master branch and index DzcZonesInformation at address - 1.
        /// Higher addresses take the slave branch, are shown as address - 128 and are indexed at
        /// address - 129. The upstream module is the entry before and the downstream module the
        /// entry after, and each is hidden when it would fall outside 1 to CountOfDZCDevices.
        /// Example: master address 3 with 5 devices shows module 3 from index 2, module 2 from
        /// index 1 and module 4 from index 3.
        /// </summary>
        private void PopulateLabels()
        {
            if (MainWindow.systemMap.ConnectedZoneAddress <= 128) // Master
            {
                localModule_lbl.Content = MainWindow.systemMap.ConnectedZoneAddress;
                lblZoneN.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress - 1].ZoneAId;
                lblZoneN1.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress - 1].ZoneBId;
                // nup and ndn are parsed from the label contents, so a zone id that is not an
                // integer string makes Convert.ToInt32 throw, and the constructor's catch logs it.
                nup = Convert.ToInt32(lblZoneN.Content);
                ndn = Convert.ToInt32(lblZoneN1.Content);

                // Address 1 has no upstream module, so the address - 1 > 0 test keeps index
                // address - 2 from reaching -1.
                if ((MainWindow.systemMap.ConnectedZoneAddress - 1 > 0))
                {
                    // Show the Controller value
                    localModule_1_lbl.Visibility = Visibility.Visible;
                    localModule_1_lbl.Content = MainWindow.systemMap.ConnectedZoneAddress - 1;
                    lblZoneN_2.Visibility = lblZoneN_1.Visibility = Visibility.Visible;
                    lblZoneN_2.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress - 2].ZoneAId;
                    lblZoneN_1.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress - 2].ZoneBId;
                }
                else
                {
                    // Hide the Controller values
                    localModule_1_lbl.Visibility = Visibility.Hidden;
                    lblZoneN_2.Visibility = lblZoneN_1.Visibility = Visibility.Hidden;
                }

                // The downstream entry sits at index address, which exists only while address + 1
                // <= CountOfDZCDevices, that is, while the address is below the count.
                if ((MainWindow.systemMap.ConnectedZoneAddress + 1 <= MainWindow.systemMap.CountOfDZCDevices))
                {
                    // Show the Controller value
                    localModule1_lbl.Visibility = Visibility.Visible;
                    localModule1_lbl.Content = MainWindow.systemMap.ConnectedZoneAddress + 1;
                    lblZoneN2.Visibility = lblZoneN3.Visibility = Visibility.Visible;
                    lblZoneN2.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress].ZoneAId;
                    lblZoneN3.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress].ZoneBId;
                }
                else
                {
                    // Hide the Controller value
                    localModule1_lbl.Visibility = Visibility.Hidden;
                    lblZoneN2.Visibility = lblZoneN3.Visibility = Visibility.Hidden;
                }
            }
            else // Slave
            {
                // Example: slave address 130 shows module 2 from index 1. Its upstream module is 1
                // from index 0, because 130 - 129 = 1 > 0. Its downstream module is 3 from index
                // 2, shown when at least 3 devices exist (130 - 127 = 3).
                localModule_lbl.Content = MainWindow.systemMap.ConnectedZoneAddress - 128;
                lblZoneN.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress - 129].ZoneAId;
                lblZoneN1.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress - 129].ZoneBId;
                nup = Convert.ToInt32(lblZoneN.Content);
                ndn = Convert.ToInt32(lblZoneN1.Content);

                if ((MainWindow.systemMap.ConnectedZoneAddress - 129 > 0))
                {
                    // Show the Controller value
                    localModule_1_lbl.Visibility = Visibility.Visible;
                    localModule_1_lbl.Content = MainWindow.systemMap.ConnectedZoneAddress - 129;
                    lblZoneN_2.Visibility = lblZoneN_1.Visibility = Visibility.Visible;
                    lblZoneN_2.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress - 130].ZoneAId;
                    lblZoneN_1.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress - 130].ZoneBId;
                }
                else
                {
                    // Hide the Controller values
                    localModule_1_lbl.Visibility = Visibility.Hidden;
                    lblZoneN_2.Visibility = lblZoneN_1.Visibility = Visibility.Hidden;
                }

                if ((MainWindow.systemMap.ConnectedZoneAddress - 127 <= MainWindow.systemMap.CountOfDZCDevices))
                {
                    // Show the Controller value
                    localModule1_lbl.Visibility = Visibility.Visible;
                    localModule1_lbl.Content = MainWindow.systemMap.ConnectedZoneAddress - 127;
                    lblZoneN2.Visibility = lblZoneN3.Visibility = Visibility.Visible;
                    lblZoneN2.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress - 128].ZoneAId;
                    lblZoneN3.Content = MainWindow.systemMap.DzcZonesInformation[MainWindow.systemMap.ConnectedZoneAddress - 128].ZoneBId;
                }
                else
                {
                    // Hide the Controller value
                    localModule1_lbl.Visibility = Visibility.Hidden;
                    lblZoneN2.Visibility = lblZoneN3.Visibility = Visibility.Hidden;
                }
            }

            // Free up the sorting of the the columns in the grid for incorrect zones.
            SortColumns();
        }

        /// <summary>
        /// For each pair it places the zone with the smaller id in the left column (3, 5 or 7) and
        /// the other in the right column (4, 6 or 8), moving each label with its box. Each
        /// neighbour pair is handled only when its module is visible. It records a 1 in
        /// zoneSwapsArray wherever the first-named label held the larger id. Equal ids count as
        /// swapped, since only a strict less-than keeps the order.
        /// </summary>
        private void SortColumns()
        {
            // Loading - Upstream Module
            if (localModule_1_lbl.Visibility == Visibility.Visible)
            {
                // Example: lblZoneN_2 = 12 and lblZoneN_1 = 11 fails 12 < 11, so lblZoneN_1 and
                // boxA_1 take column 3, and zoneSwapsArray[2] becomes 1.
                if (Convert.ToInt32(lblZoneN_2.Content) < Convert.ToInt32(lblZoneN_1.Content))
                {
                    Grid.SetColumn(lblZoneN_2, 3);
                    Grid.SetColumn(boxA_2, 3);
                    Grid.SetColumn(lblZoneN_1, 4);
                    Grid.SetColumn(boxA_1, 4);
                    zoneSwapsArray[2] = 0;
                }
                else
                {
                    Grid.SetColumn(lblZoneN_1, 3);
                    Grid.SetColumn(boxA_1, 3);
                    Grid.SetColumn(lblZoneN_2, 4);
                    Grid.SetColumn(boxA_2, 4);
                    zoneSwapsArray[2] = 1;
                }
            }

            // Local Module
            if (nup < ndn)
            {
                // The local pair is sorted with no visibility check, using nup and ndn from
                // PopulateLabels.
                Grid.SetColumn(lblZoneN, 5);
                Grid.SetColumn(boxA, 5);
                Grid.SetColumn(lblZoneN1, 6);
                Grid.SetColumn(boxB, 6);
                zoneSwapsArray[1] = 0;
            }
            else
            {
                Grid.SetColumn(lblZoneN1, 5);
                Grid.SetColumn(boxB, 5);
                Grid.SetColumn(lblZoneN, 6);
                Grid.SetColumn(boxA, 6);
                zoneSwapsArray[1] = 1;
            }

            // Loading - Downstream Module
            if (localModule1_lbl.Visibility == Visibility.Visible)
            {
                if (Convert.ToInt32(lblZoneN2.Content) < Convert.ToInt32(lblZoneN3.Content))
                {
                    Grid.SetColumn(lblZoneN2, 7);
                    Grid.SetColumn(boxB1, 7);
                    Grid.SetColumn(lblZoneN3, 8);
                    Grid.SetColumn(boxB2, 8);
                    zoneSwapsArray[0] = 0;
                }
                else
                {
                    Grid.SetColumn(lblZoneN3, 7);
                    Grid.SetColumn(boxB2, 7);
                    Grid.SetColumn(lblZoneN2, 8);
                    Grid.SetColumn(boxB1, 8);
                    zoneSwapsArray[0] = 1;
                }
            }

            // Folds the three flags into zoneSwaps with weights 1, 2 and 4. The field starts at 0
            // and is added to rather than assigned; this runs once per page because PopulateLabels
            // is called only from the constructor.
            for (int i = 0; i < zoneSwapsArray.Length; i++)
            {
                zoneSwaps += zoneSwapsArray[i] * (int)Math.Pow(2, i);
            }
        }
    }
}
