/*
 * Lets the user choose the forward rotation of a BLDC motor and keeps it in the connected
 * controller's profile or in the offline profile on MainWindow.bldcController. The constructor and
 * Cancel_Click read Motor_Forward_Rotation into the combo box. Save_Click writes the selected
 * index back as a Motor_Default_Rotation_e value. For a connected BLDC controller, Save_Click
 * sends the profile with WriteParametersToZone and restores the old value if the send fails.
 * Rotation values and combo indexes are the same numbers, with no offset.
 */
using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using PritaFen.Classes.BLDCModels;

namespace PritaFen.Screens.BLDCSettings
{
    /// <summary>
    /// Interaction logic for MotorRotationScreen.xaml
    /// </summary>
    public partial class MotorRotationScreen : Page
    {
        /// <summary>
        /// Main window instance, used here only to refresh its UserControlFrame after a save.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Static and shared by all instances of the page; it only holds the value last loaded into
        /// the combo box and is not used when saving.
        /// </summary>
        private static int forwardRotation;
        public MotorRotationScreen()
        {
            try
            {
                InitializeComponent();

                // The item list must be in the same order as the Motor_Default_Rotation_e values,
                // because the selected index is cast straight to that enum.
                motorRotationComboBox.ItemsSource = InstantiateBLDCSignals.BLDCRotationTypes;
                if (ZoneController.ControllerConnected)
                {
                    forwardRotation = (int)MainWindow.bldcController.BLDC_Profile_Object.Motor_Forward_Rotation;
                }
                else
                {
                    forwardRotation = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Motor_Forward_Rotation;
                }
                // Unlike the motor model, there is no fallback for 0 here: value 0 selects the
                // first item and value 1 the second.
                motorRotationComboBox.SelectedIndex = forwardRotation;

                Mouse.OverrideCursor = Cursors.Wait;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MotorRotationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Reloads the stored rotation and drops any unsaved combo choice; both branches differ
        /// only in which profile they read.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // The button stays disabled for the reload, and the finally block re-enables it
                // and restores the arrow cursor even after a logged exception.
                Cancel.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    forwardRotation = (int)MainWindow.bldcController.BLDC_Profile_Object.Motor_Forward_Rotation;
                    motorRotationComboBox.SelectedIndex = forwardRotation;
                }
                else
                {
                    forwardRotation = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Motor_Forward_Rotation;
                    motorRotationComboBox.SelectedIndex = forwardRotation;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - MotorRotationScreen", " ", ex.Message, DateTime.Now.ToString());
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

                // A connected controller that is not BLDC falls through to the offline branch, so
                // only the offline profile changes.
                if (ZoneController.ControllerConnected && MainWindow.controllerIsBLDC)
                {
                    // The earlier value is kept so the in-memory profile can be rolled back when
                    // WriteParametersToZone returns false.
                    Motor_Default_Rotation_e previousRotation = MainWindow.bldcController.BLDC_Profile_Object.Motor_Forward_Rotation;
                    MainWindow.bldcController.BLDC_Profile_Object.Motor_Forward_Rotation = (Motor_Default_Rotation_e)motorRotationComboBox.SelectedIndex;
                    // The profile is passed by reference together with the channel, zone address
                    // and controller id taken from MainWindow.
                    if (MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else
                    {
                        // Rollback, so a failed save leaves the profile as it was before the
                        // click.
                        MainWindow.bldcController.BLDC_Profile_Object.Motor_Forward_Rotation = previousRotation;
                        System.Threading.Thread.Sleep(0);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    // Offline saves only set the field, with no validation, and always report
                    // success.
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Motor_Forward_Rotation = (Motor_Default_Rotation_e)motorRotationComboBox.SelectedIndex;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }

                // Refreshes the host frame after either branch, including after a failed write.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - MotorRotationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
