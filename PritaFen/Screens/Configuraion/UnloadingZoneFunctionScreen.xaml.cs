/*
 * Shows and edits the unloading timer of the zone controller, on one of two parameter models. One
 * model is a G3-style integer UnloadingTimer. The other is the dual-zone controller's byte
 * Transport_Delay_Timer. The model is chosen from whether a controller is connected and, if so,
 * whether it is a DZC; offline, the choice rests on offlineControllerSelected. The constructor and
 * Cancel load the stored value into the timer text box, and Save writes the text back to the
 * device or to the offline object, then refreshes the frame.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using PritaFen.Classes;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for UnloadingZoneFunctionScreen.xaml
    /// </summary>
    public partial class UnloadingZoneFunctionScreen : Page
    {
        /// <summary>
        /// This instance is used only to refresh UserControlFrame after a save; every other
        /// MainWindow member here is reached statically.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Holds the dual-zone byte timer widened to int before it is shown.
        /// </summary>
        int unloadingZoneTimer;
        #region Constructor
        public UnloadingZoneFunctionScreen()
        {
            try
            {
                InitializeComponent();
                
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;

                // Takes the G3 branch when connected to a non-DZC controller, or when offline with
                // a selection other than 3 or 4; for example, offline with selection 4 falls to
                // the dual-zone branch.
                if ((ZoneController.ControllerConnected && (!MainWindow.controllerIsDZC)) ||
                    (!ZoneController.ControllerConnected && ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))))
                {
                    if (ZoneController.ControllerConnected)
                        unloadingTimer.timerValue.Text = MainWindow.MyZoneController.G3Parameters.UnloadingTimer.ToString();
                    else
                        unloadingTimer.timerValue.Text = MainWindow.OfflineController.G3Parameters.UnloadingTimer.ToString();
                }
                else
                {
                    if (ZoneController.ControllerConnected)
                        unloadingZoneTimer = MainWindow.dualZoneController.Module_Parameter_Object.Transport_Delay_Timer;
                    else
                        unloadingZoneTimer = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transport_Delay_Timer;
                    
                    unloadingTimer.timerValue.Text = unloadingZoneTimer.ToString();
                }
                // The catch block restores the cursor too, so a failed read does not leave the
                // wait cursor on.
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
            catch (Exception e)
            {
                // On failure the exception is only logged, and the text box keeps whatever it
                // held.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,"UnloadingZoneFunctionScreen", " ", e.Message, DateTime.Now.ToString());
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }
        
        #endregion Constructor

        #region Event Handlers
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                // Cancel is re-enabled both after success and in the catch block.
                Cancel.IsEnabled = false;

                if ((ZoneController.ControllerConnected && (!MainWindow.controllerIsDZC)) ||
                    (!ZoneController.ControllerConnected && ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))))
                {
                    if (ZoneController.ControllerConnected)
                    {
                        unloadingTimer.timerValue.Text = MainWindow.MyZoneController.G3Parameters.UnloadingTimer.ToString();
                        // Only on the connected G3 path does Cancel also reset EditController's
                        // timer to the controller value; the other paths reset just the text box.
                        MainWindow.EditController.G3Parameters.UnloadingTimer = MainWindow.MyZoneController.G3Parameters.UnloadingTimer;
                    }
                    else
                        unloadingTimer.timerValue.Text = MainWindow.OfflineController.G3Parameters.UnloadingTimer.ToString();
                }
                else
                {
                    if (ZoneController.ControllerConnected)
                        unloadingZoneTimer = MainWindow.dualZoneController.Module_Parameter_Object.Transport_Delay_Timer;
                    else
                        unloadingZoneTimer = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transport_Delay_Timer;
                    
                    unloadingTimer.timerValue.Text = unloadingZoneTimer.ToString();
                }
                Cancel.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,"Cancel_Click - UnloadingZoneFunctionScreen", " ", ex.Message, DateTime.Now.ToString());
                Cancel.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                Save.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                    {
                        // Non-numeric text makes Convert.ToInt32 throw, and that is logged below
                        // with no toast; empty text yields 0 here, but the next check shows a
                        // warning instead of writing.
                        var timer = string.IsNullOrEmpty(unloadingTimer.timerValue.Text) ? 0 : Convert.ToInt32(unloadingTimer.timerValue.Text);
                        
                        if (!string.IsNullOrEmpty(unloadingTimer.timerValue.Text))
                        {
                            // An unchanged value is not written, and the user gets a warning
                            // instead.
                            if (timer != MainWindow.MyZoneController.G3Parameters.UnloadingTimer)
                            {
                                // The write method's boolean result picks the success or error
                                // toast.
                                if (MainWindow.writeToController.WriteUnloadingZoneFunction(timer))
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                else
                                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                            else
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                        else
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer value cannot be empty");
                    }
                    else
                    {
                        // Convert.ToByte throws for values outside 0..255, for example "300", so
                        // that input ends in the catch with nothing written.
                        var timer = string.IsNullOrEmpty(unloadingTimer.timerValue.Text) ? (byte)0 : Convert.ToByte(unloadingTimer.timerValue.Text);

                        if (!string.IsNullOrEmpty(unloadingTimer.timerValue.Text))
                        {
                            if (timer != MainWindow.dualZoneController.Module_Parameter_Object.Transport_Delay_Timer)
                            {
                                // The shared parameter object is changed before the write, and
                                // Transport_Mode is forced to No_Delay along with the timer.
                                MainWindow.dualZoneController.Module_Parameter_Object.Transport_Delay_Timer = timer;
                                MainWindow.dualZoneController.Module_Parameter_Object.Transport_Mode = Transport_Delay_e.No_Delay;

                                if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                                                                                        ref MainWindow.dualZoneController.Module_Parameter_Object,
                                                                                        MainWindow.systemMap.ConnectedDZCId))
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                else
                                {
                                    // After a failed write the parameters are read back into the
                                    // same object, so the in-memory copy follows the zone and not
                                    // the unsaved value.
                                    MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                                                                                         ref MainWindow.dualZoneController.Module_Parameter_Object,
                                                                                         MainWindow.systemMap.ConnectedDZCId);
                                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                                }
                            }
                            else
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                        else
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer value cannot be empty");
                    }
                }
                else
                {
                    // Save unloading zone function details to offline object
                    if ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))
                    {
                        // Unlike the connected path there is no empty check here: empty text makes
                        // Convert.ToInt32 throw, which is logged with no toast. AccumulationDelay
                        // is cleared alongside the timer.
                        MainWindow.OfflineController.G3Parameters.UnloadingTimer = Convert.ToInt32(unloadingTimer.timerValue.Text);
                        MainWindow.OfflineController.G3Parameters.AccumulationDelay = 0;
                    }
                    else
                    {
                        // Convert.ToByte throws for values outside 0..255, as on the connected
                        // path, so nothing is stored and no success toast appears.
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transport_Delay_Timer = Convert.ToByte(unloadingTimer.timerValue.Text);
                        // Matches the connected dual-zone save, which also sets No_Delay.
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transport_Mode = Transport_Delay_e.No_Delay;
                    }
                    
                    // Shown after any offline store that does not throw, even when the value did
                    // not change.
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }

                // Reached after every non-throwing path, warnings included.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                // Logged under this handler's name; the user sees no toast for the failure.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,"Save_Click - UnloadingZoneFunctionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Runs on every path, so the button and cursor come back even after an exception.
                Save.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }
            #endregion Event Handler
    }
}
