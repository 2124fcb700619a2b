/*
 * Shows the live state of a two-zone controller and its neighbouring zones on one page: a strip of
 * coloured cells with box elements, plus text labels for control signals, zone signals, faults and
 * actuator readings. The constructor, the 3-second timer (automatic mode) and the Refresh button
 * all follow the same path: query the zone device, query the IO device, and call AssignValues only
 * when both succeed, otherwise show the no-controller overlay. AssignValues reads fixed bytes of
 * MainWindow.deviceStatus and MainWindow.ioDeviceStatus into the controls. Flip View mirrors the
 * strip's columns, and SetFlipButtonContents tracks which layout comes next.
 */
using System;
using System.Collections;
using System.Timers;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

 namespace PritaFen.Screens.Controller
{

    public partial class ZoneStatusMonitorBLDCScreen : Page
    {
        /// <summary>
        /// Resolves to null if the application's main window is not a MainWindow. Only Cancel_Click
        /// uses it, to navigate the shared frame.
        /// </summary>
        private MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Static, so one timer is shared by every instance of this page and outlives each one. The
        /// constructor replaces it with a new timer, and the checkboxes and Page_Unloaded start and
        /// stop whichever timer is current.
        /// </summary>
        public static Timer timMonitor = new Timer();
        /// <summary>
        /// Static, so the value outlives the page; the constructor resets it to false before it sets
        /// up the button. Otherwise SetFlipButtonContents is the only place that changes it, and it toggles it on
        /// every call, including the call in the constructor. The flag therefore names the layout
        /// the next Flip View click applies: true means the click mirrors the strip, false means it
        /// restores the XAML layout.
        /// </summary>
        private static bool isDirectionFlipped = false;
        /// <summary>
        /// Sets up the page in one of three states. If no controller is connected, it forces manual
        /// mode and shows the overlay. If a controller is connected but a query fails, it shows
        /// only the overlay. If both queries succeed, it fills the values and picks the mode:
        /// manual for a remote connection, otherwise automatic with a new polling timer.
        /// </summary>
        public ZoneStatusMonitorBLDCScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;
                // When this is false, neither query is sent and no values are assigned, so the
                // labels keep their XAML defaults behind the overlay.
                if (Classes.ZoneController.ControllerConnected)
                {
                    // The || short-circuits. If the zone device query fails, the IO device query
                    // is never sent and the overlay is shown straight away.
                    if (!(MainWindow.dualZoneController.QueryDeviceStatus(
                        MainWindow.channel, 
                        MainWindow.systemMap.ConnectedZoneAddress, 
                        MainWindow.systemMap.ConnectedDZCId
                        )) || !(MainWindow.bldcController.QueryIODeviceStatus(
                            MainWindow.channel,
                            MainWindow.systemMap.ConnectedZoneAddress,
                            MainWindow.systemMap.ConnectedDZCId
                            )))
                    {
                        noControllerRect.Visibility = Visibility.Visible;
                        noControllerLbl.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        noControllerRect.Visibility = Visibility.Collapsed;
                        noControllerLbl.Visibility = Visibility.Collapsed;
                        // Runs only after both queries returned true, so AssignValues reads the
                        // buffers only after a successful pair of queries.
                        AssignValues();
                        // A remote connection gets no polling timer. Automatic mode is unchecked
                        // and disabled, so only the manual Refresh button updates the page.
                        if (MainWindow.isConnectedToRemoteDZC)
                        {
                            automaticCheckbox.IsChecked = false;
                            automaticCheckbox.IsEnabled = false;

                            manualCheckbox.IsChecked = true;
                            manualCheckbox.IsEnabled = true;

                        }
                        else
                        {
                            // Stop and Dispose the previous timer first. It was subscribed to the
                            // handler of an earlier page instance, and without this it would keep
                            // polling and updating that old page alongside the new timer.
                            timMonitor.Stop();
                            timMonitor.Dispose();
                            timMonitor = new Timer();
                            // The handler belongs to this instance, so ticks update this page's
                            // controls.
                            timMonitor.Elapsed += new ElapsedEventHandler(TimerEventHandler_Elapsed);
                            // Polls every 3000 ms. AutoReset is left at its default of true, so
                            // the timer repeats until it is stopped.
                            timMonitor.Interval = 3000;
                            timMonitor.Start();

                            // Shows automatic mode as the active mode. The manual checkbox stays
                            // enabled so the user can switch to manual refresh.
                            automaticCheckbox.IsChecked = true;
                            automaticCheckbox.IsEnabled = true;

                            manualCheckbox.IsEnabled = true;
                        }
                    }
                }
                else
                {
                    // With no controller, automatic polling can't be chosen, and the overlay
                    // explains why the values are empty.
                    automaticCheckbox.IsChecked = false;
                    automaticCheckbox.IsEnabled = false;

                    manualCheckbox.IsChecked = true;
                    manualCheckbox.IsEnabled = true;

                    noControllerRect.Visibility = Visibility.Visible;
                    noControllerLbl.Visibility = Visibility.Visible;
                }
                // Resets the shared flag before building the button. SetFlipButtonContents toggles
                // the flag, so each new page ends up in the same state whatever a previous
                // instance left. If an exception is thrown earlier in the try, both steps are
                // skipped.
                isDirectionFlipped = false;
                SetFlipButtonContents();
            }
            catch (Exception ex)
            {
                // Any exception during setup is logged rather than rethrown, so the page still
                // loads with whatever was set before the failure.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneStatusMonitorDZCScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Restores the cursor on every path, including after an exception.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// Runs on a thread-pool thread, because System.Timers.Timer raises Elapsed there. Ticks
        /// are not serialized, so a slow query can overlap the next tick. Exceptions are caught and
        /// logged here, since an async void handler has no caller to receive them.
        /// </summary>
        private async void TimerEventHandler_Elapsed(object sender, ElapsedEventArgs e)
        {
            try
            {
                if (Classes.ZoneController.ControllerConnected)
                {
                    // The zone device query runs on the timer thread. Only its bool result is
                    // carried into the UI update below.
                    bool success = MainWindow.dualZoneController.QueryDeviceStatus(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId);
                    // Waits 750 ms between the zone device query and the IO device query. The
                    // Refresh button waits 1000 ms at the same point.
                    await System.Threading.Tasks.Task.Delay(750);

                    // WPF controls may only be touched on their own thread. After the await the
                    // code is still off the UI thread, so every control update, and the IO device
                    // query, runs inside Dispatcher.Invoke.
                    this.Dispatcher.Invoke(() =>
                    {
                        // Same decision as the constructor: either failed query shows the overlay,
                        // and only two successes collapse it and refresh the values.
                        if (!success)
                        {
                            noControllerRect.Visibility = Visibility.Visible;
                            noControllerLbl.Visibility = Visibility.Visible;
                        }
                        else if (!(MainWindow.bldcController.QueryIODeviceStatus(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId)))
                        {
                            noControllerRect.Visibility = Visibility.Visible;
                            noControllerLbl.Visibility = Visibility.Visible;
                        }
                        else
                        {
                            noControllerRect.Visibility = Visibility.Collapsed;
                            noControllerLbl.Visibility = Visibility.Collapsed;
                            AssignValues();

                        }
                    });
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "TimerEventHandler_Elapsed - ZoneStatusMonitorDZCScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Makes the two checkboxes act as a pair: checking automatic clears manual and resumes
        /// polling on the shared timer.
        /// </summary>
        private void AutomaticCheckbox_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                manualCheckbox.IsChecked = false;
                automaticCheckbox.IsChecked = true;
                // The Enabled check keeps Start from being called on a timer that is already
                // running.
                if (!timMonitor.Enabled)
                {
                    timMonitor.Start();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AutomaticCheckbox_Checked - ZoneStatusMonitorDZCScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Checking manual clears automatic and stops polling, which leaves the Refresh button as
        /// the only way to update values.
        /// </summary>
        private void ManualCheckbox_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                automaticCheckbox.IsChecked = false;
                manualCheckbox.IsChecked = true;
                // Stops the timer only if it is running.
                if (timMonitor.Enabled)
                {
                    timMonitor.Stop();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ManualCheckbox_Checked - ZoneStatusMonitorDZCScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Performs one manual poll. It refuses to run in automatic mode or without a controller,
        /// and gives a warning toast in each case.
        /// </summary>
        private async void Refresh_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                if (Classes.ZoneController.ControllerConnected)
                {
                    // IsChecked is a bool?, so comparing to true treats both null and false as not
                    // manual.
                    if (manualCheckbox.IsChecked == true)
                    {
                        if (!(MainWindow.dualZoneController.QueryDeviceStatus(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId)))
                        {
                            noControllerRect.Visibility = Visibility.Visible;
                            noControllerLbl.Visibility = Visibility.Visible;
                        }
                        else
                        {
                            // The await frees the UI thread during the 1000 ms pause, and the
                            // continuation returns to the UI thread, so controls are updated
                            // directly here without Dispatcher. The wait cursor stays on until the
                            // finally block runs after the await.
                            await System.Threading.Tasks.Task.Delay(1000);
                            if (!(MainWindow.bldcController.QueryIODeviceStatus(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId)))
                            {
                                noControllerRect.Visibility = Visibility.Visible;
                                noControllerLbl.Visibility = Visibility.Visible;
                            }
                            else
                            {
                                noControllerRect.Visibility = Visibility.Collapsed;
                                noControllerLbl.Visibility = Visibility.Collapsed;
                                AssignValues();
                            }
                        }
                        // Shown once the manual branch ends, whichever way the queries went. A
                        // failed query shows up only through the overlay.
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Refresh Successful");
                    }
                    else
                    {
                        // In automatic mode the timer already polls, so a manual refresh is turned
                        // away.
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Refresh is disabled in automatic signal status mode");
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
        /// Leaves the screen for the controller item list. With a controller connected, it first
        /// puts the checkboxes back into automatic mode.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // These assignments happen only when connected. Without a controller, automatic is
                // disabled and manual stays checked.
                if (Classes.ZoneController.ControllerConnected)
                {
                    manualCheckbox.IsChecked = false;
                    automaticCheckbox.IsChecked = true;
                }
                // Clears the page name and resets the frame's Source before Refresh, so the frame
                // loads the controller items control again.
                Controls.ControllerItemsControl.pageName = "";
                mainWindow.UserControlFrame.Source = new Uri("/PritaFen;component/Controls/ControllerItemsControl.xaml", UriKind.RelativeOrAbsolute);
                MainWindow.currentTabName = "Controller";
                // Refresh reloads the frame's content.
                mainWindow.UserControlFrame.Refresh();

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneStatusMonitorDZCScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Stops polling when the page is unloaded because a different screen was selected. If the
        /// selected button is still this screen, the timer keeps running, and the next page's
        /// constructor replaces it.
        /// </summary>
        private void Page_Unloaded(object sender, RoutedEventArgs e)
        {
            // Selected_Button is compared to this exact string, so a different spelling elsewhere
            // would count as leaving the screen.
            if (MainWindow.Selected_Button != "ZoneStatusMonitor")
            {
                if(Classes.ZoneController.ControllerConnected)
                {
                    if(timMonitor != null)
                        timMonitor.Stop();
                }
                // Sleep(0) yields the rest of the thread's time slice after stopping the timer.
                System.Threading.Thread.Sleep(0);
            }
        }

        /// <summary>
        /// Mirrors the twelve-column strip or puts it back, then flips the button's arrow. Each
        /// cell and its box move together, and a cell in column c moves to column 11 - c. Example:
        /// A_5 goes 0 to 11 and B5 goes 11 to 0, while A goes 5 to 6 and B goes 6 to 5, so the pair
        /// in the middle swaps places.
        /// </summary>
        private void ProductFlowDirection_Click(object sender, RoutedEventArgs e)
        {
            // true takes the mirrored layout, with the B side on the left. The flag itself is
            // changed only by SetFlipButtonContents at the end of this method.
            if (isDirectionFlipped)
            {
                Grid.SetColumn(zoneColorA_5, 11);
                Grid.SetColumn(boxA_5, 11);
                // Each column change comes with a matching BorderThickness. Most cells have a zero
                // left edge so that neighbouring borders are not drawn twice, and which edge meets
                // a neighbour changes when the order reverses.
                zoneColorA_5.BorderThickness = new Thickness(0, 3, 3, 3);

                Grid.SetColumn(zoneColorA_4, 10);
                Grid.SetColumn(boxA_4, 10);
                zoneColorA_4.BorderThickness = new Thickness(0, 3, 3, 3);

                Grid.SetColumn(zoneColorA_3, 9);
                Grid.SetColumn(boxA_3, 9);
                zoneColorA_3.BorderThickness = new Thickness(0, 3, 1, 3);

                Grid.SetColumn(zoneColorA_2, 8);
                Grid.SetColumn(boxA_2, 8);
                zoneColorA_2.BorderThickness = new Thickness(0, 3, 3, 3);

                Grid.SetColumn(zoneColorA_1, 7);
                Grid.SetColumn(boxA_1, 7);
                zoneColorA_1.BorderThickness = new Thickness(0, 3, 1, 3);

                Grid.SetColumn(zoneColorA, 6);
                Grid.SetColumn(boxA, 6);
                zoneColorA.BorderThickness = new Thickness(1, 3, 3, 3);

                Grid.SetColumn(zoneColorB, 5);
                Grid.SetColumn(boxB, 5);
                zoneColorB.BorderThickness = new Thickness(0, 3, 0, 3);

                Grid.SetColumn(zoneColorB1, 4);
                Grid.SetColumn(boxB1, 4);
                zoneColorB1.BorderThickness = new Thickness(0, 3, 3, 3);

                Grid.SetColumn(zoneColorB2, 3);
                Grid.SetColumn(boxB2, 3);
                zoneColorB2.BorderThickness = new Thickness(0, 3, 1, 3);

                Grid.SetColumn(zoneColorB3, 2);
                Grid.SetColumn(boxB3, 2);
                zoneColorB3.BorderThickness = new Thickness(1, 3, 3, 3);

                Grid.SetColumn(zoneColorB4, 1);
                Grid.SetColumn(boxB4, 1);
                zoneColorB4.BorderThickness = new Thickness(0, 3, 0, 3);

                // In both layouts, the cell placed in column 0 gets a full border of 3 on all
                // sides, because it has no neighbour to its left.
                Grid.SetColumn(zoneColorB5, 0);
                Grid.SetColumn(boxB5, 0);
                zoneColorB5.BorderThickness = new Thickness(3, 3, 3, 3);

                // The zone labels are not moved, only their text is swapped, so the plus and minus
                // offsets follow the mirrored cells.
                lblZoneN_3.Content = "N + 3";
                lblZoneN_2.Content = "N + 2";
                lblZoneN_1.Content = "N + 1";
                lblZoneN1.Content = "N - 1";
                lblZoneN2.Content = "N - 2";
                lblZoneN3.Content = "N - 3";
            }
            else
            {
                // Column order A_5, A_4 ... A, B, B1 ... B5 from left to right. lblZoneN3 to N1
                // read plus and lblZoneN_1 to N_3 read minus.
                Grid.SetColumn(zoneColorA_5, 0);
                Grid.SetColumn(boxA_5, 0);
                zoneColorA_5.BorderThickness = new Thickness(3, 3, 3, 3);

                Grid.SetColumn(zoneColorA_4, 1);
                Grid.SetColumn(boxA_4, 1);
                zoneColorA_4.BorderThickness = new Thickness(0, 3, 0, 3);

                Grid.SetColumn(zoneColorA_3, 2);
                Grid.SetColumn(boxA_3, 2);
                zoneColorA_3.BorderThickness = new Thickness(1, 3, 3, 3);

                Grid.SetColumn(zoneColorA_2, 3);
                Grid.SetColumn(boxA_2, 3);
                zoneColorA_2.BorderThickness = new Thickness(0, 3, 1, 3);

                Grid.SetColumn(zoneColorA_1, 4);
                Grid.SetColumn(boxA_1, 4);
                zoneColorA_1.BorderThickness = new Thickness(0, 3, 3, 3);

                Grid.SetColumn(zoneColorA, 5);
                Grid.SetColumn(boxA, 5);
                zoneColorA.BorderThickness = new Thickness(0, 3, 0, 3);

                Grid.SetColumn(zoneColorB, 6);
                Grid.SetColumn(boxB, 6);
                zoneColorB.BorderThickness = new Thickness(1, 3, 3, 3);

                Grid.SetColumn(zoneColorB1, 7);
                Grid.SetColumn(boxB1, 7);
                zoneColorB1.BorderThickness = new Thickness(0, 3, 1, 3);

                Grid.SetColumn(zoneColorB2, 8);
                Grid.SetColumn(boxB2, 8);
                zoneColorB2.BorderThickness = new Thickness(0, 3, 3, 3);

                Grid.SetColumn(zoneColorB3, 9);
                Grid.SetColumn(boxB3, 9);
                zoneColorB3.BorderThickness = new Thickness(0, 3, 1, 3);

                Grid.SetColumn(zoneColorB4, 10);
                Grid.SetColumn(boxB4, 10);
                zoneColorB4.BorderThickness = new Thickness(0, 3, 3, 3);

                Grid.SetColumn(zoneColorB5, 11);
                Grid.SetColumn(boxB5, 11);
                zoneColorB5.BorderThickness = new Thickness(0, 3, 3, 3);

                lblZoneN3.Content = "N + 3";
                lblZoneN2.Content = "N + 2";
                lblZoneN1.Content = "N + 1";
                lblZoneN_1.Content = "N - 1";
                lblZoneN_2.Content = "N - 2";
                lblZoneN_3.Content = "N - 3";
            }
            // Toggles isDirectionFlipped and redraws the arrow, so the next click takes the other
            // branch.
            SetFlipButtonContents();
        }
        /// <summary>
        /// Builds a new button content each time from a label and an arrow image, then toggles
        /// isDirectionFlipped. The flag's state before the call decides the arrow: false gives an
        /// arrow rotated 180 degrees placed before the text, and sets the flag true. true gives an
        /// unrotated arrow placed after the text, and sets the flag false.
        /// </summary>
        private void SetFlipButtonContents()
        {
            // A new StackPanel replaces the button's old content. Nothing is reused between calls.
            StackPanel stackPanel = new StackPanel();
            stackPanel.Orientation = Orientation.Horizontal;

            Label flipText = new Label();
            flipText.Content = "Flip View";
            flipText.FontSize = 14;
            flipText.FontFamily = new System.Windows.Media.FontFamily("Arial Narrow");
            flipText.VerticalAlignment = VerticalAlignment.Center;
            flipText.Foreground = new SolidColorBrush(Color.FromArgb(255, 41, 41, 40));


            Image image = new Image();
            System.Windows.Media.Imaging.BitmapImage bitmap = new System.Windows.Media.Imaging.BitmapImage();
            bitmap.BeginInit();
            // A relative pack URI into this assembly's resources. One RightArrow image serves both
            // directions through the rotation below.
            bitmap.UriSource = new Uri("/PritaFen;component/Images/StatusMonitor/RightArrow.png", UriKind.Relative);
            bitmap.EndInit();
            image.Source = bitmap;
            // A centre origin makes the 180-degree rotation turn the arrow in place instead of
            // swinging it out of its slot.
            image.RenderTransformOrigin = new Point(.5, .5);
            image.Height = 24;
            // Both the arrow's rotation and its position relative to the text depend on the flag's
            // state before it is toggled here.
            if (!isDirectionFlipped)
            {
                image.RenderTransform = new RotateTransform(180);
                isDirectionFlipped = true;

                stackPanel.Children.Add(image);
                stackPanel.Children.Add(flipText);
            }
            else
            {
                image.RenderTransform = new RotateTransform(0);
                isDirectionFlipped = false;

                stackPanel.Children.Add(flipText);
                stackPanel.Children.Add(image);


            }

            // The content is replaced, not edited, so Content always holds a panel that matches
            // the current flag.
            ProductFlowFlipBtn.Content = stackPanel;



        }
        /// <summary>
        /// Copies the latest status buffers into the controls. deviceStatus bytes 3 to 11 drive the
        /// strip and the zone A and B signal labels, and ioDeviceStatus bytes 13 to 52 drive the
        /// actuator readings. Any exception, such as a buffer too short for an index, is logged and
        /// ends the update, and controls already set keep their new values.
        /// </summary>
        private void AssignValues()
        {
            try
            {
                // Byte 4 is read first, for the four cells before zone A's neighbour.
                UpStreamInfo();

                // Byte 3 holds two bit pairs: 0x01 and 0x02 for cell A_1, and 0x04 and 0x08 for
                // cell B1. In each pair the lower bit shows the box and the higher bit turns the
                // cell red.
                if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x01))
                {
                    boxA_1.Visibility = Visibility.Visible;
                }
                else
                {
                    boxA_1.Visibility = Visibility.Collapsed;
                }

                if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x02))
                {
                    zoneColorA_1.Background = new SolidColorBrush(Colors.Red);
                }
                else
                {
                    zoneColorA_1.Background = new SolidColorBrush(Colors.Gray);
                }

                // Zone A uses bytes 6, 7 and 8, and zone B uses bytes 9, 10 and 11, with the same
                // bit layout for both.
                ZoneAInformation();

                ZoneBInformation();

                // The second pair of byte 3 is for cell B1, on the other side of zone B.
                if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x04))
                {
                    boxB1.Visibility = Visibility.Visible;
                }
                else
                {
                    boxB1.Visibility = Visibility.Collapsed;
                }

                if (Convert.ToBoolean(MainWindow.deviceStatus[3] & 0x08))
                {
                    zoneColorB1.Background = new SolidColorBrush(Colors.Red);
                }
                else
                {
                    zoneColorB1.Background = new SolidColorBrush(Colors.Gray);
                }





                // Byte 5 covers the four downstream cells, B2 to B5.
                DownStreamInfo();

                Console.WriteLine(MainWindow.ioDeviceStatus);

                // A null ioDeviceStatus skips the actuator section silently. The labels keep their
                // previous values.
                if (MainWindow.ioDeviceStatus != null)
                {
                    // A 5-byte buffer is treated as an error reply: a warning toast is shown and
                    // nothing is parsed.
                    if(MainWindow.ioDeviceStatus.Length == 5)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Error retrieving actuator data.");
                    }
                    else
                    {
                        // Any other length is read at fixed offsets up to index 52, so at least 53
                        // bytes are needed. A shorter buffer throws, the catch logs it, and the
                        // fields after the bad offset stay unchanged.
                        Byte[] buffer = MainWindow.ioDeviceStatus;
                        // The BitArray takes the first byte as bits 0 to 7 and the second as bits
                        // 8 to 15, so each pair reads as a little-endian unsigned 16-bit value.
                        // Example: buffer[13] = 0x10 and buffer[14] = 0x01 give 0x0110 = 272,
                        // shown as "272 mA".
                        BitArray motorCurrentBitArray = new BitArray(new byte[] { buffer[13], buffer[14] });
                        int[] tempArray = new int[1];
                        // CopyTo packs the 16 bits into the low half of one int. The upper bits
                        // stay zero, so the value is always in the range 0 to 65535 and never
                        // negative.
                        motorCurrentBitArray.CopyTo(tempArray, 0);
                        lblMotorCurrent_ZoneA.Content = tempArray[0].ToString() + " mA";

                        BitArray pcbTempBitArray = new BitArray(new byte[] { buffer[15], buffer[16] });
                        tempArray = new int[1];
                        pcbTempBitArray.CopyTo(tempArray, 0);
                        lblPCBTemperature_ZoneA.Content = tempArray[0].ToString() + " C";

                        BitArray motorSpeedBitArray = new BitArray(new byte[] { buffer[17], buffer[18] });
                        tempArray = new int[1];
                        motorSpeedBitArray.CopyTo(tempArray, 0);
                        lblMotorRPM_ZoneA.Content = tempArray[0];

                        BitArray busVoltageBitArray = new BitArray(new byte[] { buffer[19], buffer[20] });
                        tempArray = new int[1];
                        busVoltageBitArray.CopyTo(tempArray, 0);
                        // The raw value is in tenths of a volt and is shown with three decimals.
                        // Example: raw 245 gives 24.5, shown as "24.500 VDC" in a culture that
                        // uses "." as the decimal mark.
                        lbl24VBus_ZoneA.Content = (tempArray[0] / 10.0).ToString("N3") + " VDC";

                        BitArray stopEventBitArray = new BitArray(new byte[] { buffer[21], buffer[22] });
                        tempArray = new int[1];
                        stopEventBitArray.CopyTo(tempArray, 0);
                        lblStopEvent_ZoneA.Content = tempArray[0];

                        BitArray runStatusBitArray = new BitArray(new byte[] { buffer[23], buffer[24] });
                        tempArray = new int[1];
                        runStatusBitArray.CopyTo(tempArray, 0);
                        lblRunStatus_ZoneA.Content = tempArray[0];

                        BitArray faultStatusBitArray = new BitArray(new byte[] { buffer[25], buffer[26] });
                        tempArray = new int[1];
                        faultStatusBitArray.CopyTo(tempArray, 0);
                        lblFaultStatus_ZoneA.Content = tempArray[0];

                        BitArray extStatusBitArray = new BitArray(new byte[] { buffer[27], buffer[28] });
                        tempArray = new int[1];
                        extStatusBitArray.CopyTo(tempArray, 0);
                        lblExtStatusLow_ZoneA.Content = tempArray[0];

                        BitArray protectStatusBitArray = new BitArray(new byte[] { buffer[29], buffer[30] });
                        tempArray = new int[1];
                        protectStatusBitArray.CopyTo(tempArray, 0);
                        lblProtectStatus_ZoneA.Content = tempArray[0];

                        // The high nibble of byte 51 is zone A's speed adjustment, from 0 to 15.
                        // Example: 0x93 >> 4 = 9. The low bits of the same byte are zone A's slug
                        // and servo flags below.
                        lblSSCSpeedAdj_ZoneA.Content = ((buffer[51] >> 4) & 0x0f);

                        //zone two
                        BitArray motorCurrentBitArray_B = new BitArray(new byte[] { buffer[31], buffer[32] });
                        tempArray = new int[1];
                        motorCurrentBitArray_B.CopyTo(tempArray, 0);
                        lblMotorCurrent_ZoneB.Content = tempArray[0].ToString() + " mA";

                        BitArray pcbTempBitArray_B = new BitArray(new byte[] { buffer[33], buffer[34] });
                        tempArray = new int[1];
                        pcbTempBitArray_B.CopyTo(tempArray, 0);
                        lblPCBTemperature_ZoneB.Content = tempArray[0].ToString() + " C";

                        BitArray motorSpeedBitArray_B = new BitArray(new byte[] { buffer[35], buffer[36] });
                        tempArray = new int[1];
                        motorSpeedBitArray_B.CopyTo(tempArray, 0);
                        lblMotorRPM_ZoneB.Content = tempArray[0];

                        BitArray busVoltageBitArray_B = new BitArray(new byte[] { buffer[37], buffer[38] });
                        tempArray = new int[1];
                        busVoltageBitArray_B.CopyTo(tempArray, 0);
                        lbl24VBus_ZoneB.Content = (tempArray[0] / 10.0).ToString("N3") + " VDC";

                        BitArray stopEventBitArray_B = new BitArray(new byte[] { buffer[39], buffer[40] });
                        tempArray = new int[1];
                        stopEventBitArray_B.CopyTo(tempArray, 0);
                        lblStopEvent_ZoneB.Content = tempArray[0];

                        BitArray runStatusBitArray_B = new BitArray(new byte[] { buffer[41], buffer[42] });
                        tempArray = new int[1];
                        runStatusBitArray_B.CopyTo(tempArray, 0);
                        lblRunStatus_ZoneB.Content = tempArray[0];

                        BitArray faultStatusBitArray_B = new BitArray(new byte[] { buffer[43], buffer[44] });
                        tempArray = new int[1];
                        faultStatusBitArray_B.CopyTo(tempArray, 0);
                        lblFaultStatus_ZoneB.Content = tempArray[0];

                        BitArray extStatusBitArray_B = new BitArray(new byte[] { buffer[45], buffer[46] });
                        tempArray = new int[1];
                        extStatusBitArray_B.CopyTo(tempArray, 0);
                        lblExtStatusLow_ZoneB.Content = tempArray[0];

                        BitArray protectStatusBitArray_B = new BitArray(new byte[] { buffer[47], buffer[48] });
                        tempArray = new int[1];
                        protectStatusBitArray_B.CopyTo(tempArray, 0);
                        lblProtectStatus_ZoneB.Content = tempArray[0];

                        lblSSCSpeedAdj_ZoneB.Content = ((buffer[52] >> 4) & 0x0f);

                        // Comparing the masked value to the mask itself, for example (b & 0x02) ==
                        // 2, is the same as testing that the bit is set. Byte 51 is zone A and
                        // byte 52 is zone B.
                        lblZCSSlug_ZoneA.Content = (buffer[51] & (0x01)) == 1 ? "ACTIVE" : "OFF";
                        lblZCSServo_ZoneA.Content = (buffer[51] & (0x02)) == 2 ? "ACTIVE" : "OFF";
                        lblZCSSlug_ZoneB.Content = (buffer[52] & (0x01)) == 1 ? "ACTIVE" : "OFF";
                        lblZCSServo_ZoneB.Content = (buffer[52] & (0x02)) == 2 ? "ACTIVE" : "OFF";

                        // Byte 49 is zone A and byte 50 is zone B. Bit 0x01 is speed, 0x02 stall
                        // and 0x04 temperature, each shown as red FAULT or green GOOD.
                        lblActuatorSpeed_ZoneA.Content = (buffer[49] & (0x01)) == 1 ? "FAULT" : "GOOD";
                        lblActuatorSpeed_ZoneA.Foreground = (buffer[49] & (0x01)) == 1 ? new SolidColorBrush(Colors.Red) : new SolidColorBrush(Colors.Green);
                        lblActuatorStall_ZoneA.Content = (buffer[49] & (0x02)) == 2 ? "FAULT" : "GOOD";
                        lblActuatorStall_ZoneA.Foreground = (buffer[49] & (0x02)) == 2 ? new SolidColorBrush(Colors.Red) : new SolidColorBrush(Colors.Green);
                        lblActuatorTemp_ZoneA.Content = (buffer[49] & (0x04)) == 4 ? "FAULT" : "GOOD";
                        lblActuatorTemp_ZoneA.Foreground = (buffer[49] & (0x04)) == 4 ? new SolidColorBrush(Colors.Red) : new SolidColorBrush(Colors.Green);

                        lblActuatorSpeed_ZoneB.Content = (buffer[50] & (0x01)) == 1 ? "FAULT" : "GOOD";
                        lblActuatorSpeed_ZoneB.Foreground = (buffer[50] & (0x01)) == 1 ? new SolidColorBrush(Colors.Red) : new SolidColorBrush(Colors.Green);
                        lblActuatorStall_ZoneB.Content = (buffer[50] & (0x02)) == 2 ? "FAULT" : "GOOD";
                        lblActuatorStall_ZoneB.Foreground = (buffer[50] & (0x02)) == 2 ? new SolidColorBrush(Colors.Red) : new SolidColorBrush(Colors.Green);
                        lblActuatorTemp_ZoneB.Content = (buffer[50] & (0x04)) == 4 ? "FAULT" : "GOOD";
                        lblActuatorTemp_ZoneB.Foreground = (buffer[50] & (0x04)) == 4 ? new SolidColorBrush(Colors.Red) : new SolidColorBrush(Colors.Green);
                    }
                }
                
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ZoneStatusMonitorDZCScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Fills zone A's three label groups from deviceStatus bytes 6, 7 and 8, in that order.
        /// </summary>
        private void ZoneAInformation()
        {
            ZoneAControlSignalInfo();
            ZoneAZPASignalsInfo();
            ZoneAFaultStatusInfo();
        }
        /// <summary>
        /// Zone B's counterpart, using bytes 9, 10 and 11 with the same bit meanings.
        /// </summary>
        private void ZoneBInformation()
        {
            ZoneBControlSignalInfo();
            ZoneBZPASignalsInfo();
            ZoneBFaultStatusInfo();
        }

        /// <summary>
        /// Maps byte 4 to cells A_5, A_4, A_3 and A_2, two bits per cell. Bits 0x01, 0x04, 0x10 and
        /// 0x40 show the boxes, and 0x02, 0x08, 0x20 and 0x80 colour the cells red, otherwise gray.
        /// Example: byte 4 = 0x06 makes A_5 red with its box hidden, and shows A_4's box on a gray
        /// cell.
        /// </summary>
        private void UpStreamInfo()
        {
            // Convert.ToBoolean on the masked integer is true for any nonzero result, which means
            // the bit is set.
            if (Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x02))
            {
                zoneColorA_5.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                zoneColorA_5.Background = new SolidColorBrush(Colors.Gray);
            }

            // The lower bit of each pair controls the box.
            if(Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x01))
            {
                boxA_5.Visibility = Visibility.Visible;
            }
            else
            {
                boxA_5.Visibility = Visibility.Collapsed;
            }


            if(Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x08))
            {
                zoneColorA_4.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                zoneColorA_4.Background = new SolidColorBrush(Colors.Gray);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x04))
            {
                boxA_4.Visibility = Visibility.Visible;
            }
            else
            {
                boxA_4.Visibility = Visibility.Collapsed;
            }


