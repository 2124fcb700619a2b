/*
 * Converts a conveyor speed in feet per minute into a motor RPM setpoint for the connected zone
 * and writes it to the controllers. The constructor picks an RPM range by motor model and turns it
 * into a whole-number FPM range, using the spool and roller indexes chosen in DriveSpoolSelect.
 * Save_Click checks the typed FPM against that range and inverts the same factor to get RPM. It
 * writes the BLDC profile first and the dual zone module parameters only if that write succeeds.
 */
#pragma warning disable CS0108, CS0105, CS0067
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;

namespace PritaFen.Dialogs
{
    public partial class ConfigureSpeedDialog : System.Windows.Window
    {
        /// <summary>
        /// RPM limits used when the BLDC motor model is _033_09024_48W; the 60 pair below serves
        /// every other model.
        /// </summary>
        private int lower_48_rpm = 56;
        private int upper_48_rpm = 280;

        private int lower_60_rpm = 70;
        private int upper_60_rpm = 350;

        /// <summary>
        /// Indexed in the same order as the spool and roller lists in DriveSpoolSelect; FPM = RPM ×
        /// (drive_spool_pd / roller_pd) × roller_circ.
        /// </summary>
        private double[] drive_spool_pd = { 1.713, 2.5, 2.813, 4 };
        private double[] roller_pd = { 1.707, 1.513, 1.707 };

        private double[] roller_circ = { 0.497, 0.497, 0.563 };

        private double lower_bound;
        private double upper_bound;

        private int drive_spool_index;
        private int roller_type_index;

        /// <summary>
        /// Used only to refresh the hosting frame after a save; all other shared state is reached
        /// through static MainWindow members.
        /// </summary>
        private MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;

        public ConfigureSpeedDialog(int drive_spool, int roller_type)
        {
            InitializeComponent();

            // extract setting paramters and calculate lower and upper bounds
            drive_spool_index = drive_spool;
            roller_type_index = roller_type;

            // Example for the 48W model, spool 0 and roller 0: the factor is (1.713 / 1.707) ×
            // 0.497 ≈ 0.4987, so the raw range is 56 × 0.4987 ≈ 27.93 up to 280 × 0.4987 ≈ 139.65
            // FPM.
            if (MainWindow.bldcController.BLDC_Profile_Object.Motor_Model_ID == PritaFen.Classes.BLDCModels.BLDC_Motor_Model_e._033_09024_48W)
            {
                lower_bound = lower_48_rpm * (drive_spool_pd[drive_spool] / roller_pd[roller_type]) * roller_circ[roller_type];
                upper_bound = upper_48_rpm * (drive_spool_pd[drive_spool] / roller_pd[roller_type]) * roller_circ[roller_type];
            }
            else
            {
                lower_bound = lower_60_rpm * (drive_spool_pd[drive_spool] / roller_pd[roller_type]) * roller_circ[roller_type];
                upper_bound = upper_60_rpm * (drive_spool_pd[drive_spool] / roller_pd[roller_type]) * roller_circ[roller_type];
            }

            // Rounding inward keeps the whole-number range inside the motor limits, giving 28 -
            // 139 in the example above.
            lower_bound = Math.Ceiling(lower_bound);
            upper_bound = Math.Floor(upper_bound);

            
            this.range_text_block.Text = "Based on the previous input, the currently selected zone should be able to handle between " + lower_bound + " - " + upper_bound + " FPM.";
        }

        private async void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                double fpm;
                if (Double.TryParse(this.fpm_text_box.Text, out fpm))
                {
                    // Bounds are inclusive; a parsed value outside them shows a message box and
                    // leaves this dialog open for another try.
                    if (this.fpm_text_box.Text != "" && (fpm >= lower_bound && fpm <= upper_bound))
                    {
                        Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                        // Inverts the constructor's formula; with the example factor, 100 FPM
                        // gives 100 / 0.4987 ≈ 200.5, rounded up to 201 RPM.
                        double rpm = fpm / ((drive_spool_pd[drive_spool_index] / roller_pd[roller_type_index]) * roller_circ[roller_type_index]);
                        rpm = Math.Ceiling(rpm);
                        MainWindow.bldcController.BLDC_Profile_Object.Speed_Set_Point = Convert.ToUInt16(rpm);
                        // Convert.ToUInt16 rounds a fractional FPM to the nearest whole number,
                        // ties to even, before it is stored.
                        MainWindow.dualZoneController.Module_Parameter_Object.Motor_Speed_FPM = Convert.ToUInt16(fpm);
                        bool done_1 = MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId);

                        // When the BLDC write fails the module parameter write is skipped and only
                        // the error toast is shown.
                        if (done_1 == true)
                        {
                            this.Close();
                            System.Threading.Thread.Sleep(0);
                            bool done_2 = MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);

                            if (done_2 == true)
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            this.Close();
                            System.Threading.Thread.Sleep(0);
                            MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                        }

                        this.mainWindow.UserControlFrame.Refresh();
                    }
                    else
                    {
                        MessageBox.Show("An error occurred. Please try again with a valid value.", "Error", MessageBoxButton.OK, MessageBoxImage.Error);
                    }
                }
            }
            catch (Exception)
            {
                MainWindow.TOAST_NOTIFICATION.ShowError("An unexpected error occurred, please try again.");
            }
            finally
            {
                // Restores the arrow cursor on every path, including rejected values and
                // exceptions caught above.
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }


        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            this.Close();
        }
    }
}
