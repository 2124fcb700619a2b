/*
 * Lets the user view and set the loading-zone timer, reading it from and writing it to one of
 * several parameter sources: a connected standard controller, a connected dual-zone controller, or
 * their offline counterparts. The constructor fills the timer box from the right source and, if
 * the loaded logic does not fit, hides the editor and shows a warning instead. Cancel puts the
 * stored value back in the box. Next stores a non-zero value in a static field and moves to the
 * second screen, while zero is saved at once. Every handler shows a wait cursor, logs any
 * exception and restores the arrow cursor.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for LoadingZoneFunctionScreen.xaml
    /// </summary>
    public partial class LoadingZoneFunctionScreen : Page
    {
        /// <summary>
        /// Set by the field initializer before the constructor body runs; it is the application's
        /// main window cast to MainWindow and is used only to refresh its frame after a save.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        private static int loadingZoneIndex;
        /// <summary>
        /// Static, so the chosen value outlives this page instance; it is set just before
        /// navigating to LoadingZoneFunctionScreen2.
        /// </summary>
        public static int loadingTimerVal;

        public LoadingZoneFunctionScreen()
        {
            try
            {
                this.InitializeComponent();

                Mouse.OverrideCursor = Cursors.Wait;
                // Starts as true, so every path that does not clear it leaves the timer editable.
                Boolean match = true;

                if (PritaFen.Classes.ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                    {
                        String loadedLogic = MainWindow.controllerInfo.IdentifyCurrentLogic();

                        // On an enhanced controller the screen is blocked when loading-zone logic
                        // is not loaded and more than two special logics already are, e.g.
                        // loadingZoneLoaded false with a count of 3 gives a mismatch. On a
                        // standard controller it is blocked when the current logic is anything
                        // other than "Empty" or "Loading Zone".
                        if (MainWindow.IsEnhanced && !MainWindow.loadingZoneLoaded && MainWindow.loadedSplLogics.Count > 2)
                        {
                            match = false;
                        } else {
                            if (!MainWindow.IsEnhanced && (loadedLogic != "Empty" && loadedLogic != "Loading Zone"))
                            {
                                match = false;
                            }
                        }
                        // The stored value is shown even when the check above fails; the box is
                        // then disabled and hidden below.
                        this.loadingTimer.timerValue.Text = MainWindow.MyZoneController.G3Parameters.LoadingTimer.ToString();
                    } else {
                        // Dual-zone controllers skip the logic check entirely and read the timer
                        // from their module parameter object.
                        match = true;
                        this.loadingTimer.timerValue.Text = MainWindow.dualZoneController.Module_Parameter_Object.Loading_Zone_Timer.ToString();
                    }
                }
                else
                {
                    // Selections 3 and 4 read from the dual-zone offline parameters and are never
                    // blocked; other selections use the offline standard controller rules below.
                    if (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                    {
                        match = true;
                        this.loadingTimer.timerValue.Text = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Loading_Zone_Timer.ToString();
                    } else {
                        String loadedLogic = MainWindow.controllerInfo.IdentifyCurrentLogic();
                        // Selection 2 applies the enhanced rule and selection 1 the standard rule,
                        // mirroring the connected checks above; any other selection leaves match
                        // true.
                        if (MainWindow.offlineControllerSelected == 2 && !MainWindow.loadingZoneLoaded && MainWindow.loadedSplLogics.Count > 2)
                        {
                            match = false;
                        } else if (MainWindow.offlineControllerSelected == 1 && (loadedLogic != "Empty" && loadedLogic != "Loading Zone"))
                        {
                            match = false;
                            }
                        this.loadingTimer.timerValue.Text = MainWindow.OfflineController.G3Parameters.LoadingTimer.ToString();
                    }
                }

                if (!match)
                {
                    this.loadingTimer.IsEnabled = false;
                    this.loadingTimer.timerValue.IsEnabled = false;
                    // The enhanced warning is shown for a connected enhanced controller or offline
                    // selection 2; every other blocked case, such as offline selection 1, gets the
                    // standard warning.
                    if ((MainWindow.IsEnhanced && PritaFen.Classes.ZoneController.ControllerConnected) || !PritaFen.Classes.ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 2)
                    {
                        this.warningStandardText.Visibility = Visibility.Hidden;
                        this.warningEnhancedText.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        this.warningEnhancedText.Visibility = Visibility.Hidden;
                        this.warningStandardText.Visibility = Visibility.Visible;
                    }
                    this.warning.Visibility = Visibility.Visible;
                    this.loadingTimer.Visibility = Visibility.Hidden;
                    // Next and Cancel are disabled along with the hidden timer, so nothing can be
                    // saved while the logic does not fit.
                    this.Next.IsEnabled = false;
                    this.Cancel.IsEnabled = false;
                    this.starLbl.Visibility = Visibility.Hidden;
                    this.discalimerLbl.Visibility = Visibility.Hidden;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadingZoneFunctionScreen", " ",
                    ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Runs on success and on a logged exception alike, so the wait cursor set above is
                // always cleared.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Disabled during the reset to block repeat clicks; the finally block turns it
                // back on.
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;

                if (PritaFen.Classes.ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                    {
                        this.loadingTimer.timerValue.Text = MainWindow.MyZoneController.G3Parameters.LoadingTimer.ToString();
                        // Only the connected standard controller path also copies the stored value
                        // into the edit copy, discarding any pending change there; the other paths
                        // reset the text box alone.
                        MainWindow.EditController.G3Parameters.LoadingTimer = MainWindow.MyZoneController.G3Parameters.LoadingTimer;
                    }
                    else
                        this.loadingTimer.timerValue.Text = MainWindow.dualZoneController.Module_Parameter_Object.Loading_Zone_Timer.ToString();
                }
                else
                {
                    if (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                        this.loadingTimer.timerValue.Text = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Loading_Zone_Timer.ToString();
                    else
                    {
                        this.loadingTimer.timerValue.Text = MainWindow.OfflineController.G3Parameters.LoadingTimer.ToString();
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - LoadingZoneFunctionScreen", " ",
                    ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Next_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Next.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;

                // An empty box gets an error toast instead; non-numeric text makes Convert.ToInt32
                // throw, which is caught and logged below.
                if (!String.IsNullOrEmpty(this.loadingTimer.timerValue.Text))
                {
                    int newLoadingTimer = Convert.ToInt32(loadingTimer.timerValue.Text);
                    if (PritaFen.Classes.ZoneController.ControllerConnected)
                    {
                        if (!MainWindow.controllerIsDZC)
                        {
                            // A non-zero value needs the second screen to finish configuration,
                            // while zero is written straight away from here.
                            if (newLoadingTimer != 0)
                            {
                                LoadingZoneFunctionScreen.loadingTimerVal = newLoadingTimer;
                                this.NavigationService.Navigate(new LoadingZoneFunctionScreen2());
                            }
                            else
                            {
                                // The write happens only when the value differs from what the
                                // controller holds, e.g. stored 5 and new 0 writes, stored 0 and
                                // new 0 only warns.
                                if (MainWindow.MyZoneController.G3Parameters.LoadingTimer != newLoadingTimer)
                                {
                                    // The zone index comes from the static field, and the
                                    // four-element array of zeros is passed with the zero timer.
                                    if (MainWindow.writeToController.WriteLoadingZoneFunction(LoadingZoneFunctionScreen.loadingZoneIndex,
                                        newLoadingTimer, new double[] { 0, 0, 0, 0 }))
                                    {
                                        // After a successful zero write the loading-zone logic
                                        // flag is cleared, which feeds the enhanced check in the
                                        // constructor.
                                        MainWindow.loadingZoneLoaded = false;
                                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                    }
                                    else
                                    {
                                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                                    }
                                }
                                else
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                                }
                                // Refreshes after success, failure and the unchanged warning
                                // alike, so the page reloads from the stored values.
                                this.mainWindow.UserControlFrame.Refresh();
                            }
                        } else
                        {
                            if (newLoadingTimer != 0)
                            {
                                LoadingZoneFunctionScreen.loadingTimerVal = newLoadingTimer;
                                this.NavigationService.Navigate(new LoadingZoneFunctionScreen2());
                            }
                            else
                            {
                                if (MainWindow.dualZoneController.Module_Parameter_Object.Loading_Zone_Timer != newLoadingTimer)
                                {
                                    // The mask keeps only the low six bits; since this branch only
                                    // runs for zero, the stored byte is 0.
                                    byte saveNLT = (byte)(newLoadingTimer & 0x3f);
                                    MainWindow.dualZoneController.Module_Parameter_Object.Loading_Zone_Timer = saveNLT;
                                    // The travel-zone timer is cleared in the same parameter
                                    // object before the whole object is written to the zone.
                                    MainWindow.dualZoneController.Module_Parameter_Object.Travel_Zone_Timer = 0x00;
                                    if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                                        ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                                    {
                                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                    }
                                    else
                                    {
                                        System.Threading.Thread.Sleep(0);
                                        // On a failed write the parameters are read back into the
                                        // same object by reference, replacing the values changed
                                        // above with what the zone actually holds.
                                        MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                                            ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                                    }
                                    // In this dual-zone path the refresh only happens when a write
                                    // was attempted; the unchanged case just shows the warning.
                                    this.mainWindow.UserControlFrame.Refresh();
                                }
                                else
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                                }
                            }
                        }
                    } else
                    {
                        // Offline selections other than 3 and 4 use the standard controller
                        // parameters; 3 and 4 use the dual-zone offline object.
                        if (MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)
                        {
                            if (newLoadingTimer != 0)
                            {
                                LoadingZoneFunctionScreen.loadingTimerVal = newLoadingTimer;
                                this.NavigationService.Navigate(new LoadingZoneFunctionScreen2());
                            }
                            else
                            {
                                // The offline value is updated before the write call and is not
                                // compared with the old value first, so zero is saved even when
                                // unchanged.
                                MainWindow.OfflineController.G3Parameters.LoadingTimer = newLoadingTimer;
                                if (MainWindow.writeToController.WriteLoadingZoneFunction(LoadingZoneFunctionScreen.loadingZoneIndex,
                                    newLoadingTimer, new double[] { 0, 0, 0, 0 }))
                                {
                                    MainWindow.loadingZoneLoaded = false;
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                                    this.mainWindow.UserControlFrame.Refresh();
                                }
                                else
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowError("OFFLINE: Configuration save failed");
                                    this.mainWindow.UserControlFrame.Refresh();
                                }
                            }
                        } else
                        {
                            if (newLoadingTimer != 0)
                            {
                                LoadingZoneFunctionScreen.loadingTimerVal = newLoadingTimer;
                                this.NavigationService.Navigate(new LoadingZoneFunctionScreen2());
                            }
                            else
                            {
                                // As in the connected dual-zone path, zero masks to a zero byte
                                // and the travel-zone timer is cleared.
                                byte saveNLT = (byte)(newLoadingTimer & 0x3f);
                                MainWindow.dualZoneController.Offline_Module_Parameter_Object.Loading_Zone_Timer = saveNLT;
                                MainWindow.dualZoneController.Offline_Module_Parameter_Object.Travel_Zone_Timer = 0x00;
                                // This path reports success after updating only the offline object
                                // in memory; no write call is made.
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                                this.mainWindow.UserControlFrame.Refresh();
                            }
                        }
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("No time was selected, please select a time value");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Next_Click - LoadingZoneFunctionScreen", " ",
                    ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Re-enabled in finally so a failed parse or save does not leave the button dead.
                this.Next.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
  }
}
