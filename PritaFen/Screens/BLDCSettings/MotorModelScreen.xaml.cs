/*
 * Lets the user choose the motor model of a BLDC zone and stores it in the connected controller's
 * profile or in the offline profile on MainWindow.bldcController. The constructor and Cancel_Click
 * load the stored Motor_Model_ID into the combo box. Save_Click turns the selected index back into
 * an ID and, for a connected BLDC controller, sends the profile with WriteParametersToZone. Model
 * IDs are one higher than combo indexes, so ID 1 shows as index 0. Each handler logs exceptions
 * through MainWindow.logFile rather than letting them escape.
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
    /// Interaction logic for MotorModelScreen.xaml
    /// </summary>
    public partial class MotorModelScreen : Page
    {
        /// <summary>
        /// Main window instance, used here only to refresh its UserControlFrame after a save.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Static, so all instances of this page share it; it holds the ID last loaded into the
        /// combo box, and Save_Click never reads it.
        /// </summary>
        private static int motorModel;
        public MotorModelScreen()
        {
            try
            {
                InitializeComponent();

                // Items are set before SelectedIndex below, so the index has an item to select.
                motorModelComboBox.ItemsSource = InstantiateBLDCSignals.BLDCMotorTypes;
                if (ZoneController.ControllerConnected)
                {
                    motorModel = (int)MainWindow.bldcController.BLDC_Profile_Object.Motor_Model_ID;
                }
                else
                {
                    motorModel = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Motor_Model_ID;
                    // An offline ID of 0 is shown as the first model; without this the index would
                    // be -1 and the combo would show no selection.
                    if (motorModel == 0) { motorModel = 1; }
                }
                // IDs start at 1 and indexes at 0, so ID 3 selects index 2.
                motorModelComboBox.SelectedIndex = (motorModel - 1);

                Mouse.OverrideCursor = Cursors.Wait;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MotorModelScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Drops an unsaved combo choice by reloading the stored ID in the same way as the
        /// constructor.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // The button stays disabled until the finally block re-enables it, which also
                // happens when an exception is logged.
                Cancel.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    motorModel = (int)MainWindow.bldcController.BLDC_Profile_Object.Motor_Model_ID;
                }
                else
                {
                    motorModel = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Motor_Model_ID;
                    if (motorModel == 0) { motorModel = 1; }
                }
                motorModelComboBox.SelectedIndex = (motorModel - 1);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - MotorModelScreen", " ", ex.Message, DateTime.Now.ToString());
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

                // The controller is written only when it is connected and is BLDC; in every other
                // case, including a connected controller that is not BLDC, only the offline
                // profile changes.
                if (ZoneController.ControllerConnected && MainWindow.controllerIsBLDC)
                {
                    // Saved so the profile can be put back to its earlier value if the write
                    // fails.
                    BLDC_Motor_Model_e previousMotorModel = MainWindow.bldcController.BLDC_Profile_Object.Motor_Model_ID;
                    // Index 0 becomes ID 1; with no selection the index is -1 and the stored ID
                    // becomes 0.
                    MainWindow.bldcController.BLDC_Profile_Object.Motor_Model_ID = (BLDC_Motor_Model_e)(motorModelComboBox.SelectedIndex + 1);
                    if (MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else
                    {
                        MainWindow.bldcController.BLDC_Profile_Object.Motor_Model_ID = previousMotorModel;
                        System.Threading.Thread.Sleep(0);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    // Offline there is no write to a zone, so this branch always reports success.
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Motor_Model_ID = (BLDC_Motor_Model_e)(motorModelComboBox.SelectedIndex + 1);
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }

                // Runs after both branches, so the frame is refreshed whether the write worked or
                // failed.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - MotorModelScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
