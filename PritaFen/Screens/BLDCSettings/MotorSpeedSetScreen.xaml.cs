/*
 * Edits the motor speed set point, the conveyor spool type and the roller diameter of a BLDC zone.
 * It also shows a speed in feet per minute computed from these values. The constructor loads all
 * three from the connected or offline profile. The text and combo handlers recompute the label
 * from the static factor tables as the user edits. Save_Click checks the number, applies per-motor
 * RPM limits when a BLDC controller is connected, and writes all three fields together, restoring
 * them if the controller write fails. Cancel_Click reloads only the set point.
 */
using PritaFen.Classes;
using System;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using PritaFen.Classes.BLDCModels;

namespace PritaFen.Screens.BLDCSettings
{
    /// <summary>
    /// Interaction logic for MotorSpeedSetScreen.xaml
    /// </summary>
    public partial class MotorSpeedSetScreen : Page
    {
        /// <summary>
        /// Main window instance, used only to refresh its UserControlFrame after saving or after a
        /// rejected range.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Static and shared by all instances; the constructor replaces the 75 with the profile
        /// value, and the field only feeds the text box.
        /// </summary>
        private static int speedSetPoint = 75;
        /// <summary>
        /// Indexed by spool combo index, so its four entries must stay in the same order as
        /// spoolTypes and Conveyor_Spool_Type_e.
        /// </summary>
        public static double[] drive_spool_pd = new double[4] { 1.713, 2.5, 2.813, 4 };
        /// <summary>
        /// roller_pd and roller_circ are both indexed by roller combo index and must line up entry
        /// for entry with rollerDiameters and Roller_Diameter_Type_e.
        /// </summary>
        public static double[] roller_pd = new double[3] { 1.707, 1.513, 1.707 };
        public static double[] roller_circ = new double[3] { 0.497, 0.497, 0.563 };

