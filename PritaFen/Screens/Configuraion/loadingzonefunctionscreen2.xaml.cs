/*
 * Second step of configuring a loading zone. It collects the shortest load and, unless they are
 * hidden, the zone length and conveyor speed, checks them, turns them into a load transfer timer
 * and saves that timer together with the loading timer taken from
 * LoadingZoneFunctionScreen.loadingTimerVal. The constructor decides from the connection state and
 * controller type whether the conveyor fields are hidden. The static conveyorInfoHidden flag it
 * leaves behind tells Save_Click whether to read zone length and speed from the text boxes or from
 * the dual zone controller's online or offline parameter object. Save_Click then either writes
 * through writeToController.WriteLoadingZoneFunction or stores the timers in that parameter
 * object, and refreshes the main frame.
 */
using PritaFen.Classes;
using System;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for LoadingZoneFunctionScreen2.xaml
    /// </summary>
    public partial class LoadingZoneFunctionScreen2 : Page
    {
        /// <summary>
        /// Indicates whether conveyor information label is hidden or not
        /// </summary>
        static Boolean conveyorInfoHidden = false;
        
        /// <summary>
        /// The application's main window cast to MainWindow; it is only used to refresh its
        /// UserControlFrame after a save, while all other shared state is reached through static
        /// MainWindow members.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        
        /// <summary>
        /// Constructor called
        /// </summary>
        public LoadingZoneFunctionScreen2()
        {
            try
            {
                InitializeComponent();
                // The flag is static and so survives from earlier instances; resetting it here
                // keeps a previous hidden-mode page from hiding the fields on this one.
                conveyorInfoHidden = false;
                // Hidden mode is chosen for a connected controller flagged controllerIsDZC, or,
                // with no controller connected, when offlineControllerSelected is 3 or 4; the same
                // two offline values steer Save_Click into its dual zone branch.
                if ((ZoneController.ControllerConnected && MainWindow.controllerIsDZC) || (!ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4))) //if controller is DZC type
                {
                    HideConveyorInfo();
                }
            }
            catch (Exception expn)
            {
                // Any exception, including one from InitializeComponent, is only logged with the
                // screen name and time and is not rethrown.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadingZoneFunctionScreen2", " ", expn.Message, System.DateTime.Now.ToString());
            }
        }
        
        /// <summary>
        /// Called when conveyor information is hidden from the user
        /// </summary>
        void HideConveyorInfo()
        {
            // Collapsed rather than Hidden, so the removed rows take no layout space and only the
            // load information remains.
            lblconveyorInfo.Visibility = Visibility.Collapsed;
            lblzoneLength.Visibility = Visibility.Collapsed;
            zoneLength.Visibility = Visibility.Collapsed;
            lblconveyorSpeed.Visibility = Visibility.Collapsed;
            conveyorSpeed.Visibility = Visibility.Collapsed;
            lblloadInfo.Content = "Loading Zone Step 2: Load Information";
            // Save_Click reads this to skip the hidden text boxes and use the controller's stored
            // zone length and speed instead.
            conveyorInfoHidden = true;
        }
        
        /// <summary>
        /// Called when Save button is clicked
        /// Performs actual logic 
        /// </summary>
        void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The wait cursor and disabled button last for the whole save, including a
                // blocking controller write; the finally block undoes both on every path.
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                // In hidden mode only shortestLoad is required; otherwise all three boxes must be
                // filled. An empty box stops the save with a warning before any conversion runs.
                if ((conveyorInfoHidden && string.IsNullOrEmpty(shortestLoad.Text)) || 
                (!conveyorInfoHidden && (string.IsNullOrEmpty(zoneLength.Text) || string.IsNullOrEmpty(conveyorSpeed.Text) || string.IsNullOrEmpty(shortestLoad.Text))))
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("All the fields are required");
                }
                else
                {
                    // exitSave collects every failed check instead of returning at the first one,
                    // so several warnings can appear for one click; nothing is computed or written
                    // if any check set it.
                    Boolean exitSave = false;
                    if (conveyorInfoHidden)
                    {
                        if (ZoneController.ControllerConnected)
                        {
                            // Speed is read from the live module parameters when connected and
                            // from the offline copy otherwise; zero is rejected because
                            // Rotation_Per_Min below is divided into the remaining length.
                            if (MainWindow.dualZoneController.Module_Parameter_Object.Conveyor_Speed == 0)
                            {
                                exitSave = true;
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Conveyor speed must be greater than zero(0). Please navigate to DZC Settings -> Conveyor Speed to configure.");
                            }
                        }
                        else
                        {
                            if (MainWindow.dualZoneController.Offline_Module_Parameter_Object.Conveyor_Speed == 0)
                            {
                                exitSave = true;
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Conveyor speed must be greater than zero(0). Please navigate to DZC Settings -> Conveyor Speed to configure.");
                            }
                        }

                        if (ZoneController.ControllerConnected)
                        {
                            if (MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length < Convert.ToDouble(shortestLoad.Text))
                            {
                                exitSave = true;
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Zone length must be greater than the shortest load. Please navigate to DZC Settings -> Zone Length to configure."); 
                            }
                        }
                        else
                        {
                            if (MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Length < Convert.ToDouble(shortestLoad.Text))
                            {
                                exitSave = true;
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Zone length must be greater than the shortest load. Please navigate to DZC Settings -> Zone Length to configure.");
                            }
                        }
                    }
                    else
                    {
                        // Visible mode checks the typed speed instead of the controller's stored
                        // value.
                        if (Convert.ToDouble(conveyorSpeed.Text) == 0)
                        {
                            exitSave = true;
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Conveyor speed must be greater than zero(0).");
                        }
                    }

                    if (!conveyorInfoHidden)
                    {
                        // Same rule as in hidden mode but with the typed zone length; equal values
                        // pass.
                        if (Convert.ToDouble(zoneLength.Text) < Convert.ToDouble(shortestLoad.Text))
                        {
                            exitSave = true;
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Zone length must be greater than the shortest load."); 
                        }
                    }

                    if (!exitSave)
                    {
                        // Index 0 receives the transfer timer, index 1 the loading timer later in
                        // the G3 branch, and indexes 2 and 3 stay zero.
                        double Rotation_Per_Min;
                        double Load_Transfer_Time = 0;
                        double[] loadingZoneTimerValues = new double[4] { 0, 0, 0, 0}; //default values

                        if (conveyorInfoHidden)
                        {
                            if (ZoneController.ControllerConnected)
                            {
                                // Speed divided by 5 gives Rotation_Per_Min, the remaining length
                                // divided by it plus 2 gives Load_Transfer_Time, and that times
                                // 200 gives the timer. For example speed 100, zone length 30 and
                                // shortest load 10 give 20, then (30 - 10) / 20 + 2 = 3, then 3 *
                                // 200 = 600.
                                Rotation_Per_Min = Convert.ToDouble(MainWindow.dualZoneController.Module_Parameter_Object.Conveyor_Speed) / 5;
                                Load_Transfer_Time = ((Convert.ToDouble(MainWindow.dualZoneController.Module_Parameter_Object.Zone_Length) - Convert.ToDouble(shortestLoad.Text)) / Rotation_Per_Min) + 2;
                                loadingZoneTimerValues[0] = Load_Transfer_Time * 200;
                                loadingZoneTimerValues[2] = 0;
                                loadingZoneTimerValues[3] = 0;
                            }
                            else
                            {
                                // Same formula as above, fed from the offline parameter copy.
                                Rotation_Per_Min = Convert.ToDouble(MainWindow.dualZoneController.Offline_Module_Parameter_Object.Conveyor_Speed) / 5;
                                Load_Transfer_Time = ((Convert.ToDouble(MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Length) - Convert.ToDouble(shortestLoad.Text)) / Rotation_Per_Min) + 2;
                                loadingZoneTimerValues[0] = Load_Transfer_Time * 200;
                                loadingZoneTimerValues[2] = 0;
                                loadingZoneTimerValues[3] = 0;
                            }
                        }
                        else
                        {
                            // Same formula again, fed from the typed zone length and speed.
                            Rotation_Per_Min = Convert.ToDouble(conveyorSpeed.Text) / 5;
                            Load_Transfer_Time = ((Convert.ToDouble(zoneLength.Text) - Convert.ToDouble(shortestLoad.Text)) / Rotation_Per_Min) + 2;
                            loadingZoneTimerValues[0] = Load_Transfer_Time * 200;
                            loadingZoneTimerValues[2] = 0;
                            loadingZoneTimerValues[3] = 0;

                        }

                        // The branch marked G3 is taken for a connected controller that is neither
                        // DZC nor BLDC, or offline when offlineControllerSelected is neither 3 nor
                        // 4; a connected BLDC controller therefore also goes to the else branch.
                        if ((ZoneController.ControllerConnected && !MainWindow.controllerIsDZC && !MainWindow.controllerIsBLDC) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)) //if controller is G3
                        {
                            // Both flags decide below whether usedLocations grows;
                            // loadingZoneWasLoaded is captured before loadingZoneLoaded may be
                            // cleared.
                            bool loadingZonelistAlreadyAdded = false;
                            bool loadingZoneWasLoaded = MainWindow.loadingZoneLoaded;
                            if (MainWindow.IsEnhanced)
                            {
                                // In enhanced mode the selected special logic items are scanned
                                // for an entry containing "Loading Zone", and loadingZoneLoaded is
                                // cleared only when one is found.
                                foreach (var selectedItems in SpecialLogicFunctionEnhancedScreen.selectedListBox.Items)
                                {
                                    if ((selectedItems as String).Contains("Loading Zone"))
                                    {
                                        loadingZonelistAlreadyAdded = true;
                                        break;
                                    }
                                }
                                if (loadingZonelistAlreadyAdded)
                                    MainWindow.loadingZoneLoaded = false;
                            }
                            else
                            {
                                // Outside enhanced mode the flag is always cleared and set back
                                // only by a successful write.
                                MainWindow.loadingZoneLoaded = false;
                            }

                            if (ZoneController.ControllerConnected)
                            {
                                // Convert.ToInt32 rounds to the nearest integer before the
                                // comparison, so 20000.4 passes and stores 20000, while 20001 is
                                // capped at 20000 with a warning.
                                if (Convert.ToInt32(loadingZoneTimerValues[0]) > 20000)
                                {
                                    loadingZoneTimerValues[0] = 20000;
                                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer value cannot be greater than 100,000 ms");
                                    MainWindow.EditController.G3Parameters.Timer[0] = 20000;
                                }
                                else
                                {
                                    MainWindow.EditController.G3Parameters.Timer[0] = Convert.ToInt32(loadingZoneTimerValues[0]);
                                }

                                // LoadingTimer is replaced first and index 1 is read from the new
                                // value.
                                MainWindow.EditController.G3Parameters.LoadingTimer = LoadingZoneFunctionScreen.loadingTimerVal;
                                // Index 1 is the loading timer scaled by the same factor of 200 as
                                // index 0.
                                loadingZoneTimerValues[1] = MainWindow.EditController.G3Parameters.LoadingTimer * 200;
                                // The count of loaded special logics is passed with the loading
                                // timer and the four timer values; the boolean result decides the
                                // toast and the flags.
                                if (MainWindow.writeToController.WriteLoadingZoneFunction(MainWindow.loadedSplLogics.Count, MainWindow.EditController.G3Parameters.LoadingTimer, loadingZoneTimerValues))
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                    MainWindow.loadingZoneLoaded = true;
                                    // Two locations are added only the first time a loading zone
                                    // is saved, so re-saving a zone already listed or loaded does
                                    // not count it again.
                                    if (!loadingZonelistAlreadyAdded && !loadingZoneWasLoaded)
                                        SpecialLogicFunctionEnhancedScreen.usedLocations += 2;
                                }
                                else
                                {
                                    // On failure loadingZoneLoaded keeps the value set above,
                                    // which is false whenever it was cleared.
                                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                                }
                            }
                            else
                            {
                                // Offline, the loading timer is set before index 1 is derived from
                                // it, and both timer slots are stored in the offline parameters
                                // before the write call.
                                MainWindow.OfflineController.G3Parameters.LoadingTimer = LoadingZoneFunctionScreen.loadingTimerVal;
                                loadingZoneTimerValues[1] = MainWindow.OfflineController.G3Parameters.LoadingTimer * 200;
                                if (Convert.ToInt32(loadingZoneTimerValues[0]) > 20000)
                                {
                                    loadingZoneTimerValues[0] = 20000;
                                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Rounded the timer value to 100,000 milliseconds");
                                    MainWindow.OfflineController.G3Parameters.Timer[0] = 20000;
                                }
                                else
                                {
                                    MainWindow.OfflineController.G3Parameters.Timer[0] = Convert.ToInt32(loadingZoneTimerValues[0]);
                                }
                                MainWindow.OfflineController.G3Parameters.Timer[1] = Convert.ToInt32(loadingZoneTimerValues[1]);
                                // Same location counting as the connected path; only a true result
                                // sets loadingZoneLoaded.
                                if (MainWindow.writeToController.WriteLoadingZoneFunction(MainWindow.loadedSplLogics.Count, MainWindow.OfflineController.G3Parameters.LoadingTimer, loadingZoneTimerValues))
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                                    MainWindow.loadingZoneLoaded = true;
                                    if (!loadingZonelistAlreadyAdded && !loadingZoneWasLoaded)
                                        SpecialLogicFunctionEnhancedScreen.usedLocations += 2;
                                }
                            }

                            // Frame.Refresh reloads the content currently shown in the main
                            // window's frame.
                            mainWindow.UserControlFrame.Refresh();
                        }
                        else //if controller is DZC
                        {
                            // The dual zone path caps at 32000 instead of 20000; when the cap
                            // applies only the warning is shown, and neither parameter object nor
                            // the frame is updated on that click.
                            if (Convert.ToInt32(loadingZoneTimerValues[0]) > 32000)
                            {
                                loadingZoneTimerValues[0] = 32000;
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer value cannot be greater than 32,000 ms");
                            }
                            else
                            {
                                if (ZoneController.ControllerConnected)
                                {
                                    // The (byte) cast narrows loadingTimerVal to the one-byte
                                    // field, and Convert.ToUInt16 rounds the transfer timer, which
                                    // the check above keeps at 32000 or below.
                                    MainWindow.dualZoneController.Module_Parameter_Object.Loading_Zone_Timer = (byte)LoadingZoneFunctionScreen.loadingTimerVal;
                                    MainWindow.dualZoneController.Module_Parameter_Object.Travel_Zone_Timer = Convert.ToUInt16(loadingZoneTimerValues[0]);

                                    // The whole parameter object is written to the connected zone,
                                    // which is identified by channel, zone address and DZC id.
                                    if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                                    {
                                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                    }
                                    else //writing failed
                                    {
                                        // After a failed write, the object already holds the new
                                        // timers, so it is read back from the zone to match the
                                        // device again; Sleep(0) only yields the thread before
                                        // that read.
                                        System.Threading.Thread.Sleep(0);
                                        MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                                    }
                                }
                                else
                                {
                                    // Offline nothing is sent; the values stay in the offline
                                    // parameter object and success is reported at once.
                                    MainWindow.dualZoneController.Offline_Module_Parameter_Object.Loading_Zone_Timer = (byte)LoadingZoneFunctionScreen.loadingTimerVal;
                                    MainWindow.dualZoneController.Offline_Module_Parameter_Object.Travel_Zone_Timer = Convert.ToUInt16(loadingZoneTimerValues[0]);
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                                }

                                mainWindow.UserControlFrame.Refresh();
                            }
                        }
                    }
                }
            }
            catch (Exception expn)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - LoadingZoneFunctionScreen2", " ", expn.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                // Runs after validation warnings, saves and exceptions alike, so the button and
                // cursor are restored in every case.
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        
        /// <summary>
        /// Called when Back button is clicked
        /// Navigates to previous screen
        /// </summary>
        void Back_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // A new instance of the first step is created rather than going back through the
                // navigation journal.
                NavigationService.Navigate(new LoadingZoneFunctionScreen());
            }
            catch (Exception expn)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Back_Click - LoadingZoneFunctionScreen2", " ", expn.Message, System.DateTime.Now.ToString());
            }
        }
        
        /// <summary>
        /// Called when input in textbox changes
        /// Valid input is numbers between 0 and 9
        /// </summary>
        void Textbox_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                // The pattern matches any run of non-digits, and setting Handled blocks that
                // input, so typed decimal points and minus signs never reach the box.
                Regex regex = new Regex("[^0-9]+");
                e.Handled = regex.IsMatch(e.Text);
            }
            catch (Exception expn)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Textbox_PreviewTextInput - LoadingZoneFunctionScreen2", " ", expn.Message, System.DateTime.Now.ToString());
            }
        }
    }
}
