/*
 * Lets the user view and set the maximum motor supply current of the BLDC profile, in amps,
 * through a linked slider and text box. The stored profile value is a byte in tenths of an amp, so
 * it is divided by 10 for display and multiplied by 10 when saved. The constructor and Cancel load
 * the value from the live profile when a controller is connected, or from the offline profile
 * otherwise. Save writes the slider value to the controller, or only to the offline profile. The
 * text and slider handlers copy each other's value, and the preview handler limits typing to
 * digits and a single dot.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.BLDCSettings
{
    public partial class MotorSupplyCurrentScreen : Page
    {
        #region "Declarations"
        private MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Static, so the field is shared by every instance of the page; the constructor and Cancel
        /// overwrite it before it is shown, so the initial 12 is not displayed.
        /// </summary>
        private static double supplyCurrent = 12;
        private bool isTextboxUsed = false;
        #endregion

        #region "Constructor"
        public MotorSupplyCurrentScreen()
        {
            try
            {
                InitializeComponent();
                if (Classes.ZoneController.ControllerConnected == true)
                {
                    // The byte holds tenths of an amp, e.g. a stored 25 gives 2.5 A; the largest
                    // possible byte, 255, gives 25.5 A.
                    supplyCurrent = ((double)(MainWindow.bldcController.BLDC_Profile_Object.Max_Motor_Current / 10.0));
                }
                else
                {
                    supplyCurrent = ((double)(MainWindow.bldcController.Offline_BLDC_Profile_Object.Max_Motor_Current / 10.0));
                }
                // Stored values 0, 1 and 2 (below 0.3 A) are replaced by 1.2 A for display; the
                // stored profile itself is not changed here.
                if (supplyCurrent < (0.3))
                {
                    supplyCurrent = 1.2;
                }
                // The text box is set before the slider, and both show the same loaded value.
                supplyCurrentTextBox.Text = supplyCurrent.ToString();
                motorSupplyCurrentSlider.Value = supplyCurrent;
                Mouse.OverrideCursor = Cursors.Wait;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, nameof(MotorModelScreen), " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion

        #region "Events"

        #region "Buttons"
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Cancel.IsEnabled = false;
                // Cancel discards unsaved edits by reloading the value from the same profile
                // source the constructor used, with the same 0.3 A fallback; the button stays
                // disabled until the finally block.
                if (Classes.ZoneController.ControllerConnected == true)
                {
                    supplyCurrent = ((double)(MainWindow.bldcController.BLDC_Profile_Object.Max_Motor_Current / 10.0));
                    if (supplyCurrent < (0.3))
                    {
                        supplyCurrent = 1.2;
                    }
                    supplyCurrentTextBox.Text = supplyCurrent.ToString();
                    motorSupplyCurrentSlider.Value = supplyCurrent;
                }
                else
                {
                    supplyCurrent = ((double)(MainWindow.bldcController.Offline_BLDC_Profile_Object.Max_Motor_Current / 10.0));
                    if (supplyCurrent < (0.3))
                    {
                        supplyCurrent = 1.2;
                    }
                    supplyCurrentTextBox.Text = supplyCurrent.ToString();
                    motorSupplyCurrentSlider.Value = supplyCurrent;
                }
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
                // The live write is done only when a controller is connected and it is a BLDC
                // controller; in every other case the value goes into the offline profile.
                if (Classes.ZoneController.ControllerConnected == true && MainWindow.controllerIsBLDC == true)
                {
                    // The old byte is kept so the in-memory profile can be rolled back if the
                    // write to the zone fails.
                    byte previousMaxCurrent = MainWindow.bldcController.BLDC_Profile_Object.Max_Motor_Current;
                    // The slider value is scaled to tenths and narrowed, e.g. 2.5 becomes 25.0,
                    // then Int16 25, then byte 25; a value above 25.5 would overflow the byte
                    // conversion, which throws and is logged by the catch block.
                    MainWindow.bldcController.BLDC_Profile_Object.Max_Motor_Current = Convert.ToByte(Convert.ToInt16(motorSupplyCurrentSlider.Value * 10.0));
                    if (MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else
                    {
                        // Rolling back keeps the in-memory profile equal to what the controller
                        // last accepted, so Cancel and later screens see the old value.
                        MainWindow.bldcController.BLDC_Profile_Object.Max_Motor_Current = previousMaxCurrent;
                        System.Threading.Thread.Sleep(0);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    // The offline path only updates the profile in memory; nothing is sent to a
                    // controller.
                    MainWindow.bldcController.Offline_BLDC_Profile_Object.Max_Motor_Current = Convert.ToByte(Convert.ToInt16(motorSupplyCurrentSlider.Value * 10.0));
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }
                // The host frame is refreshed after both the online and offline saves, but not
                // when an exception skips this line.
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
        #endregion

        #region "Textboxes"
        private void MotorSupplyCurrent_TextChanged(object sender, TextChangedEventArgs e)
        {
            try
            {
                isTextboxUsed = true;
                // Text above 4.0 is rewritten to "4.0", which raises TextChanged again; e.g.
                // typing "5" shows the warning, the nested call moves the slider to 4, and this
                // call then sets it to 4 as well.
                if (Convert.ToDouble((sender as TextBox).Text) > 4.0)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Supply current value cannot be greater than 4.0A");
                    (sender as TextBox).Text = "4.0";
                }
                else if (Convert.ToDouble((sender as TextBox).Text) == 0.1 || Convert.ToDouble((sender as TextBox).Text) == 0.2)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Supply current value cannot be less than 0.3A");
                    (sender as TextBox).Text = "0.3";
                }
                motorSupplyCurrentSlider.Value = Convert.ToDouble((sender as TextBox).Text);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MotorSupplyCurrent_TextChanged - MotorSupplyCurrentScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region "Sliders"
        private void MotorSupplyCurrent_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            try
            {
                // Copying the new slider value into the text box raises TextChanged, which sets
                // the slider to the same value; the two handlers feed each other only while a
                // value differs.
                supplyCurrentTextBox.Text = Convert.ToString(e.NewValue);
                isTextboxUsed = false;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneLengthSlider_ValueChanged - ZoneLengthScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region "Input Preview"
        private void MotorSupplyCurrent_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                bool dotConditions = false;
                // A dot is allowed only if the box does not already contain one, so at most one
                // decimal point can be typed.
                if (e.Text == ".")
                {
                    if ((sender as TextBox).Text.Contains("."))
                    {
                        dotConditions = false;
                    }
                    else
                    {
                        dotConditions = true;
                    }
                }
                // Only the last character of the typed text is checked, and it must be a digit
                // unless the input is an allowed dot.
                if (!(Char.IsDigit(e.Text, e.Text.Length - 1) || (dotConditions == true)))
                {
                    // Marking the event handled stops the character from reaching the text box.
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MotorSupplyCurrent_PreviewTextInput - MotorSupplyCurrentScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #endregion
    }
}
