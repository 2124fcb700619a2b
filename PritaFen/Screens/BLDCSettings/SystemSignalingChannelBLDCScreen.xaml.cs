/*
 * Edits the motor-speed system signaling channel of the connected dual zone controller: a zone, a
 * Disabled or Enabled signal and a value from jerkSlider, all held in SSC_Motor_Speed of the
 * shared Module_Parameter_Object. LoadCurrentConfiguration fills the controls from that object,
 * and Cancel reloads them the same way. Save copies the controls back into the object and writes
 * it to the zone. The zone box shows a zone ID while its Tag holds the raw zone address, with 255
 * meaning no zone; GetZoneID and GetZoneAddress translate between the two.
 */
#pragma warning disable CS0108, CS0105, CS0067
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Markup;
using System.Windows.Threading;
using System.Threading;
using System.Text.RegularExpressions;
using System.Windows.Media.Animation;
using PritaFen;
using PritaFen.Classes;



namespace PritaFen.Screens.BLDCSettings
{
    public partial class SystemSignalingChannelBLDCScreen : System.Windows.Controls.Page
    {
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        public SystemSignalingChannelBLDCScreen()
        {

            this.InitializeComponent();
            System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
            LoadCurrentConfiguration();
            System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;

        }

        private void LoadCurrentConfiguration()
        {
            PritaFen.Classes.EZPlus_Parameter_Object paramObj;
            string[] optionsData =
            {
                "Disabled",
                "Enabled"
            };

            this.slugSignal.ItemsSource = optionsData;

            // Values are filled in only with a controller connected; offline, the controls are not
            // filled and a warning toast is shown instead.
            if (PritaFen.Classes.ZoneController.ControllerConnected)
            {
                paramObj = MainWindow.dualZoneController.Module_Parameter_Object;
                // The tooltip states the same ID range that Save_Click enforces.
                sscMotorSpeed.ToolTip = "Enter a value [" + MainWindow.minZoneID.ToString() + " - " + MainWindow.maxZoneID.ToString() + "]";

            }
            else
                paramObj = MainWindow.dualZoneController.Offline_Module_Parameter_Object;

            if (PritaFen.Classes.ZoneController.ControllerConnected)
                AssignValues(paramObj);
            else
                MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");
        }

        private void AssignValues(PritaFen.Classes.EZPlus_Parameter_Object paramObj)
        {
            // if zoneID is not 255 i.e., valid value
            if (paramObj.SSC_Motor_Speed.Zone != 255)
                this.sscMotorSpeed.Text = PritaFen.Classes.DZCSystemMap.GetZoneID(paramObj.SSC_Motor_Speed.Zone);
            else
                this.sscMotorSpeed.Text = "";

            // Tag keeps the raw zone byte, including 255, so Save can write it back unchanged when
            // the text box is left blank.
            this.sscMotorSpeed.Tag = Convert.ToInt32(paramObj.SSC_Motor_Speed.Zone);

            // any other signal can't be displayed in the combobox, so it is shown as enabled
            if (paramObj.SSC_Motor_Speed.Signal != 0 && paramObj.SSC_Motor_Speed.Signal != PritaFen.Classes.System_Signal_Channel_e.eSSC_PSS_CH0)
                this.slugSignal.SelectedIndex = 1;
            else
                this.slugSignal.SelectedIndex = (int)paramObj.SSC_Motor_Speed.Signal;


            jerkSlider.Value = paramObj.SSC_Motor_Speed.Type;
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                // Reloads from the in-memory parameter object, not from the device, so unsaved
                // edits in the controls are discarded.
                LoadCurrentConfiguration();
            }
            catch(Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneControlSignalsScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                this.Save.IsEnabled = false;
                if (PritaFen.Classes.ZoneController.ControllerConnected)
                {
                    // Blank or 0 skips the range check; any other ID must lie in minZoneID..maxZoneID.
                    if ((Convert.ToInt32(String.IsNullOrEmpty(this.sscMotorSpeed.Text) ? "0" : this.sscMotorSpeed.Text) != 0 && (Convert.ToInt32(String.IsNullOrEmpty(this.sscMotorSpeed.Text) ? "0" : this.sscMotorSpeed.Text) < MainWindow.minZoneID)) || Convert.ToInt32(String.IsNullOrEmpty(this.sscMotorSpeed.Text) ? "0" : this.sscMotorSpeed.Text) > MainWindow.maxZoneID)
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Entered Zone ID is invalid. Please enter a valid number [" + MainWindow.minZoneID.ToString() + " - " + MainWindow.maxZoneID.ToString() + "]");
                    else
                    {
                        // A blank box maps to 255 and leaves Tag as loaded; a typed ID is turned
                        // into its zone address. For example, leaving the box empty with Enabled
                        // selected writes back the zone the object already held.
                        if (Convert.ToByte((String.IsNullOrEmpty(this.sscMotorSpeed.Text) ? "255" : this.sscMotorSpeed.Text)) != 255)
                            sscMotorSpeed.Tag = DZCSystemMap.GetZoneAddress(Convert.ToByte((String.IsNullOrEmpty(this.sscMotorSpeed.Text) ? "255" : this.sscMotorSpeed.Text)));

                        MainWindow.dualZoneController.Module_Parameter_Object.SSC_Motor_Speed.Type = Convert.ToByte(jerkSlider.Value);
                        // The combo index is cast straight to the signal enum, so Disabled stores
                        // value 0 and Enabled stores the enum member numbered 1.
                        MainWindow.dualZoneController.Module_Parameter_Object.SSC_Motor_Speed.Signal = (PritaFen.Classes.System_Signal_Channel_e)(this.slugSignal.SelectedIndex);

                        // Disabled always stores zone 255, whatever the text box holds.
                        if (this.slugSignal.SelectedIndex == 0)
                            MainWindow.dualZoneController.Module_Parameter_Object.SSC_Motor_Speed.Zone = 255;
                        else
                            MainWindow.dualZoneController.Module_Parameter_Object.SSC_Motor_Speed.Zone = Convert.ToByte(this.sscMotorSpeed.Tag);

                        if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                        else
                        {
                            System.Threading.Thread.Sleep(0);
                            // After a failed write the object is read back from the zone so the
                            // in-memory values match the controller again before the error toast.
                            MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                            MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                        }
                    }
                }
                else
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a dual zone controller to enable this feature");

                // Refreshes the hosting frame after every save attempt, whether or not a
                // controller is connected.
                this.mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                // Conversion or communication exceptions are logged here, and no toast is shown
                // for them.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - PeerConsumedSignalsScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                // Re-enables Save and restores the cursor even after a logged exception.
                this.Save.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }

        }

        private void ZoneID_PreviewTextInput(object sender, System.Windows.Input.TextCompositionEventArgs e)
        {
            try
            {
                // The pattern matches any non-digit character, and marking the event handled drops
                // that input, so only digits reach the control through typing.
                e.Handled = new Regex("[^0-9]+").IsMatch(e.Text);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneID_PreviewTextInput - SystemSignalingChannelsBLDCScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        private void typeInc_PreviewTextInput(object sender, System.Windows.Input.TextCompositionEventArgs e)
        {
            try
            {
                // Same digits-only filter as ZoneID_PreviewTextInput.
                e.Handled = new Regex("[^0-9]+").IsMatch(e.Text);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "typeInc_PreviewTextInput - SystemSignalingChannelsBLDCScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }


    }

}
