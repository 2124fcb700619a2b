/*
 * A WPF page shows and edits a sleep timer value held on one of several controller parameter
 * objects. When the page is built and on Cancel, the text box in sleepTimerControl is filled from
 * the source that applies: the connected single controller, the connected dual-zone controller, or
 * an offline object chosen by MainWindow.offlineControllerSelected. Save parses the text, writes
 * it to the device when a controller is connected or into the offline object otherwise, and
 * reports the result with toast notifications. Each handler shows a wait cursor, logs any
 * exception through MainWindow.logFile, and restores the arrow cursor in finally.
 */
using System;
using System.Threading;

using System.Windows;


using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;


namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for SleepTimerScreen.xaml
    /// </summary>
    public partial class SleepTimerScreen : Page
    {
        /// <summary>
        /// Set when the page instance is created. The as cast yields null if the application's main
        /// window is not a MainWindow. Only Save_Click uses it, to refresh UserControlFrame.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public SleepTimerScreen()
        {
            try
            {
                InitializeComponent();
                // The wait cursor covers the parameter read. The finally block resets it to Arrow
                // even when the read throws.
                Mouse.OverrideCursor = Cursors.Wait;
                if (Classes.ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                        sleepTimerControl.timerValue.Text = MainWindow.MyZoneController.G3Parameters.SleepTimer.ToString();
                    else
                        sleepTimerControl.timerValue.Text = MainWindow.dualZoneController.Module_Parameter_Object.Sleep_Timer.ToString();
                }
                else
                {
                    // Offline selector values 3 and 4 read from the dual-zone offline parameter
                    // object. Any other value falls through to the G3 OfflineController.
                    if (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                        sleepTimerControl.timerValue.Text = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Sleep_Timer.ToString();
                    else
                        sleepTimerControl.timerValue.Text = MainWindow.OfflineController.G3Parameters.SleepTimer.ToString();
                }
            }
            catch (Exception ex)
            { 
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SleepTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally 
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// Discards an unsaved edit by reloading the displayed value from the same source the
        /// constructor uses. On the single connected controller it also copies MyZoneController's
        /// value into EditController so the edit copy matches the device copy again. The dual-zone
        /// and offline paths only reset the text.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Disabling the button blocks repeated clicks while the handler runs, and finally
                // re-enables it.
                Cancel.IsEnabled = false;

                if (Classes.ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                    {
                        sleepTimerControl.timerValue.Text = MainWindow.MyZoneController.G3Parameters.SleepTimer.ToString();
                        MainWindow.EditController.G3Parameters.SleepTimer = MainWindow.MyZoneController.G3Parameters.SleepTimer;
                    }
                    else
                        sleepTimerControl.timerValue.Text = MainWindow.dualZoneController.Module_Parameter_Object.Sleep_Timer.ToString();
                }
                else
                {
                    if (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                        sleepTimerControl.timerValue.Text = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Sleep_Timer.ToString();
                    else
                        sleepTimerControl.timerValue.Text = MainWindow.OfflineController.G3Parameters.SleepTimer.ToString();
                }
            }
            catch (Exception ex)
            { 
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - SleepTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally 
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                string m_sleepTimer = sleepTimerControl.timerValue.Text;
                // Empty text becomes 0. Non-numeric text makes Convert.ToInt32 throw
                // FormatException, which the catch below logs, so nothing is written.
                int tempSleepTimer = m_sleepTimer != "" ? Convert.ToInt32(m_sleepTimer) : 0;

                if(sleepTimerControl.timerValue.Text!="")
                {

                    if (Classes.ZoneController.ControllerConnected)
                    {
                        if (!MainWindow.controllerIsDZC)
                        {
                            // A write happens only when the entered value differs from the stored
                            // one. An equal value shows a warning instead.
                            if (MainWindow.MyZoneController.G3Parameters.SleepTimer != tempSleepTimer)
                            {
                                if (MainWindow.writeToController.WriteSleepTimer(tempSleepTimer))
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                else
                                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                            else
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved");
                        }
                        else
                        {
                            // Convert.ToByte throws OverflowException for values outside 0 to 255,
                            // which ends in the catch block.
                            if (MainWindow.dualZoneController.Module_Parameter_Object.Sleep_Timer != Convert.ToByte(sleepTimerControl.timerValue.Text))
                            {
                                byte processByte = Convert.ToByte(sleepTimerControl.timerValue.Text);
                                // Only the low six bits are kept, so the stored value is 0 to 63.
                                // For example, 70 (0x46) & 0x3F gives 6.
                                MainWindow.dualZoneController.Module_Parameter_Object.Sleep_Timer = Convert.ToByte(processByte & 0x3F);
                                // The parameter object is passed by ref together with the channel,
                                // the connected zone address and the DZC id.
                                if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                else
                                {
                                    Thread.Sleep(0);
                                    // The in-memory object was already changed above, so after a
                                    // failed write it is read back from the zone to match the
                                    // device again.
                                    MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                                }                                
                            }
                            else
                                MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved");
                        }                        
                    }
                    else
                    {
                        // The (byte) cast keeps only the low eight bits in the default unchecked
                        // context, so 300 becomes 44. The offline path skips the equality check
                        // and always reports success.
                        if (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                            MainWindow.dualZoneController.Offline_Module_Parameter_Object.Sleep_Timer = (byte)tempSleepTimer;
                        else
                            MainWindow.OfflineController.G3Parameters.SleepTimer = tempSleepTimer;

                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                        // Writes the parsed number back to the box, so text such as "007" is shown
                        // as "7".
                        sleepTimerControl.timerValue.Text = tempSleepTimer.ToString();
                    }
                }
                else {

                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a value for sleep timer");
                }

                // This line runs after every path that does not throw, including the warning
                // paths.
                mainWindow.UserControlFrame.Refresh();
                
            }
            catch (Exception ex)
            { 
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - SleepTimerScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally 
            {
                // Re-enables Save whether or not the save succeeded or threw.
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
