/*
 * Lets the user pick the speed set-point tolerance of a BLDC zone. The constructor and Cancel read
 * the value from the connected controller's profile, or from the offline profile when none is
 * connected, and select the matching combo box entry. Save stores the selected index back into the
 * profile. For a connected BLDC controller it also writes the profile to the zone and restores the
 * old value if that write fails. Every method logs exceptions and sets the cursor back to the
 * arrow in finally.
 */
using PritaFen.Classes.BLDCModels;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.BLDCSettings
{
    public partial class PointToleranceScreen : Page
    {
        /// <summary>
        /// Shared by all instances; the constructor and Cancel reload it from the active profile.
        /// </summary>
        private static int speedTolerance;
        /// <summary>
        /// Used only by Save, to refresh the frame that hosts this page.
        /// </summary>
        private MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// The combo box index is the Speed_Setpoint_Tolerance_e value itself. BLDCPointTolerances
        /// must therefore list its entries in enum order, starting at 0.
        /// </summary>
        public PointToleranceScreen()
        {
            try
            {
                InitializeComponent();
                // Items are bound before SelectedIndex is set, so the index has an item to select.
                setPointToleranceComboBox.ItemsSource = InstantiateBLDCSignals.BLDCPointTolerances;
                // The same connected-or-offline choice is made again in Cancel, so both always
                // read from the same profile.
                if (Classes.ZoneController.ControllerConnected == true)
                {
                    speedTolerance = (int)MainWindow.bldcController.BLDC_Profile_Object.Set_Point_Tolerance;
                }
                else
                {
                    speedTolerance = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Set_Point_Tolerance;
                }
                setPointToleranceComboBox.SelectedIndex = speedTolerance;
                Mouse.OverrideCursor = Cursors.Wait;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, nameof(MotorRotationScreen), " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Reverts the selection to the value in the active profile, discarding unsaved changes.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Disabled while the reload runs; finally re-enables it even when the reload
                // throws.
                Cancel.IsEnabled = false;
                if (Classes.ZoneController.ControllerConnected == true)
                {
                    speedTolerance = (int)MainWindow.bldcController.BLDC_Profile_Object.Set_Point_Tolerance;
                    setPointToleranceComboBox.SelectedIndex = speedTolerance;
                }
                else
                {
                    speedTolerance = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Set_Point_Tolerance;
                    setPointToleranceComboBox.SelectedIndex = speedTolerance;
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
                // Kept disabled during the zone write so a second click cannot start another
                // write; re-enabled in finally.
                Save.IsEnabled = false;
                // A connected controller that is not BLDC falls through to the offline profile.
                if (Classes.ZoneController.ControllerConnected == true && MainWindow.controllerIsBLDC == true)
                {
                    // The index is cast straight to the enum. With no selection, -1 would be
                    // stored.
                    Speed_Setpoint_Tolerance_e previousTolerance = MainWindow.bldcController.BLDC_Profile_Object.Set_Point_Tolerance;
                    // The profile field is changed in memory before the write, because
                    // WriteParametersToZone sends the whole profile object passed by ref. This is
                    // why the previous value is kept above.
                    MainWindow.bldcController.BLDC_Profile_Object.Set_Point_Tolerance = (Speed_Setpoint_Tolerance_e)setPointToleranceComboBox.SelectedIndex;
                    if (MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else
                    {
                        // A failed write puts the online profile back to its prior value, so the
                        // field does not keep a setting the zone write did not report as saved.
                        MainWindow.bldcController.BLDC_Profile_Object.Set_Point_Tolerance = previousTolerance;
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    // The offline profile is only updated in memory here; this method sends
                    // nothing to a controller on this path.
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Set_Point_Tolerance = (Speed_Setpoint_Tolerance_e)setPointToleranceComboBox.SelectedIndex;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }
                // Runs after success, failure or an offline save, but is skipped if anything above
                // throws.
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
