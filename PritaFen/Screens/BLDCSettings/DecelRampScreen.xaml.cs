/*
 * Lets the user pick the motor deceleration ramp from a combo box filled with
 * InstantiateBLDCSignals.BLDCRampSpeeds, where the selected index is the integer value of
 * Motor_Decel_Ramp_e. The constructor and Cancel_Click load the ramp from the live profile when a
 * zone controller is connected, otherwise from the offline profile. Save_Click reads the combo box
 * directly. It then either writes the live profile to the zone and restores the old ramp if the
 * write fails, or stores the value in the offline profile.
 */
using PritaFen.Classes;
using PritaFen.Classes.BLDCModels;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.BLDCSettings
{
    /// <summary>
    /// Interaction logic for DecelRampScreen.xaml
    /// </summary>
    public partial class DecelRampScreen : Page
    {
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Ramp as an integer index into the combo box. It is static and shared by all instances,
        /// and Save_Click reads SelectedIndex rather than this field.
        /// </summary>
        private static int decelSpeed;
        public DecelRampScreen()
        {
            try
            {
                InitializeComponent();
                // The items must be listed in the same order as the enum values, because the index
                // set below and read in Save_Click is the enum value itself.
                decelRampComboBox.ItemsSource = InstantiateBLDCSignals.BLDCRampSpeeds;

                //call read parameters and call assign values
                if (ZoneController.ControllerConnected)
                {
                    decelSpeed = (int)MainWindow.bldcController.BLDC_Profile_Object.Decel_Ramp;
                }
                else
                {
                    decelSpeed = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Decel_Ramp;
                }

                // For example, a profile ramp whose enum value is 3 selects the fourth entry of
                // BLDCRampSpeeds.
                decelRampComboBox.SelectedIndex = decelSpeed;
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
        /// Resets the combo box to the profile value, discarding any selection that has not been
        /// saved. The Cancel button is disabled while this runs.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Cancel.IsEnabled = false;
                //Read from the controller/offline profile and populate values in the control
                if (ZoneController.ControllerConnected)
                {
                    decelSpeed = (int)MainWindow.bldcController.BLDC_Profile_Object.Decel_Ramp;
                    decelRampComboBox.SelectedIndex = decelSpeed;
                }
                else
                {
                    decelSpeed = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Decel_Ramp;
                    decelRampComboBox.SelectedIndex = decelSpeed;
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
                //Save the values
                if (ZoneController.ControllerConnected && MainWindow.controllerIsBLDC)
                {
                    // This branch needs a connected controller that is also BLDC; otherwise the
                    // offline profile is updated instead. The old ramp is kept so that a failed
                    // write does not leave the new value in the live profile.
                    Motor_Decel_Ramp_e previousRamp = MainWindow.bldcController.BLDC_Profile_Object.Decel_Ramp;
                    // The combo box index is cast straight to the enum, so entry n stores enum
                    // value n.
                    MainWindow.bldcController.BLDC_Profile_Object.Decel_Ramp = (Motor_Decel_Ramp_e)decelRampComboBox.SelectedIndex;

                    // Sends the whole live profile to the connected zone, and the boolean result
                    // decides between the success toast and the rollback below.
                    if (MainWindow.bldcController.WriteParametersToZone(MainWindow.channel,
                        MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else
                    {
                        MainWindow.bldcController.BLDC_Profile_Object.Decel_Ramp = previousRamp;
                        System.Threading.Thread.Sleep(0);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    //save the values in offline bldc model 
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Decel_Ramp = (Motor_Decel_Ramp_e)decelRampComboBox.SelectedIndex;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }
                // The main window's content frame is refreshed after either branch, including a
                // failed write.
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