        public MotorSpeedSetScreen()
        {
            try
            {
                InitializeComponent();

                // Display order defines the index stored as Conveyor_Spool_Type, so reordering
                // these also needs drive_spool_pd reordered.
                string[] spoolTypes = new string[]
                {
                    "STD E24 Spool - 094.41501",
                    "E24 Speed Up Spool - 094.41502",
                    "3\" OD Drive Spool - MP-002175",
                    "4\" Pd Drive Spool - 094.41503"
                };

                // Display order defines the index stored as Roller_Diameter and used for roller_pd
                // and roller_circ.
                string[] rollerDiameters = new string[]
                {
                    "1.9 Roller",
                    "1.7 Roller w/Plastisol coating to 1.9",
                    "1.9 Roller w/Plastisol coating to 2.15"
                };

                spoolTypeCombo.ItemsSource = spoolTypes;
                rollerDiameterCombo.ItemsSource = rollerDiameters;

                if (ZoneController.ControllerConnected)
                {
                    spoolTypeCombo.SelectedIndex = (int)MainWindow.bldcController.BLDC_Profile_Object.Conveyor_Spool_Type;
                    rollerDiameterCombo.SelectedIndex = (int)MainWindow.bldcController.BLDC_Profile_Object.Roller_Diameter;
                    speedSetPoint = MainWindow.bldcController.BLDC_Profile_Object.Speed_Set_Point;
                    // Label = round(setpoint × drive_spool_pd[spool] / roller_pd[roller] ×
                    // roller_circ[roller]). For 75 with spool 0 and roller 0: 75 × 1.713 / 1.707 ×
                    // 0.497 ≈ 37.41, shown as "37 FPM". Math.Round rounds halves to even.
                    calculatedSpeedLabel.Content = ((int)Math.Round((MainWindow.bldcController.BLDC_Profile_Object.Speed_Set_Point * (drive_spool_pd[(int)MainWindow.bldcController.BLDC_Profile_Object.Conveyor_Spool_Type] / roller_pd[(int)MainWindow.bldcController.BLDC_Profile_Object.Roller_Diameter] * roller_circ[(int)MainWindow.bldcController.BLDC_Profile_Object.Roller_Diameter])))).ToString() + " FPM";
                }
                else
                {
                    spoolTypeCombo.SelectedIndex = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Conveyor_Spool_Type;
                    rollerDiameterCombo.SelectedIndex = (int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Roller_Diameter;
                    speedSetPoint = MainWindow.bldcController.Offline_BLDC_Profile_Object.Speed_Set_Point;
                    calculatedSpeedLabel.Content = ((int)Math.Round((MainWindow.bldcController.Offline_BLDC_Profile_Object.Speed_Set_Point * (drive_spool_pd[(int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Conveyor_Spool_Type] / roller_pd[(int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Roller_Diameter] * roller_circ[(int)MainWindow.bldcController.Offline_BLDC_Profile_Object.Roller_Diameter])))).ToString() + " FPM";
                }

                // Set after both combos have a selection, so the TextChanged handler this raises
                // indexes the factor tables with valid indexes.
                speedSetTextBox.Text = speedSetPoint.ToString();

                Mouse.OverrideCursor = Cursors.Wait;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MotorSpeedSetScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Restores only the set point text; the spool and roller selections stay as they are. The
        /// resulting TextChanged recomputes the label from them.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Cancel.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    speedSetPoint = MainWindow.bldcController.BLDC_Profile_Object.Speed_Set_Point;
                    speedSetTextBox.Text = speedSetPoint.ToString();
                }
                else
                {
                    speedSetPoint = MainWindow.bldcController.Offline_BLDC_Profile_Object.Speed_Set_Point;
                    speedSetTextBox.Text = speedSetPoint.ToString();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - MotorSpeedSetScreen", " ", ex.Message, DateTime.Now.ToString());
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

                // Rejects empty text, non-digits and values above 65535. The return still runs the
                // finally block, so Save is re-enabled.
                if (!UInt16.TryParse(speedSetTextBox.Text, out _))
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Motor speed set point must be a number from 0 to 65535");
                    return;
                }

                // The RPM limits below apply only to a connected BLDC controller and depend on the
                // model already stored in its profile; other models and offline saves are not
                // range-checked here.
                if (ZoneController.ControllerConnected && MainWindow.controllerIsBLDC)
                {
                    if (MainWindow.bldcController.BLDC_Profile_Object.Motor_Model_ID == BLDC_Motor_Model_e._033_09024_48W)
                    {
                        // For the 48W model, 40 or 300 is refused, while 56 and 280 are accepted.
                        if (Convert.ToUInt16(speedSetTextBox.Text) < 56 || Convert.ToUInt16(speedSetTextBox.Text) > 280)
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Valid ranges for a 48W motor are 56-280 RPM.");
                            mainWindow.UserControlFrame.Refresh();
                            return;
                        }
                    }
                    if (MainWindow.bldcController.BLDC_Profile_Object.Motor_Model_ID == BLDC_Motor_Model_e._033_09025_60W)
                    {
                        // For the 60W model the accepted range is 70 to 350, which matches the cap
                        // that MotorSpeedSet_TextChanged applies while typing.
                        if (Convert.ToUInt16(speedSetTextBox.Text) < 70 || Convert.ToUInt16(speedSetTextBox.Text) > 350)
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Valid ranges for a 60W motor are 70-350 RPM.");
                            mainWindow.UserControlFrame.Refresh();
                            return;
                        }
                    }
                    // All three fields are saved first, so a failed write can restore the set
                    // point, spool and roller together rather than leave a partial change.
                    ushort previousSpeedSetPoint = MainWindow.bldcController.BLDC_Profile_Object.Speed_Set_Point;
                    Conveyor_Spool_Type_e previousSpoolType = MainWindow.bldcController.BLDC_Profile_Object.Conveyor_Spool_Type;
                    Roller_Diameter_Type_e previousRollerDiameter = MainWindow.bldcController.BLDC_Profile_Object.Roller_Diameter;
                    MainWindow.bldcController.BLDC_Profile_Object.Speed_Set_Point = Convert.ToUInt16(speedSetTextBox.Text);
                    MainWindow.bldcController.BLDC_Profile_Object.Conveyor_Spool_Type = (Conveyor_Spool_Type_e)spoolTypeCombo.SelectedIndex;
                    MainWindow.bldcController.BLDC_Profile_Object.Roller_Diameter = (Roller_Diameter_Type_e)rollerDiameterCombo.SelectedIndex;
                    // The profile is passed by reference together with the channel, zone address
                    // and controller id from MainWindow.
                    if (MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else
                    {
                        // Rollback to the values held before the click, since the controller did
                        // not accept the write.
                        MainWindow.bldcController.BLDC_Profile_Object.Speed_Set_Point = previousSpeedSetPoint;
                        MainWindow.bldcController.BLDC_Profile_Object.Conveyor_Spool_Type = previousSpoolType;
                        MainWindow.bldcController.BLDC_Profile_Object.Roller_Diameter = previousRollerDiameter;
                        System.Threading.Thread.Sleep(0);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    // Offline saves store the three fields without any RPM range check and always
                    // report success.
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Speed_Set_Point = Convert.ToUInt16(speedSetTextBox.Text);
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Conveyor_Spool_Type = (Conveyor_Spool_Type_e)spoolTypeCombo.SelectedIndex;
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Roller_Diameter = (Roller_Diameter_Type_e)rollerDiameterCombo.SelectedIndex;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }

                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - MotorSpeedSetScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Recomputes the speed label on every edit and caps the set point at 350. An empty box
        /// leaves the label as it was. A number too large for Int32 makes Convert.ToInt32 throw,
        /// and the catch block logs it.
        /// </summary>
        private void MotorSpeedSet_TextChanged(object sender, TextChangedEventArgs e)
        {
            try
            {
                if ((sender as TextBox).Text != "" && Convert.ToInt32((sender as TextBox).Text) > 350)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Motor speed setpoint value cannot be greater than 350");
                    (sender as TextBox).Text = "350";
                    // Setting Text to "350" raises this handler again, and that pass takes the
                    // else branch. For 350 with spool 3 and roller 2: 350 × 4 / 1.707 × 0.563 ≈
                    // 461.75, shown as "462 FPM".
                    calculatedSpeedLabel.Content = ((int)Math.Round(350 * (drive_spool_pd[spoolTypeCombo.SelectedIndex] / roller_pd[rollerDiameterCombo.SelectedIndex] * roller_circ[rollerDiameterCombo.SelectedIndex]))).ToString() + " FPM";
                }
                else if ((sender as TextBox).Text != "")
                {
                    // Uses the current combo selections, so the label always reflects the spool
                    // and roller shown, saved or not.
                    calculatedSpeedLabel.Content = ((int)Math.Round(Convert.ToInt32((sender as TextBox).Text) * (drive_spool_pd[spoolTypeCombo.SelectedIndex] / roller_pd[rollerDiameterCombo.SelectedIndex] * roller_circ[rollerDiameterCombo.SelectedIndex]))).ToString() + " FPM";
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MotorSpeedSet_TextChanged - MotorSpeedSetScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Blocks typed input that contains any non-digit by marking the event handled; digit-only
        /// input passes through.
        /// </summary>
        private void MotorSpeedSet_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                e.Handled = new Regex("[^0-9]+").IsMatch(e.Text);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MotorSpeedSet_PreviewTextInput - MotorSpeedSetScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// IsLoaded skips the SelectionChanged raised while the constructor sets SelectedIndex,
        /// because the constructor computes the label itself. The empty-text check avoids
        /// converting "".
        /// </summary>
        private void spoolTypeCombo_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if ((sender as ComboBox).IsLoaded && speedSetTextBox.Text != "")
            {
                // The spool index comes from the sender, since this combo's new selection is the
                // value that changed.
                calculatedSpeedLabel.Content = ((int)Math.Round(Convert.ToInt32(speedSetTextBox.Text) * (drive_spool_pd[(sender as ComboBox).SelectedIndex] / roller_pd[rollerDiameterCombo.SelectedIndex] * roller_circ[rollerDiameterCombo.SelectedIndex]))).ToString() + " FPM";
            }
        }

        /// <summary>
        /// Same guards as the spool handler; here the sender's index picks both roller factors
        /// while the spool index comes from spoolTypeCombo.
        /// </summary>
        private void rollerDiameterCombo_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if ((sender as ComboBox).IsLoaded && speedSetTextBox.Text != "")
            {
                calculatedSpeedLabel.Content = ((int)Math.Round(Convert.ToInt32(speedSetTextBox.Text) * (drive_spool_pd[spoolTypeCombo.SelectedIndex] / roller_pd[(sender as ComboBox).SelectedIndex] * roller_circ[(sender as ComboBox).SelectedIndex]))).ToString() + " FPM";
            }
        }
    }
}