            if(Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x20))
            {
                zoneColorA_3.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                zoneColorA_3.Background = new SolidColorBrush(Colors.Gray);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x10))
            {
                boxA_3.Visibility = Visibility.Visible;
            }
            else
            {
                boxA_3.Visibility = Visibility.Collapsed;
            }


            if(Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x80))
            {
                zoneColorA_2.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                zoneColorA_2.Background = new SolidColorBrush(Colors.Gray);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[4] & 0x40))
            {
                boxA_2.Visibility = Visibility.Visible;
            }
            else
            {
                boxA_2.Visibility = Visibility.Collapsed;
            }
        }
        /// <summary>
        /// Maps byte 5 to cells B2 to B5 with the same two-bits-per-cell layout as UpStreamInfo:
        /// 0x01 and 0x02 for B2, up to 0x40 and 0x80 for B5.
        /// </summary>
        private void DownStreamInfo()
        {
            // In each pair, the lower bit shows or hides the box and the higher bit turns the cell
            // red or gray.
            if(Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x01))
            {
                boxB2.Visibility = Visibility.Visible;
            }
            else
            {
                boxB2.Visibility = Visibility.Collapsed;
            }


            if(Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x02))
            {
                zoneColorB2.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                zoneColorB2.Background = new SolidColorBrush(Colors.Gray);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x04))
            {
                boxB3.Visibility = Visibility.Visible;
            }
            else
            {
                boxB3.Visibility = Visibility.Collapsed;
            }


            if(Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x08))
            {
                zoneColorB3.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                zoneColorB3.Background = new SolidColorBrush(Colors.Gray);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x10))
            {
                boxB4.Visibility = Visibility.Visible;
            }
            else
            {
                boxB4.Visibility = Visibility.Collapsed;
            }


            if(Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x20))
            {
                zoneColorB4.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                zoneColorB4.Background = new SolidColorBrush(Colors.Gray);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x40))
            {
                boxB5.Visibility = Visibility.Visible;
            }
            else
            {
                boxB5.Visibility = Visibility.Collapsed;
            }


            if(Convert.ToBoolean(MainWindow.deviceStatus[5] & 0x80))
            {
                zoneColorB5.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                zoneColorB5.Background = new SolidColorBrush(Colors.Gray);
            }

        }

        /// <summary>
        /// Reads byte 6 one bit per label, from bit 0x01 to bit 0x80, and shows one of two fixed
        /// words for each. A clear bit gives the second word, for example DISABLED, SINGULATE or
        /// FORWARD.
        /// </summary>
        private void ZoneAControlSignalInfo()
        {
            // Bit 0x01 set means ENABLED.
            if(Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x01))
            {
                lblZoneEnabled_ZoneA.Content = "ENABLED";
            }
            else
            {
                lblZoneEnabled_ZoneA.Content = "DISABLED";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x02))
            {
                lblSlugMode_ZoneA.Content = "SLUG";
            }
            else
            {
                lblSlugMode_ZoneA.Content = "SINGULATE";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x04))
            {
                lblZoneStop_ZoneA.Content = "ACTIVE";
            }
            else
            {
                lblZoneStop_ZoneA.Content = "OFF";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x08))
            {
                lblZoneKill_ZoneA.Content = "ACTIVE";
            }
            else
            {
                lblZoneKill_ZoneA.Content = "OFF";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x10))
            {
                lblFwdRev_ZoneA.Content = "REVERSE";
            }
            else
            {
                lblFwdRev_ZoneA.Content = "FORWARD";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x20))
            {
                lblTransducerChB_ZoneA.Content = "ACTIVE";
            }
            else
            {
                lblTransducerChB_ZoneA.Content = "OFF";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x40))
            {
                lblLogicBlock_ZoneA.Content = "ACTIVE";
            }
            else
            {
                lblLogicBlock_ZoneA.Content = "OFF";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[6] & 0x80))
            {
                lblWakeUp_ZoneA.Content = "ACTIVE";
            }
            else
            {
                lblWakeUp_ZoneA.Content = "OFF";
            }
        }
        /// <summary>
        /// Reads byte 7. Besides the labels, bit 0x01 shows zone A's box and bit 0x02 turns zone
        /// A's own cell red, so the strip's centre cell follows the same bits as these labels.
        /// </summary>
        private void ZoneAZPASignalsInfo()
        {
            // A set bit 0x01 gives BLOCKED and shows box A. A clear bit gives CLEAR and hides it.
            if(Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x01))
            {
                lblZoneFull_ZoneA.Content = "BLOCKED";
                boxA.Visibility = Visibility.Visible;

            }
            else
            {
                lblZoneFull_ZoneA.Content = "CLEAR";
                boxA.Visibility = Visibility.Collapsed;

            }

            // The run bit is what colours cell A: red while RUNNING, gray while STOPPED.
            if(Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x02))
            {
                lblZoneRun_ZoneA.Content = "RUNNING";
                zoneColorA.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblZoneRun_ZoneA.Content = "STOPPED";
                zoneColorA.Background = new SolidColorBrush(Colors.Gray);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x04))
            {
                lblZoneDynamic_ZoneA.Content = "LONG";
            }
            else
            {
                lblZoneDynamic_ZoneA.Content = "SHORT";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x08))
            {
                lblZoneSleep_ZoneA.Content = "SLEEP";
            }
            else
            {
                lblZoneSleep_ZoneA.Content = "WAKE";
            }

            // 0x010 and 0x020 are the same values as 0x10 and 0x20. The leading zero changes
            // nothing.
            if(Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x010))
            {
                lblProductFlow_ZoneA.Content = "INVERTED";
            }
            else
            {
                lblProductFlow_ZoneA.Content = "NORMAL";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x020))
            {
                lblInfeedZone_ZoneA.Content = "TRUE";
            }
            else
            {
                lblInfeedZone_ZoneA.Content = "FALSE";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[7] & 0x40))
            {
                lblDischargeZone_ZoneA.Content = "TRUE";
            }
            else
            {
                lblDischargeZone_ZoneA.Content = "FALSE";
            }


        }
        /// <summary>
        /// Reads byte 8, where each of the eight bits is one fault. A set bit shows a red FAULT and
        /// a clear bit a green GOOD, and both the text and the colour are rewritten on every call.
        /// </summary>
        private void ZoneAFaultStatusInfo()
        {
            // Bit 0x01 is the actuator-open fault.
            if(Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x01))
            {
                lblActuatorOpen_ZoneA.Content = "FAULT";
                lblActuatorOpen_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblActuatorOpen_ZoneA.Content = "GOOD";
                lblActuatorOpen_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x02))
            {
                lblActuatorSCP_ZoneA.Content = "FAULT";
                lblActuatorSCP_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblActuatorSCP_ZoneA.Content = "GOOD";
                lblActuatorSCP_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x04))
            {
                lblZoneJammed_ZoneA.Content = "FAULT";
                lblZoneJammed_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblZoneJammed_ZoneA.Content = "GOOD";
                lblZoneJammed_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x08))
            {
                lblIntActFault_ZoneA.Content = "FAULT";
                lblIntActFault_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblIntActFault_ZoneA.Content = "GOOD";
                lblIntActFault_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x10))
            {
                lblExcessGainChA_ZoneA.Content = "FAULT";
                lblExcessGainChA_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblExcessGainChA_ZoneA.Content = "GOOD";
                lblExcessGainChA_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x20))
            {
                lblExcessGainChB_ZoneA.Content = "FAULT";
                lblExcessGainChB_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblExcessGainChB_ZoneA.Content = "GOOD";
                lblExcessGainChB_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x40))
            {
                lblBrakeOpen_ZoneA.Content = "FAULT";
                lblBrakeOpen_ZoneA.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblBrakeOpen_ZoneA.Content = "GOOD";
                lblBrakeOpen_ZoneA.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[8] & 0x80))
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
        /// Zone B's control signals from byte 9, with the same bit-to-label layout as zone A's byte
        /// 6.
        /// </summary>
        private void ZoneBControlSignalInfo()
        {

            if(Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x01))
            {
                lblZoneEnabled_ZoneB.Content = "ENABLED";
            }
            else
            {
                lblZoneEnabled_ZoneB.Content = "DISABLED";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x02))
            {
                lblSlugMode_ZoneB.Content = "SLUG";
            }
            else
            {
                lblSlugMode_ZoneB.Content = "SINGULATE";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x04))
            {
                lblZoneStop_ZoneB.Content = "ACTIVE";
            }
            else
            {
                lblZoneStop_ZoneB.Content = "OFF";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x08))
            {
                lblZoneKill_ZoneB.Content = "ACTIVE";
            }
            else
            {
                lblZoneKill_ZoneB.Content = "OFF";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x10))
            {
                lblFwdRev_ZoneB.Content = "REVERSE";
            }
            else
            {
                lblFwdRev_ZoneB.Content = "FORWARD";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x20))
            {
                lblTransducerChB_ZoneB.Content = "ACTIVE";
            }
            else
            {
                lblTransducerChB_ZoneB.Content = "OFF";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x40))
            {
                lblLogicBlock_ZoneB.Content = "ACTIVE";
            }
            else
            {
                lblLogicBlock_ZoneB.Content = "OFF";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[9] & 0x80))
            {
                lblWakeUp_ZoneB.Content = "ACTIVE";
            }
            else
            {
                lblWakeUp_ZoneB.Content = "OFF";
            }
        }
        /// <summary>
        /// Zone B's zone signals from byte 10. Bit 0x01 shows box B and bit 0x02 colours cell B,
        /// mirroring zone A's handling of byte 7.
        /// </summary>
        private void ZoneBZPASignalsInfo()
        {
            if(Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x01))
            {
                lblZoneFull_ZoneB.Content = "BLOCKED";
                boxB.Visibility = Visibility.Visible;
            }
            else
            {
                lblZoneFull_ZoneB.Content = "CLEAR";
                boxB.Visibility = Visibility.Collapsed;
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x02))
            {
                lblZoneRun_ZoneB.Content = "RUNNING";
                zoneColorB.Background = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblZoneRun_ZoneB.Content = "STOPPED";
                zoneColorB.Background = new SolidColorBrush(Colors.Gray);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x04))
            {
                lblZoneDynamic_ZoneB.Content = "LONG";
            }
            else
            {
                lblZoneDynamic_ZoneB.Content = "SHORT";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x08))
            {
                lblZoneSleep_ZoneB.Content = "SLEEP";
            }
            else
            {
                lblZoneSleep_ZoneB.Content = "WAKE";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x010))
            {
                lblProductFlow_ZoneB.Content = "INVERTED";
            }
            else
            {
                lblProductFlow_ZoneB.Content = "NORMAL";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x020))
            {
                lblInfeedZone_ZoneB.Content = "TRUE";
            }
            else
            {
                lblInfeedZone_ZoneB.Content = "FALSE";
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[10] & 0x40))
            {
                lblDischargeZone_ZoneB.Content = "TRUE";
            }
            else
            {
                lblDischargeZone_ZoneB.Content = "FALSE";
            }
        }
        /// <summary>
        /// Zone B's fault bits from byte 11, one per label, in the same order as zone A's byte 8.
        /// </summary>
        private void ZoneBFaultStatusInfo()
        {
            if(Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x01))
            {
                lblActuatorOpen_ZoneB.Content = "FAULT";
                lblActuatorOpen_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblActuatorOpen_ZoneB.Content = "GOOD";
                lblActuatorOpen_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x02))
            {
                lblActuatorSCP_ZoneB.Content = "FAULT";
                lblActuatorSCP_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblActuatorSCP_ZoneB.Content = "GOOD";
                lblActuatorSCP_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x04))
            {
                lblZoneJammed_ZoneB.Content = "FAULT";
                lblZoneJammed_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblZoneJammed_ZoneB.Content = "GOOD";
                lblZoneJammed_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x08))
            {
                lblIntActFault_ZoneB.Content = "FAULT";
                lblIntActFault_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblIntActFault_ZoneB.Content = "GOOD";
                lblIntActFault_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x10))
            {
                lblExcessGainChA_ZoneB.Content = "FAULT";
                lblExcessGainChA_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblExcessGainChA_ZoneB.Content = "GOOD";
                lblExcessGainChA_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x20))
            {
                lblExcessGainChB_ZoneB.Content = "FAULT";
                lblExcessGainChB_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblExcessGainChB_ZoneB.Content = "GOOD";
                lblExcessGainChB_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x40))
            {
                lblBrakeOpen_ZoneB.Content = "FAULT";
                lblBrakeOpen_ZoneB.Foreground = new SolidColorBrush(Colors.Red);
            }
            else
            {
                lblBrakeOpen_ZoneB.Content = "GOOD";
                lblBrakeOpen_ZoneB.Foreground = new SolidColorBrush(Colors.Green);
            }

            if(Convert.ToBoolean(MainWindow.deviceStatus[11] & 0x80))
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

    }
}
