/*
 * Lets the user view and change a BLDC motor's acceleration ramp through a combo box. The
 * constructor and Cancel load the ramp from the live profile when a controller is connected, and
 * from the offline profile otherwise. Save writes to the zone only for a connected BLDC controller
 * and otherwise stores the choice in the offline profile. The static accelSpeed carries the loaded
 * value into the box.
 */
using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using PritaFen.Classes.BLDCModels;

namespace PritaFen.Screens.BLDCSettings
{
    public partial class AccelRampScreen : Page
    {
        /// <summary>
        /// Ramp held as an index into BLDCRampSpeeds. It is static, so all instances share it.
        /// </summary>
        static int accelSpeed;
        /// <summary>
        /// Looked up once per page instance. Used only for the frame refresh after Save.
        /// </summary>
        private MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        public AccelRampScreen()
        {
            try
            {
                InitializeComponent();
                // SelectedIndex is used as the Motor_Accel_Ramp_e value in both directions, so the
                // list order must match the enum's numeric order: item 0 is enum value 0, item 1
                // is value 1.
                accelRampComboBox.ItemsSource = InstantiateBLDCSignals.BLDCRampSpeeds;
                if (ZoneController.ControllerConnected)
                {
                    // The enum's numeric value becomes the combo box index, so enum value 2
                    // selects the third list item.
                    accelSpeed = (int)MainWindow.bldcController.BLDC_Profile_Object.Accel_Ramp;
                }
                else
                {
                    accelSpeed = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Accel_Ramp;
                }
                accelRampComboBox.SelectedIndex = accelSpeed;
                // The wait cursor comes after loading, and the finally block resets it to Arrow
                // straight away.
                Mouse.OverrideCursor = Cursors.Wait;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MotorRotationScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Runs on both success and exception, so the cursor never stays on Wait.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Disabled for the duration of the reload so a second click can't start while one
                // is running. The finally block enables it again.
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;
                // Reloads the stored ramp into the box. Nothing is written.
                if (ZoneController.ControllerConnected)
                {
                    // Unlike Save, this test does not check controllerIsBLDC, so a connected
                    // non-BLDC controller reloads from the live profile.
                    accelSpeed = (int)MainWindow.bldcController.BLDC_Profile_Object.Accel_Ramp;
                    accelRampComboBox.SelectedIndex = accelSpeed;
                }
                else
                {
                    accelSpeed = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Accel_Ramp;
                    accelRampComboBox.SelectedIndex = accelSpeed;
                }
                
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - AccelRampScreen", " ", exception.Message, DateTime.Now.ToString());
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
                // Only a connected BLDC controller gets a write. Every other case, including a
                // connected non-BLDC controller, changes only the offline profile.
                if (ZoneController.ControllerConnected == true && MainWindow.controllerIsBLDC == true)
                {
                    // The live profile takes the new ramp before the write and gets the previous
                    // ramp back if the write fails.
                    Motor_Accel_Ramp_e previousRamp = MainWindow.bldcController.BLDC_Profile_Object.Accel_Ramp;
                    MainWindow.bldcController.BLDC_Profile_Object.Accel_Ramp = (Motor_Accel_Ramp_e)accelRampComboBox.SelectedIndex;
                    // The profile goes by ref with the channel, the connected zone address and the
                    // controller id. A true result means the write succeeded.
                    if (MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId) == true)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else
                    {
                        // Restores the value read before the assignment, so the live profile again
                        // holds the last ramp that was written.
                        MainWindow.bldcController.BLDC_Profile_Object.Accel_Ramp = previousRamp;
                        // Sleep(0) only yields the rest of the current time slice before the error
                        // toast.
                        System.Threading.Thread.Sleep(0);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    // No write happens here. The offline profile keeps the ramp until something
                    // else uses it.
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Accel_Ramp = (Motor_Accel_Ramp_e)accelRampComboBox.SelectedIndex;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }
                // Runs after success, failure and offline saves alike, so the frame shows the
                // current profile.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - MotorRotationScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Re-enabled even when the write or the refresh throws, so the button never stays
                // disabled.
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
