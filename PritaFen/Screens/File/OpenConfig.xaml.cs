/*
 * Shows a configuration loaded from a file beside the settings it would replace, and writes it
 * when the user confirms. The constructor picks one of three layouts from MainWindow's controller
 * flags and offline selection. It then calls fill methods that set the Loaded_ objects or
 * ConfigFiles against either the live objects, when ZoneController reports a connection, or the
 * offline objects. Save_Click chooses its target with its own test. It hands single-zone targets
 * to copyInfo, writes parameters, logic blocks, configuration and optionally the BLDC profile to a
 * connected zone, or replaces the offline objects. Cancel and unloading set a page flag that turns
 * Open into a warning.
 */
using PritaFen.Classes;
using PritaFen.Classes.BLDCModels;
using PritaFen.Controls;
using PritaFen.Windows;
using System;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.File
{
    /// <summary>
    /// Interaction logic for OpenConfig.xaml
    /// </summary>
    public partial class OpenConfig : Page
    {
        /// <summary>
        /// Set by Cancel and by unloading the page. Once it is true, Open only shows a warning and
        /// writes nothing, and nothing on this page sets it back to false.
        /// </summary>
        private bool isCancelPressed = false;
        /// <summary>
        /// Resolved once, when the page is built. It is used only to switch to the Configuration
        /// tab after a successful open, and it is null if the application's main window is not a
        /// MainWindow.
        /// </summary>
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// Fills exactly one of the two comparison panels, chosen from the controller flags and the
        /// offline selection. The grid is for the single-zone settings; the scroll view is for the
        /// dual-zone settings plus, for BLDC, the motor profile.
        /// </summary>
        public OpenConfig()
        {
            // InitializeComponent sits inside the try as well, so a failure while building the
            // XAML tree is logged here rather than reaching whatever code created the page. In
            // that case every later step of the block is skipped: no fill runs, neither panel is
            // made visible, and only the finally block still runs.
            try
            {
                // Has to come first because every fill method below writes to named labels and
                // panels that exist only once this call has built them from the XAML. A fill
                // called before it would fail on the first label it touched, and its own catch
                // would log that instead.
                InitializeComponent();
                // The wait cursor covers the whole fill, and the finally block restores the arrow
                // even when a fill throws.
                Mouse.OverrideCursor = Cursors.Wait;
                // A DZC controller, or offline selection 3 or 4, takes the dual-zone panel;
                // everything else is compared through ConfigFiles. Save_Click chooses where to
                // write with its own test on the same flags, so keep the two in step or the panel
                // shown will not match what gets written.
                if (!(MainWindow.controllerIsDZC || MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4))
                {
                    // AssignValues catches and logs its own errors, so the grid is made visible
                    // below even when some rows were left unfilled.
                    ConfigFiles configFiles = MainWindow.configFiles;
                    // The ConfigFiles values are read from MainWindow's static once, while the
                    // page is built. A later change to that object is not reflected in the grid
                    // unless a new page is built, because nothing on this page refreshes the
                    // labels after construction.
                    AssignValues(configFiles);
                    // On this path only the grid's visibility is set here. AssignValues itself
                    // turns on the Controller and Preview headers, so the two headers appear only
                    // when this branch has been taken and AssignValues got past its first lines.
                    loadSelectedConfigGrid.Visibility = Visibility.Visible;
                }
                else if (MainWindow.controllerIsBLDC || MainWindow.offlineControllerSelected == 4)
                {
                    // The Loaded_ objects hold the file's values. AssignDZCValues picks the
                    // connected or offline objects to compare them with by itself.
                    EZPlus_Parameter_Object zoneParams = MainWindow.dualZoneController.Loaded_Module_Parameter_Object;
                    // This branch is reached only when the first test failed, so the BLDC flag
                    // alone never brings a controller here. A controller flagged BLDC but not DZC,
                    // with an offline selection other than 3 or 4, is still compared in the
                    // single-zone grid. Offline selection 4 reaches this branch even while
                    // controllerIsBLDC is false.
                    EZPlus_Configuration_Object zoneConfigs = MainWindow.dualZoneController.Loaded_Module_Configuration_Object;
                    // AssignDZCValues switches PreviewMode on for its special logic row and clears
                    // it again on a normal return. The BLDC fill that follows therefore starts
                    // with the flag false, unless the dual-zone fill threw after turning it on.
                    AssignDZCValues(zoneParams, zoneConfigs);
                    // The BLDC rows are filled after the dual-zone rows. Both fill methods catch
                    // and log their own errors, so a failure in one stops neither the other nor
                    // the panel from showing.
                    var profile = MainWindow.bldcController.Loaded_BLDC_Profile_Object;
                    // AssignBLDCValues picks the live or the offline profile to set beside the
                    // loaded one. It uses the same ZoneController.ControllerConnected test that
                    // the dual-zone fill just used, so both halves of the scroll view compare
                    // against the same side.
                    AssignBLDCValues(profile);
                    // Made visible only after both fills have returned, so the scroll view first
                    // appears with every row it will get already filled, rather than filling while
                    // on screen.
                    loadSelectedConfigScrollView.Visibility = Visibility.Visible;
                }
                else
                {
                    // Dual-zone without BLDC leaves the motor profile rows at the bottom of the
                    // scroll view blank.
                    EZPlus_Parameter_Object zoneParams = MainWindow.dualZoneController.Loaded_Module_Parameter_Object;
                    EZPlus_Configuration_Object zoneConfigs = MainWindow.dualZoneController.Loaded_Module_Configuration_Object;
                    // Example: a controller flagged DZC but not BLDC ends up here, and so does
                    // offline selection 3 while controllerIsBLDC is false. Only AssignDZCValues
                    // runs on this path. Offline selection 4 never gets here, because the branch
                    // above takes it first.
                    AssignDZCValues(zoneParams, zoneConfigs);
                    loadSelectedConfigScrollView.Visibility = Visibility.Visible;
                }
            }
            catch (Exception ex)
            {
                // Only ex.Message is logged. An exception that reaches here can leave both panels
                // hidden, so the page opens empty.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "OpenConfig", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Setting Cursors.Arrow, rather than clearing the override with null, leaves an
                // application-wide arrow override in force after construction. Save_Click ends the
                // same way, so whichever of the two ran last, the override left behind is the
                // arrow.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Fills the BLDC motor profile rows. In each row the first value label shows the
        /// controller's profile and the _Val label shows the loaded file's. A _Val label turns bold
        /// green when its raw value differs from the controller's.
        /// </summary>
        private void AssignBLDCValues(EZPlus_BLDC_Profile_Object loadProfile)
        {
            // Any exception is caught at the end of the method, whether it comes from a lookup or
            // from a profile object that is null. Rows filled before the failing one keep their
            // new text, and rows after it keep whatever they held before. A partial table can
            // therefore be shown with no on-screen warning.
            try
            {
                EZPlus_BLDC_Profile_Object fromProfile;
                // Connected reads the live profile object; otherwise the offline profile is the
                // comparison source.
                if (ZoneController.ControllerConnected)
                {
                    // ControllerConnected is a static read at fill time. If the connection state
                    // changes after the page is built, the left column still shows the profile
                    // chosen here. Save_Click tests the connection again when Open is clicked and
                    // may pick the other target.
                    fromProfile = MainWindow.bldcController.BLDC_Profile_Object;
                }
                else
                {
                    // Offline_BLDC_Profile_Object is also the slot that Save_Click replaces for
                    // offline selection 4. After an offline Open, a page built again with the same
                    // loaded profile shows no highlighted BLDC rows.
                    fromProfile = MainWindow.bldcController.Offline_BLDC_Profile_Object;
                }

                // Both columns go through the same configVal lookup, but the highlight below tests
                // the raw Accel_Ramp values. Two stored values that the lookup renders as the same
                // text would still be marked as different.
                accel_ramp.Content = MainWindow.configVal.GetAccelRampString(fromProfile.Accel_Ramp);
                accel_ramp_Val.Content = MainWindow.configVal.GetAccelRampString(loadProfile.Accel_Ramp);
                // Each row is reset to black and normal weight before the compare, so a matching
                // row never keeps a highlight from an earlier fill.
                accel_ramp_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                accel_ramp_Val.FontWeight = FontWeights.Normal;
                // Only a difference in the file's value turns the row. The left label never
                // changes colour or weight in any row of this method, so the controller column
                // stays plain throughout.
                if (loadProfile.Accel_Ramp != fromProfile.Accel_Ramp)
                {
                    // Opaque green (ARGB 255, 96, 200, 0) marks a value the file would change.
                    // Every highlighted row on this page uses this same colour.
                    accel_ramp_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    accel_ramp_Val.FontWeight = FontWeights.Bold;
                }

                // Brake mode, and each row after it, repeats the accel row's four steps: left
                // text, right text, reset to black and normal, then the raw compare. A new profile
                // row needs all four, or its label can keep a highlight from an earlier fill.
                brake_mode.Content = MainWindow.configVal.GetBrakeModeString(fromProfile.Brake_Mode);
                brake_mode_Val.Content = MainWindow.configVal.GetBrakeModeString(loadProfile.Brake_Mode);
                brake_mode_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                brake_mode_Val.FontWeight = FontWeights.Normal;
                if (loadProfile.Brake_Mode != fromProfile.Brake_Mode)
                {
                    brake_mode_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    brake_mode_Val.FontWeight = FontWeights.Bold;
                }

                // Decel_Ramp has its own lookup, GetDecelRampString, separate from
                // GetAccelRampString. The two ramp rows can therefore present their values in
                // different forms even when the stored numbers are equal.
                decel_ramp.Content = MainWindow.configVal.GetDecelRampString(fromProfile.Decel_Ramp);
                decel_ramp_Val.Content = MainWindow.configVal.GetDecelRampString(loadProfile.Decel_Ramp);
                decel_ramp_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                decel_ramp_Val.FontWeight = FontWeights.Normal;
                if (loadProfile.Decel_Ramp != fromProfile.Decel_Ramp)
                {
                    decel_ramp_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    decel_ramp_Val.FontWeight = FontWeights.Bold;
                }

                // Hold_Mode is compared on the raw field like the other mode rows. Its text comes
                // from GetHoldModeString on each side, so equal values are formatted identically
                // in both columns.
                hold_mode.Content = MainWindow.configVal.GetHoldModeString(fromProfile.Hold_Mode);
                hold_mode_Val.Content = MainWindow.configVal.GetHoldModeString(loadProfile.Hold_Mode);
                hold_mode_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                hold_mode_Val.FontWeight = FontWeights.Normal;
                if (loadProfile.Hold_Mode != fromProfile.Hold_Mode)
                {
                    hold_mode_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    hold_mode_Val.FontWeight = FontWeights.Bold;
                }

                // Max_Motor_Current is held in tenths of an ampere: a stored 25 shows as "2.5A"
                // and 123 as "12.3A". The highlight compares the raw integers, not the text. N1
                // follows the current culture, so the decimal separator can be a comma.
                max_motor_current.Content = (((double)fromProfile.Max_Motor_Current / 10).ToString("N1") + "A");
                max_motor_current_Val.Content = (((double)loadProfile.Max_Motor_Current / 10).ToString("N1") + "A");
                max_motor_current_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                max_motor_current_Val.FontWeight = FontWeights.Normal;
                // Example: a controller value of 25 and a file value of 30 render as "2.5A" and
                // "3.0A". Because 30 differs from 25, the file label turns bold green; 25 against
                // 25 leaves it black and normal.
                if (loadProfile.Max_Motor_Current != fromProfile.Max_Motor_Current)
                {
                    max_motor_current_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    max_motor_current_Val.FontWeight = FontWeights.Bold;
                }

                motor_forward_rotation.Content = MainWindow.configVal.GetForwardRotationString(fromProfile.Motor_Forward_Rotation);
                motor_forward_rotation_Val.Content = MainWindow.configVal.GetForwardRotationString(loadProfile.Motor_Forward_Rotation);
                motor_forward_rotation_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                motor_forward_rotation_Val.FontWeight = FontWeights.Normal;
                if (loadProfile.Motor_Forward_Rotation != fromProfile.Motor_Forward_Rotation)
                {
                    motor_forward_rotation_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    motor_forward_rotation_Val.FontWeight = FontWeights.Bold;
                }

                // Motor_Model_ID is shown through GetMotorModelString rather than as the raw ID,
                // while the test below still compares the IDs themselves.
                motor_model_id.Content = MainWindow.configVal.GetMotorModelString(fromProfile.Motor_Model_ID);
                motor_model_id_Val.Content = MainWindow.configVal.GetMotorModelString(loadProfile.Motor_Model_ID);
                motor_model_id_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                motor_model_id_Val.FontWeight = FontWeights.Normal;
                if (loadProfile.Motor_Model_ID != fromProfile.Motor_Model_ID)
                {
                    motor_model_id_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    motor_model_id_Val.FontWeight = FontWeights.Bold;
                }
                
                // Restart_Mode follows the same pattern. Like the other mode rows, it has no
                // scaling step between the stored value and the lookup.
                restart_mode.Content = MainWindow.configVal.GetRestartModeString(fromProfile.Restart_Mode);
                restart_mode_Val.Content = MainWindow.configVal.GetRestartModeString(loadProfile.Restart_Mode);
                restart_mode_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                restart_mode_Val.FontWeight = FontWeights.Normal;
                if (loadProfile.Restart_Mode != fromProfile.Restart_Mode)
                {
                    restart_mode_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    restart_mode_Val.FontWeight = FontWeights.Bold;
                }

                // Set_Point_Tolerance is handed straight to GetSetPointToleranceString, so any
                // unit or scaling for this row lives in that lookup. Max_Motor_Current, by
                // contrast, is scaled by this method itself.
                set_point_tolerance.Content = MainWindow.configVal.GetSetPointToleranceString(fromProfile.Set_Point_Tolerance);
                set_point_tolerance_Val.Content = MainWindow.configVal.GetSetPointToleranceString(loadProfile.Set_Point_Tolerance);
                set_point_tolerance_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                set_point_tolerance_Val.FontWeight = FontWeights.Normal;
                if (loadProfile.Set_Point_Tolerance != fromProfile.Set_Point_Tolerance)
                {
                    set_point_tolerance_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    set_point_tolerance_Val.FontWeight = FontWeights.Bold;
                }

                // Speed_Set_Point is shown raw, with no scaling or unit.
                speed_set_point.Content = fromProfile.Speed_Set_Point;
                // Content receives the raw value rather than a string. WPF renders a non-string,
                // non-element Content through its ToString, so the text follows that type's
                // default formatting in the current culture.
                speed_set_point_Val.Content = loadProfile.Speed_Set_Point;
                speed_set_point_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                speed_set_point_Val.FontWeight = FontWeights.Normal;
                if (loadProfile.Speed_Set_Point != fromProfile.Speed_Set_Point)
                {
                    speed_set_point_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    speed_set_point_Val.FontWeight = FontWeights.Bold;
                }

                // Leaves PreviewMode false on the way out, as the other fill methods do. An
                // exception thrown earlier skips this line and is only logged.
                if (MainWindow.PreviewMode)
                {
                    // PreviewMode is a static on MainWindow, so leaving it true would carry over
                    // into any other code that reads the flag after this page is built. Clearing
                    // it here stops a completed fill from leaving it set.
                    MainWindow.PreviewMode = false;
                }
            }
            catch (Exception ex)
            {
                // The entry carries MainWindow.modelNum and the local time as text alongside the
                // message. Nothing is shown on screen for a failed BLDC fill.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignBLDCValues - LoadDefaultsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Fills the dual-zone rows of the scroll view. The left value label shows the controller's
        /// (or offline) value and the "current..." label shows the loaded file's value, highlighted
        /// bold green when the two differ. Parameter rows compare loadParams with fromParams;
        /// configuration rows compare loadConfig with fromConfig.
        /// </summary>
        private void AssignDZCValues(EZPlus_Parameter_Object loadParams, EZPlus_Configuration_Object loadConfig)
        {
            // As in the BLDC fill, an exception ends this fill at the failing row and is logged at
            // the bottom, and the rows after it keep their previous content.
            try
            {
                // The two source objects are chosen together from one test, so within a single
                // fill the parameter rows and the configuration rows always compare against the
                // same side, live or offline.
                EZPlus_Parameter_Object fromParams;
                EZPlus_Configuration_Object fromConfig;
                // The connection state is read here, at fill time, to choose between the live
                // objects and the offline objects.
                if (ZoneController.ControllerConnected)
                {
                    // Save_Click assigns the Loaded_ objects to Module_Parameter_Object and
                    // Module_Configuration_Object just before writing them. After a connected
                    // Open, this column therefore reads the objects that were assigned from the
                    // file.
                    fromParams = MainWindow.dualZoneController.Module_Parameter_Object;
                    fromConfig = MainWindow.dualZoneController.Module_Configuration_Object;
                }
                else
                {
                    // The Offline_ objects are the slots Save_Click replaces when no controller is
                    // connected. An offline Open followed by a fresh page with the same loaded
                    // objects compares the file against itself, and no dual-zone row is
                    // highlighted.
                    fromParams = MainWindow.dualZoneController.Offline_Module_Parameter_Object;
                    fromConfig = MainWindow.dualZoneController.Offline_Module_Configuration_Object;
                }
                // Sleep Timer
                sleepTimerDzcVal.Content = MainWindow.configVal.GetSleepTimerString(fromParams.Sleep_Timer);
                // Sleep_Timer goes through GetSleepTimerString, the same lookup the single-zone
                // grid uses for SleepTimer, so both panels present this setting in one format.
                currentSleepTimerDzcVal.Content = MainWindow.configVal.GetSleepTimerString(loadParams.Sleep_Timer);
                currentSleepTimerDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSleepTimerDzcVal.FontWeight = FontWeights.Normal;
                if (loadParams.Sleep_Timer != fromParams.Sleep_Timer)
                {
                    currentSleepTimerDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSleepTimerDzcVal.FontWeight = FontWeights.Bold;
                }

                // Singulate Slug
                singulateSlugDzcVal.Content = MainWindow.configVal.GetSingulateSlugString((int)fromParams.Slug_Mode);
                // Slug_Mode is cast to int only for the text lookup; the highlight compares the
                // field itself.
                currentSingulateSlugDzcVal.Content = MainWindow.configVal.GetSingulateSlugString((int)loadParams.Slug_Mode);
                currentSingulateSlugDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSingulateSlugDzcVal.FontWeight = FontWeights.Normal;
                if (loadParams.Slug_Mode != fromParams.Slug_Mode)
                {
                    currentSingulateSlugDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSingulateSlugDzcVal.FontWeight = FontWeights.Bold;
                }

                // Jam Protection Status
                jamProtectionDzcVal.Content = MainWindow.configVal.GetStatusString((int)(byte)fromParams.Jam_Enable);
                // Jam_Enable is narrowed to byte before int, so only its low eight bits reach the
                // status lookup.
                currentJamProtectionDzcVal.Content = MainWindow.configVal.GetStatusString((int)(byte)loadParams.Jam_Enable);
                currentJamProtectionDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentJamProtectionDzcVal.FontWeight = FontWeights.Normal;
                // The compare uses the whole Jam_Enable value, not the narrowed byte the lookup
                // received. If the field holds more than eight bits, the highlight can differ from
                // what the two texts suggest.
                if (loadParams.Jam_Enable != fromParams.Jam_Enable)
                {
                    currentJamProtectionDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentJamProtectionDzcVal.FontWeight = FontWeights.Bold;
                }

                // Diffuse Sensitivity
                diffuseSensitivityDzcVal.Content = Convert.ToString(fromParams.Diffuse_Attenuation + 1);
                // Diffuse_Attenuation is shown one-based: a stored 0 shows as "1" and 7 as "8".
                // The highlight compares the stored values.
                currentDiffuseSensitivityDzcVal.Content = Convert.ToString(loadParams.Diffuse_Attenuation + 1);
                currentDiffuseSensitivityDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentDiffuseSensitivityDzcVal.FontWeight = FontWeights.Normal;
                if (loadParams.Diffuse_Attenuation != fromParams.Diffuse_Attenuation)
                {
                    currentDiffuseSensitivityDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentDiffuseSensitivityDzcVal.FontWeight = FontWeights.Bold;
                }

                // Zone Operating Mode
                zoneOperatingModeDzcVal.Content = MainWindow.configVal.GetZoneOperatingModeString((int)fromParams.Zone_Length_Mode);
                // The Zone Operating Mode row is driven by Zone_Length_Mode.
                currentZoneOperatingModeDzcVal.Content = MainWindow.configVal.GetZoneOperatingModeString((int)loadParams.Zone_Length_Mode);
                // Zone_Length_Mode is cast to int only for the text, as Slug_Mode is. The test
                // below compares the fields as they are stored.
                currentZoneOperatingModeDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneOperatingModeDzcVal.FontWeight = FontWeights.Normal;
                if (loadParams.Zone_Length_Mode != fromParams.Zone_Length_Mode)
                {
                    currentZoneOperatingModeDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneOperatingModeDzcVal.FontWeight = FontWeights.Bold;
                }

                // Sensor Configuration
                sensorConfigDzcVal.Content = MainWindow.configVal.GetSensorConfigurationString((int)fromParams.Transducer_Mode);
                // The Sensor Configuration row is driven by Transducer_Mode.
                currentSensorConfigDzcVal.Content = MainWindow.configVal.GetSensorConfigurationString((int)loadParams.Transducer_Mode);
                // Transducer_Mode is handled the same way: an int cast for
                // GetSensorConfigurationString, and the raw field for the test.
                currentSensorConfigDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSensorConfigDzcVal.FontWeight = FontWeights.Normal;
                if (loadParams.Transducer_Mode != fromParams.Transducer_Mode)
                {
                    currentSensorConfigDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSensorConfigDzcVal.FontWeight = FontWeights.Bold;
                }

                // Zone Stop Mode
                zoneStopModeDzcVal.Content = MainWindow.configVal.GetZoneStopModeString(fromParams.Zone_Stop_Mode);
                currentZoneStopModeDzcVal.Content = MainWindow.configVal.GetZoneStopModeString(loadParams.Zone_Stop_Mode);
                currentZoneStopModeDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneStopModeDzcVal.FontWeight = FontWeights.Normal;
                if (loadParams.Zone_Stop_Mode != fromParams.Zone_Stop_Mode)
                {
                    currentZoneStopModeDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneStopModeDzcVal.FontWeight = FontWeights.Bold;
                }

                // Accumulation Delay
                accumulationDelayDzcVal.Content = MainWindow.configVal.GetAccumulationDelayString((byte)fromParams.Transport_Mode);
                // The Accumulation Delay row is driven by Transport_Mode, narrowed to byte for the
                // lookup.
                currentAccumulationDelayDzcVal.Content = MainWindow.configVal.GetAccumulationDelayString((byte)loadParams.Transport_Mode);
                // The narrowing keeps only the low eight bits of Transport_Mode for the text,
                // while the highlight compares the whole field. Two values that share their low
                // eight bits would show the same text yet still be marked.
                currentAccumulationDelayDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentAccumulationDelayDzcVal.FontWeight = FontWeights.Normal;
                if (loadParams.Transport_Mode != fromParams.Transport_Mode)
                {
                    currentAccumulationDelayDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentAccumulationDelayDzcVal.FontWeight = FontWeights.Bold;
                }

                // Loading Timer
                loadingZoneFunctionDzcVal.Content = MainWindow.configVal.GetTimerString(fromParams.Loading_Zone_Timer);
                // The Loading Zone Function row shows Loading_Zone_Timer, formatted as a timer.
                currentLoadingZoneFunctionDzcVal.Content = MainWindow.configVal.GetTimerString(loadParams.Loading_Zone_Timer);
                // Loading_Zone_Timer, Transport_Delay_Timer two rows down and NBEZ_Brake_Timer
                // further on all share GetTimerString. The single-zone grid's loading and
                // unloading rows use it too, so a change to that lookup reaches all of these rows
                // at once.
                currentLoadingZoneFunctionDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentLoadingZoneFunctionDzcVal.FontWeight = FontWeights.Normal;
                if (loadParams.Loading_Zone_Timer != fromParams.Loading_Zone_Timer)
                {
                    currentLoadingZoneFunctionDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentLoadingZoneFunctionDzcVal.FontWeight = FontWeights.Bold;
                }

                // Unloading Timer
                unloadingZoneFunctionDzcVal.Content = MainWindow.configVal.GetTimerString(fromParams.Transport_Delay_Timer);
                // The Unloading Zone Function row shows Transport_Delay_Timer, formatted as a
                // timer.
                currentUnloadingZoneFunctionDzcVal.Content = MainWindow.configVal.GetTimerString(loadParams.Transport_Delay_Timer);
                currentUnloadingZoneFunctionDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentUnloadingZoneFunctionDzcVal.FontWeight = FontWeights.Normal;
                if (loadParams.Transport_Delay_Timer != fromParams.Transport_Delay_Timer)
                {
                    currentUnloadingZoneFunctionDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentUnloadingZoneFunctionDzcVal.FontWeight = FontWeights.Bold;
                }

                // PreviewMode is false while the controller's label is built and true while the
                // file's label is built. CalculateSpecialLogicPreviewLabel calls
                // IdentifyCurrentLogic, so keep the order flag first, then call, for each of the
                // two labels.
                MainWindow.PreviewMode = false;
                // The block count comes from the argument, but the IdentifyCurrentLogic part
                // merged into it takes no argument. Any difference that part makes between the
                // controller label and the file label can only come from state held outside the
                // parameter objects, such as PreviewMode.
                splLogicFuncDzcVal.Content = CalculateSpecialLogicPreviewLabel(fromParams);
                MainWindow.PreviewMode = true;
                // The call returns with PreviewMode still true. The flag stays on while every row
                // below is filled and is cleared only at the end of this method.
                currentSplLogicFuncDzcVal.Content = CalculateSpecialLogicPreviewLabel(loadParams);
                currentSplLogicFuncDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSplLogicFuncDzcVal.FontWeight = FontWeights.Normal;
                // Compared as text, because the label merges four logic blocks with
                // IdentifyCurrentLogic. Two different block sets that both show "Multiple..." are
                // not highlighted.
                if (currentSplLogicFuncDzcVal.Content.ToString() != splLogicFuncDzcVal.Content.ToString())
                {
                    // Example: IdentifyCurrentLogic returns "Empty" both times, the controller has
                    // no block in use and reads "Empty", and the file has only block 3 set and
                    // reads that block's ID text. The texts differ, so the file label turns bold
                    // green.
                    currentSplLogicFuncDzcVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSplLogicFuncDzcVal.FontWeight = FontWeights.Bold;
                }

                // Cascaded_Release_Timer has its own formatter, GetCascadeReleaseTimerString,
                // rather than the GetTimerString shared by the other timer rows, so its text can
                // differ in form from theirs.
                cascadeReleaseTimerVal.Content = MainWindow.configVal.GetCascadeReleaseTimerString(fromParams.Cascaded_Release_Timer);
                currentCascadeReleaseTimerVal.Content = MainWindow.configVal.GetCascadeReleaseTimerString(loadParams.Cascaded_Release_Timer);
                currentCascadeReleaseTimerVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentCascadeReleaseTimerVal.FontWeight = FontWeights.Normal;
                if (loadParams.Cascaded_Release_Timer != fromParams.Cascaded_Release_Timer)
                {
                    currentCascadeReleaseTimerVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentCascadeReleaseTimerVal.FontWeight = FontWeights.Bold;
                }

                // The Reflex Operation row is driven by Smart_PR_Mode.
                reflexOperationVal.Content = MainWindow.configVal.GetReflexOperationString(fromParams.Smart_PR_Mode);
                currentReflexOperationVal.Content = MainWindow.configVal.GetReflexOperationString(loadParams.Smart_PR_Mode);
                currentReflexOperationVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentReflexOperationVal.FontWeight = FontWeights.Normal;
                if (loadParams.Smart_PR_Mode != fromParams.Smart_PR_Mode)
                {
                    currentReflexOperationVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentReflexOperationVal.FontWeight = FontWeights.Bold;
                }

                zoneKillModeVal.Content = MainWindow.configVal.GetZoneKillModeString(fromParams.Zone_Kill_Mode);
                currentZoneKillModeVal.Content = MainWindow.configVal.GetZoneKillModeString(loadParams.Zone_Kill_Mode);
                currentZoneKillModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneKillModeVal.FontWeight = FontWeights.Normal;
                if (loadParams.Zone_Kill_Mode != fromParams.Zone_Kill_Mode)
                {
                    currentZoneKillModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneKillModeVal.FontWeight = FontWeights.Bold;
                }

                // Singulation_Mode is a separate field from Slug_Mode, which drives the Singulate
                // Slug row near the top. The two rows are filled and compared independently, and a
                // file can change one without the other.
                singulationModeVal.Content = MainWindow.configVal.GetSingulationModeString(fromParams.Singulation_Mode);
                currentSingulationModeVal.Content = MainWindow.configVal.GetSingulationModeString(loadParams.Singulation_Mode);
                currentSingulationModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSingulationModeVal.FontWeight = FontWeights.Normal;
                if (loadParams.Singulation_Mode != fromParams.Singulation_Mode)
                {
                    currentSingulationModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSingulationModeVal.FontWeight = FontWeights.Bold;
                }

                jamTimerVal.Content = MainWindow.configVal.GetJamTimerString(fromParams.Jam_Timer);
                currentJamTimerVal.Content = MainWindow.configVal.GetJamTimerString(loadParams.Jam_Timer);
                currentJamTimerVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentJamTimerVal.FontWeight = FontWeights.Normal;
                if (loadParams.Jam_Timer != fromParams.Jam_Timer)
                {
                    currentJamTimerVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentJamTimerVal.FontWeight = FontWeights.Bold;
                }

                // Convert.ToInt32 hands the enum's numeric value to the status lookup.
                reverseOperationVal.Content = MainWindow.configVal.GetStatusString(Convert.ToInt32(fromParams.Reverse_Operation));
                currentReverseOperationVal.Content = MainWindow.configVal.GetStatusString(Convert.ToInt32(loadParams.Reverse_Operation));
                currentReverseOperationVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentReverseOperationVal.FontWeight = FontWeights.Normal;
                if (loadParams.Reverse_Operation != fromParams.Reverse_Operation)
                {
                    currentReverseOperationVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentReverseOperationVal.FontWeight = FontWeights.Bold;
                }

                // NBEZ_Brake_Timer is a parameter field shown through the shared timer lookup. The
                // NBEZ_Brake_Zone row further down reads a configuration field, so the two NBEZ
                // rows come from different objects.
                nbezBrakeTimerVal.Content = MainWindow.configVal.GetTimerString(fromParams.NBEZ_Brake_Timer);
                currentNbezBrakeTimerVal.Content = MainWindow.configVal.GetTimerString(loadParams.NBEZ_Brake_Timer);
                currentNbezBrakeTimerVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentNbezBrakeTimerVal.FontWeight = FontWeights.Normal;
                if (loadParams.NBEZ_Brake_Timer != fromParams.NBEZ_Brake_Timer)
                {
                    currentNbezBrakeTimerVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentNbezBrakeTimerVal.FontWeight = FontWeights.Bold;
                }

                // Conveyor_Speed goes through GetConveyorSpeedString and is compared raw, like the
                // other parameter rows.
                conveyorSpeedVal.Content = MainWindow.configVal.GetConveyorSpeedString(fromParams.Conveyor_Speed);
                currentConveyorSpeedVal.Content = MainWindow.configVal.GetConveyorSpeedString(loadParams.Conveyor_Speed);
                currentConveyorSpeedVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentConveyorSpeedVal.FontWeight = FontWeights.Normal;
                if (loadParams.Conveyor_Speed != fromParams.Conveyor_Speed)
                {
                    currentConveyorSpeedVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentConveyorSpeedVal.FontWeight = FontWeights.Bold;
                }

                zoneLengthVal.Content = MainWindow.configVal.GetZoneLengthString(fromParams.Zone_Length);
                currentZoneLengthVal.Content = MainWindow.configVal.GetZoneLengthString(loadParams.Zone_Length);
                currentZoneLengthVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneLengthVal.FontWeight = FontWeights.Normal;
                if (loadParams.Zone_Length != fromParams.Zone_Length)
                {
                    currentZoneLengthVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneLengthVal.FontWeight = FontWeights.Bold;
                }

                // The SSC rows show and compare only the Signal member of each channel; the other
                // members of those objects are ignored here.
                sscSlugSignalVal.Content = MainWindow.configVal.GetChannelSignalString(fromParams.SSC_Slug_Mode.Signal);
                currentSscSlugSignalVal.Content = MainWindow.configVal.GetChannelSignalString(loadParams.SSC_Slug_Mode.Signal);
                currentSscSlugSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSscSlugSignalVal.FontWeight = FontWeights.Normal;
                if (loadParams.SSC_Slug_Mode.Signal != fromParams.SSC_Slug_Mode.Signal)
                {
                    currentSscSlugSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSscSlugSignalVal.FontWeight = FontWeights.Bold;
                }

                // SSC_Direction, SSC_Zone_Kill and the three SSC channels below repeat the slug
                // row's Signal-only pattern, each through GetChannelSignalString.
                sscDirectionVal.Content = MainWindow.configVal.GetChannelSignalString(fromParams.SSC_Direction.Signal);
                currentSscDirectionVal.Content = MainWindow.configVal.GetChannelSignalString(loadParams.SSC_Direction.Signal);
                currentSscDirectionVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSscDirectionVal.FontWeight = FontWeights.Normal;
                if (loadParams.SSC_Direction.Signal != fromParams.SSC_Direction.Signal)
                {
                    currentSscDirectionVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSscDirectionVal.FontWeight = FontWeights.Bold;
                }

                sscZoneKillVal.Content = MainWindow.configVal.GetChannelSignalString(fromParams.SSC_Zone_Kill.Signal);
                currentSscZoneKillVal.Content = MainWindow.configVal.GetChannelSignalString(loadParams.SSC_Zone_Kill.Signal);
                currentSscZoneKillVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSscZoneKillVal.FontWeight = FontWeights.Normal;
                if (loadParams.SSC_Zone_Kill.Signal != fromParams.SSC_Zone_Kill.Signal)
                {
                    currentSscZoneKillVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSscZoneKillVal.FontWeight = FontWeights.Bold;
                }

                sscChannel1Val.Content = MainWindow.configVal.GetChannelSignalString(fromParams.SSC_Channel_1.Signal);
                currentSscChannel1Val.Content = MainWindow.configVal.GetChannelSignalString(loadParams.SSC_Channel_1.Signal);
                currentSscChannel1Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSscChannel1Val.FontWeight = FontWeights.Normal;
                if (loadParams.SSC_Channel_1.Signal != fromParams.SSC_Channel_1.Signal)
                {
                    currentSscChannel1Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSscChannel1Val.FontWeight = FontWeights.Bold;
                }

                sscChannel2Val.Content = MainWindow.configVal.GetChannelSignalString(fromParams.SSC_Channel_2.Signal);
                currentSscChannel2Val.Content = MainWindow.configVal.GetChannelSignalString(loadParams.SSC_Channel_2.Signal);
                currentSscChannel2Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSscChannel2Val.FontWeight = FontWeights.Normal;
                if (loadParams.SSC_Channel_2.Signal != fromParams.SSC_Channel_2.Signal)
                {
                    currentSscChannel2Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSscChannel2Val.FontWeight = FontWeights.Bold;
                }

                sscChannel3Val.Content = MainWindow.configVal.GetChannelSignalString(fromParams.SSC_Channel_3.Signal);
                currentSscChannel3Val.Content = MainWindow.configVal.GetChannelSignalString(loadParams.SSC_Channel_3.Signal);
                currentSscChannel3Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSscChannel3Val.FontWeight = FontWeights.Normal;
                if (loadParams.SSC_Channel_3.Signal != fromParams.SSC_Channel_3.Signal)
                {
                    currentSscChannel3Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSscChannel3Val.FontWeight = FontWeights.Bold;
                }

                // From here on, the rows come from the configuration objects rather than the
                // parameter objects.
                aceOperationVal.Content = MainWindow.configVal.GetAceOperationString(fromConfig.ACE_Zone_OpType);
                currentAceOperationVal.Content = MainWindow.configVal.GetAceOperationString(loadConfig.ACE_Zone_OpType);
                currentAceOperationVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentAceOperationVal.FontWeight = FontWeights.Normal;
                // ACE_Zone_OpType is one of the ten fields Save_Click tests to choose its
                // protection-guarded configuration path. When connected, this row compares the
                // same two objects that test compares. If neither object changes before Open, a
                // highlight here means that path will run.
                if (loadConfig.ACE_Zone_OpType != fromConfig.ACE_Zone_OpType)
                {
                    currentAceOperationVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentAceOperationVal.FontWeight = FontWeights.Bold;
                }

                logicalPlacementVal.Content = MainWindow.configVal.GetLogicalPlacementString(fromConfig.ACE_Swap_Logic);
                currentLogicalPlacementVal.Content = MainWindow.configVal.GetLogicalPlacementString(loadConfig.ACE_Swap_Logic);
                currentLogicalPlacementVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentLogicalPlacementVal.FontWeight = FontWeights.Normal;
                // ACE_Swap_Logic is another of the ten guarded fields, so a highlight on this row
                // also sends a connected Open through the guarded path.
                if (loadConfig.ACE_Swap_Logic != fromConfig.ACE_Swap_Logic)
                {
                    currentLogicalPlacementVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentLogicalPlacementVal.FontWeight = FontWeights.Bold;
                }

                defaultProductFlowVal.Content = MainWindow.configVal.GetDefaultProductFlowString(fromConfig.Product_Flow);
                currentDefaultProductFlowVal.Content = MainWindow.configVal.GetDefaultProductFlowString(loadConfig.Product_Flow);
                currentDefaultProductFlowVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentDefaultProductFlowVal.FontWeight = FontWeights.Normal;
                // Product_Flow is guarded the same way, and Save_Click tests it on the raw values,
                // matching this row's test.
                if (loadConfig.Product_Flow != fromConfig.Product_Flow)
                {
                    currentDefaultProductFlowVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentDefaultProductFlowVal.FontWeight = FontWeights.Bold;
                }

                zoneLocationVal.Content = MainWindow.configVal.GetZoneLocationString(fromConfig.Zone_Placement);
                currentZoneLocationVal.Content = MainWindow.configVal.GetZoneLocationString(loadConfig.Zone_Placement);
                currentZoneLocationVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneLocationVal.FontWeight = FontWeights.Normal;
                // Zone_Placement is one of the guarded fields as well, tested raw both here and in
                // Save_Click.
                if (loadConfig.Zone_Placement != fromConfig.Zone_Placement)
                {
                    currentZoneLocationVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneLocationVal.FontWeight = FontWeights.Bold;
                }

                zoneControlModeVal.Content = MainWindow.configVal.GetZoneControlModeString(fromConfig.Zone_Control_Mode);
                currentZoneControlModeVal.Content = MainWindow.configVal.GetZoneControlModeString(loadConfig.Zone_Control_Mode);
                currentZoneControlModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneControlModeVal.FontWeight = FontWeights.Normal;
                // Zone_Control_Mode is guarded too, so its row and Save_Click's path choice look
                // at the same pair of values when connected.
                if (loadConfig.Zone_Control_Mode != fromConfig.Zone_Control_Mode)
                {
                    currentZoneControlModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneControlModeVal.FontWeight = FontWeights.Bold;
                }

                zoneActuationTypeVal.Content = MainWindow.configVal.GetZoneActuationTypeString(fromConfig.Zone_Actuation_Type);
                currentZoneActuationTypeVal.Content = MainWindow.configVal.GetZoneActuationTypeString(loadConfig.Zone_Actuation_Type);
                currentZoneActuationTypeVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneActuationTypeVal.FontWeight = FontWeights.Normal;
                // Zone_Actuation_Type is the last of the six guarded fields shown in a row of
                // their own. The other four are the zone kill source and polarity and PSS channels
                // 1 and 2.
                if (loadConfig.Zone_Actuation_Type != fromConfig.Zone_Actuation_Type)
                {
                    currentZoneActuationTypeVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneActuationTypeVal.FontWeight = FontWeights.Bold;
                }

                pssChannel1Val.Content = MainWindow.configVal.GetPssChannelString(fromConfig.PSS_Channel_1);
                currentPSSChannel1Val.Content = MainWindow.configVal.GetPssChannelString(loadConfig.PSS_Channel_1);
                currentPSSChannel1Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentPSSChannel1Val.FontWeight = FontWeights.Normal;
                // PSS channels 1 and 2 are guarded in Save_Click. Channel 3, channel 4 and Aux
                // Port Output are not, so a file that changes only those three is written through
                // the single configuration write.
                if (loadConfig.PSS_Channel_1 != fromConfig.PSS_Channel_1)
                {
                    currentPSSChannel1Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentPSSChannel1Val.FontWeight = FontWeights.Bold;
                }

                pssChannel2Val.Content = MainWindow.configVal.GetPssChannelString(fromConfig.PSS_Channel_2);
                currentPSSChannel2Val.Content = MainWindow.configVal.GetPssChannelString(loadConfig.PSS_Channel_2);
                currentPSSChannel2Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentPSSChannel2Val.FontWeight = FontWeights.Normal;
                if (loadConfig.PSS_Channel_2 != fromConfig.PSS_Channel_2)
                {
                    currentPSSChannel2Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentPSSChannel2Val.FontWeight = FontWeights.Bold;
                }

                // Aux Port Output uses the same PSS channel text lookup as the PSS channel rows.
                auxPortOutputVal.Content = MainWindow.configVal.GetPssChannelString(fromConfig.PSS_Aux_Port_Output);
                currentAuxPortOutputVal.Content = MainWindow.configVal.GetPssChannelString(loadConfig.PSS_Aux_Port_Output);
                currentAuxPortOutputVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentAuxPortOutputVal.FontWeight = FontWeights.Normal;
                if (loadConfig.PSS_Aux_Port_Output != fromConfig.PSS_Aux_Port_Output)
                {
                    currentAuxPortOutputVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentAuxPortOutputVal.FontWeight = FontWeights.Bold;
                }

                pssChannel3Val.Content = MainWindow.configVal.GetPssChannelString(fromConfig.PSS_Channel_3);
                currentPssChannel3Val.Content = MainWindow.configVal.GetPssChannelString(loadConfig.PSS_Channel_3);
                currentPssChannel3Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentPssChannel3Val.FontWeight = FontWeights.Normal;
                if (loadConfig.PSS_Channel_3 != fromConfig.PSS_Channel_3)
                {
                    currentPssChannel3Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentPssChannel3Val.FontWeight = FontWeights.Bold;
                }

                pssChannel4Val.Content = MainWindow.configVal.GetPssChannelString(fromConfig.PSS_Channel_4);
                currentPssChannel4Val.Content = MainWindow.configVal.GetPssChannelString(loadConfig.PSS_Channel_4);
                currentPssChannel4Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentPssChannel4Val.FontWeight = FontWeights.Normal;
                if (loadConfig.PSS_Channel_4 != fromConfig.PSS_Channel_4)
                {
                    currentPssChannel4Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentPssChannel4Val.FontWeight = FontWeights.Bold;
                }

                // The protection rows show the state stored in each configuration object. They
                // display it only; the write order for SWD protection is handled in Save_Click.
                cloneProtectionVal.Content = MainWindow.configVal.GetStatusString(Convert.ToInt32(fromConfig.Clone_Copy_Protect));
                // Clone_Copy_Protect is shown and compared, but it plays no part in Save_Click's
                // choice between its two configuration write paths.
                currentCloneProtectionVal.Content = MainWindow.configVal.GetStatusString(Convert.ToInt32(loadConfig.Clone_Copy_Protect));
                currentCloneProtectionVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentCloneProtectionVal.FontWeight = FontWeights.Normal;
                if (loadConfig.Clone_Copy_Protect != fromConfig.Clone_Copy_Protect)
                {
                    currentCloneProtectionVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentCloneProtectionVal.FontWeight = FontWeights.Bold;
                }

                // On Save_Click's guarded path, the file's Enabled value for this row goes out
                // only in a final separate write. On the other path it goes out together with the
                // rest of the configuration.
                swdParameterProtectionVal.Content = MainWindow.configVal.GetStatusString(Convert.ToInt32(fromConfig.SWD_Parameter_Protect));
                currentSwdParameterProtectionVal.Content = MainWindow.configVal.GetStatusString(Convert.ToInt32(loadConfig.SWD_Parameter_Protect));
                currentSwdParameterProtectionVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSwdParameterProtectionVal.FontWeight = FontWeights.Normal;
                if (loadConfig.SWD_Parameter_Protect != fromConfig.SWD_Parameter_Protect)
                {
                    currentSwdParameterProtectionVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSwdParameterProtectionVal.FontWeight = FontWeights.Bold;
                }

                // NBEZ_Brake_Zone goes through the on/off status lookup with Convert.ToInt32, like
                // the two protection rows above it.
                nbezBrakeZoneVal.Content = MainWindow.configVal.GetStatusString(Convert.ToInt32(fromConfig.NBEZ_Brake_Zone));
                currentNbezBrakeZoneVal.Content = MainWindow.configVal.GetStatusString(Convert.ToInt32(loadConfig.NBEZ_Brake_Zone));
                currentNbezBrakeZoneVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentNbezBrakeZoneVal.FontWeight = FontWeights.Normal;
                if (loadConfig.NBEZ_Brake_Zone != fromConfig.NBEZ_Brake_Zone)
                {
                    currentNbezBrakeZoneVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentNbezBrakeZoneVal.FontWeight = FontWeights.Bold;
                }

                // Each signal row joins a source and a polarity into one text, and the highlight
                // compares that text rather than the two fields. Two pairs that render to the same
                // text count as equal.
                slugControlSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(fromConfig.ZCS_Slug_Mode_Source, fromConfig.ZCS_Slug_Mode_Polarity);
                currentSlugControlSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(loadConfig.ZCS_Slug_Mode_Source, loadConfig.ZCS_Slug_Mode_Polarity);
                currentSlugControlSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSlugControlSignalVal.FontWeight = FontWeights.Normal;
                if (slugControlSignalVal.Content.ToString() != currentSlugControlSignalVal.Content.ToString())
                {
                    currentSlugControlSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSlugControlSignalVal.FontWeight = FontWeights.Bold;
                }

                zoneStopSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(fromConfig.ZCS_Zone_Stop_Source, fromConfig.ZCS_Zone_Stop_Polarity);
                currentZoneStopSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(loadConfig.ZCS_Zone_Stop_Source, loadConfig.ZCS_Zone_Stop_Polarity);
                currentZoneStopSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneStopSignalVal.FontWeight = FontWeights.Normal;
                if (zoneStopSignalVal.Content.ToString() != currentZoneStopSignalVal.Content.ToString())
                {
                    currentZoneStopSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneStopSignalVal.FontWeight = FontWeights.Bold;
                }

                zoneKillSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(fromConfig.ZCS_Zone_Kill_Source, fromConfig.ZCS_Zone_Kill_Polarity);
                currentZoneKillSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(loadConfig.ZCS_Zone_Kill_Source, loadConfig.ZCS_Zone_Kill_Polarity);
                currentZoneKillSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneKillSignalVal.FontWeight = FontWeights.Normal;
                // The zone kill source and polarity are two of the fields Save_Click tests one by
                // one for its guarded path; this row tests them as the joined text instead.
                if (zoneKillSignalVal.Content.ToString() != currentZoneKillSignalVal.Content.ToString())
                {
                    currentZoneKillSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneKillSignalVal.FontWeight = FontWeights.Bold;
                }

                directionSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(fromConfig.ZCS_Direction_Source, fromConfig.ZCS_Direction_Polarity);
                currentDirectionSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(loadConfig.ZCS_Direction_Source, loadConfig.ZCS_Direction_Polarity);
                currentDirectionSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentDirectionSignalVal.FontWeight = FontWeights.Normal;
                if (directionSignalVal.Content.ToString() != currentDirectionSignalVal.Content.ToString())
                {
                    currentDirectionSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentDirectionSignalVal.FontWeight = FontWeights.Bold;
                }

                // The transducer channel B row joins its own source and polarity fields the same
                // way and compares the joined text.
                transducerChannelBVal.Content = MainWindow.configVal.GetZoneControlSignalString(fromConfig.ZCS_Xdcr_ChB_Source, fromConfig.ZCS_Xdcr_Chb_Polarity);
                currentTransducerChannelBVal.Content = MainWindow.configVal.GetZoneControlSignalString(loadConfig.ZCS_Xdcr_ChB_Source, loadConfig.ZCS_Xdcr_Chb_Polarity);
                currentTransducerChannelBVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentTransducerChannelBVal.FontWeight = FontWeights.Normal;
                if (transducerChannelBVal.Content.ToString() != currentTransducerChannelBVal.Content.ToString())
                {
                    currentTransducerChannelBVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentTransducerChannelBVal.FontWeight = FontWeights.Bold;
                }

                // This row reads ZCS_Logic_Block_Source and its polarity. They are separate from
                // the Standard_Logic_Block fields that feed the special logic label, so the two
                // rows can change independently.
                logicBlockSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(fromConfig.ZCS_Logic_Block_Source, fromConfig.ZCS_Logic_Block_Polarity);
                currentLogicBlockSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(loadConfig.ZCS_Logic_Block_Source, loadConfig.ZCS_Logic_Block_Polarity);
                currentLogicBlockSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentLogicBlockSignalVal.FontWeight = FontWeights.Normal;
                if (logicBlockSignalVal.Content.ToString() != currentLogicBlockSignalVal.Content.ToString())
                {
                    currentLogicBlockSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentLogicBlockSignalVal.FontWeight = FontWeights.Bold;
                }

                wakeUpSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(fromConfig.ZCS_Zone_Wake_Up_Source, fromConfig.ZCS_Zone_Wake_Up_Polarity);
                currentWakeUpSignalVal.Content = MainWindow.configVal.GetZoneControlSignalString(loadConfig.ZCS_Zone_Wake_Up_Source, loadConfig.ZCS_Zone_Wake_Up_Polarity);
                currentWakeUpSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentWakeUpSignalVal.FontWeight = FontWeights.Normal;
                if (wakeUpSignalVal.Content.ToString() != currentWakeUpSignalVal.Content.ToString())
                {
                    currentWakeUpSignalVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentWakeUpSignalVal.FontWeight = FontWeights.Bold;
                }

                // Like the SSC rows, the PCS rows show and compare only Signal.
                pcsChannel1Val.Content = MainWindow.configVal.GetChannelSignalString(fromConfig.PCS_Channel_1.Signal);
                // The PCS channels come from the configuration objects, while the SSC channels
                // above came from the parameter objects, although both use GetChannelSignalString.
                currentPcsChannel1Val.Content = MainWindow.configVal.GetChannelSignalString(loadConfig.PCS_Channel_1.Signal);
                currentPcsChannel1Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentPcsChannel1Val.FontWeight = FontWeights.Normal;
                if (loadConfig.PCS_Channel_1.Signal != fromConfig.PCS_Channel_1.Signal)
                {
                    currentPcsChannel1Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentPcsChannel1Val.FontWeight = FontWeights.Bold;
                }

                pcsChannel2Val.Content = MainWindow.configVal.GetChannelSignalString(fromConfig.PCS_Channel_2.Signal);
                currentPcsChannel2Val.Content = MainWindow.configVal.GetChannelSignalString(loadConfig.PCS_Channel_2.Signal);
                currentPcsChannel2Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentPcsChannel2Val.FontWeight = FontWeights.Normal;
                if (loadConfig.PCS_Channel_2.Signal != fromConfig.PCS_Channel_2.Signal)
                {
                    currentPcsChannel2Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentPcsChannel2Val.FontWeight = FontWeights.Bold;
                }

                pcsChannel3Val.Content = MainWindow.configVal.GetChannelSignalString(fromConfig.PCS_Channel_3.Signal);
                currentPcsChannel3Val.Content = MainWindow.configVal.GetChannelSignalString(loadConfig.PCS_Channel_3.Signal);
                currentPcsChannel3Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentPcsChannel3Val.FontWeight = FontWeights.Normal;
                if (loadConfig.PCS_Channel_3.Signal != fromConfig.PCS_Channel_3.Signal)
                {
                    currentPcsChannel3Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentPcsChannel3Val.FontWeight = FontWeights.Bold;
                }

                pcsChannel4Val.Content = MainWindow.configVal.GetChannelSignalString(fromConfig.PCS_Channel_4.Signal);
                currentPcsChannel4Val.Content = MainWindow.configVal.GetChannelSignalString(loadConfig.PCS_Channel_4.Signal);
                currentPcsChannel4Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentPcsChannel4Val.FontWeight = FontWeights.Normal;
                if (loadConfig.PCS_Channel_4.Signal != fromConfig.PCS_Channel_4.Signal)
                {
                    currentPcsChannel4Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentPcsChannel4Val.FontWeight = FontWeights.Bold;
                }

                // The SSC Motor Speed row is filled only when a BLDC controller is flagged. With
                // offline selection 4 and no such flag, it stays blank.
                if (MainWindow.controllerIsBLDC)
                {
                    // SSC_Motor_Speed is read from the parameter objects, not from the BLDC
                    // profile, even though it is filled only when the BLDC flag is set.
                    ssc_motor_speed.Content = MainWindow.configVal.GetChannelSignalString(fromParams.SSC_Motor_Speed.Signal);
                    ssc_motor_speed_Val.Content = MainWindow.configVal.GetChannelSignalString(loadParams.SSC_Motor_Speed.Signal);
                    ssc_motor_speed_Val.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                    ssc_motor_speed_Val.FontWeight = FontWeights.Normal;
                    if (loadParams.SSC_Motor_Speed.Signal != fromParams.SSC_Motor_Speed.Signal)
                    {
                        ssc_motor_speed_Val.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                        ssc_motor_speed_Val.FontWeight = FontWeights.Bold;
                    }
                }

                // PreviewMode was set true for the special logic row and is turned back off here.
                // If anything after that row throws, the catch below does not reset the flag.
                if (MainWindow.PreviewMode)
                {
                    MainWindow.PreviewMode = false;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignDZCValues - LoadDefaultsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Builds the special logic summary for a parameter set. It is "Empty" when no block has a
        /// non-zero Logic_ID, the text of that block's Logic_ID when exactly one is non-zero, and
        /// "Multiple..." for two or more. IdentifyCurrentLogic is then merged in.
        /// </summary>
        public static string CalculateSpecialLogicPreviewLabel(EZPlus_Parameter_Object loadParams)
        {
            // Only the count of blocks in use (zero, one, or more) decides which text is used.
            // Which of the four Standard_Logic_Block fields are set matters only when exactly one
            // is.
            Int32 numOfSpecialLogicFunc = 0;
            // Every possible count from 0 to 4 lands in one of the three branches below, so this
            // empty start value is always replaced before the merge with IdentifyCurrentLogic.
            string specialLogicFunc = "";

            // A Logic_ID of 0 counts as an unused block.
            if ((int)loadParams.Standard_Logic_Block_1.Logic_ID != 0)
            {
                // Each block is tested on its own. Two blocks set to the same Logic_ID still count
                // as two, so the result is "Multiple..." rather than that ID's text.
                ++numOfSpecialLogicFunc;
            }
            if ((int)loadParams.Standard_Logic_Block_2.Logic_ID != 0)
            {
                ++numOfSpecialLogicFunc;
            }
            if ((int)loadParams.Standard_Logic_Block_3.Logic_ID != 0)
            {
                ++numOfSpecialLogicFunc;
            }
            if ((int)loadParams.Standard_Logic_Block_4.Logic_ID != 0)
            {
                ++numOfSpecialLogicFunc;
            }
            // Example: blocks 1 and 3 in use give a count of 2 and "Multiple..."; only block 4 in
            // use gives a count of 1 and block 4's ID text; none in use gives "Empty".
            if (numOfSpecialLogicFunc == 0)
            {
                specialLogicFunc = "Empty";
            }
            else if (numOfSpecialLogicFunc == 1)
            {
                // Underscores in the enum name become spaces, so an ID named A_B shows as "A B".
                specialLogicFunc = (loadParams.Standard_Logic_Block_1.Logic_ID != Logic_Block_Function_e.No_Function ? loadParams.Standard_Logic_Block_1.Logic_ID
                    : loadParams.Standard_Logic_Block_2.Logic_ID != Logic_Block_Function_e.No_Function ? loadParams.Standard_Logic_Block_2.Logic_ID
                    : loadParams.Standard_Logic_Block_3.Logic_ID != Logic_Block_Function_e.No_Function ? loadParams.Standard_Logic_Block_3.Logic_ID
                    : loadParams.Standard_Logic_Block_4.Logic_ID).ToString().Replace('_', ' ');
            }
            else if (numOfSpecialLogicFunc > 1)
            {
                specialLogicFunc = "Multiple...";
            }
            // The merge depends on the literal "Empty". A block result with any other text plus a
            // logic label gives "Multiple..."; a block result of "Empty" plus a logic label X
            // gives X; a logic result of "Empty" leaves the block result unchanged.
            string iLabel = MainWindow.controllerInfo.IdentifyCurrentLogic();
            if (iLabel != "Empty")
            {
                if (specialLogicFunc != "Empty") specialLogicFunc = "Multiple...";
                else specialLogicFunc = iLabel;
            }
            // The result is "Empty", "Multiple...", a block's ID text with underscores turned to
            // spaces, or IdentifyCurrentLogic's own label when the blocks gave "Empty".
            return specialLogicFunc;
        }

        /// <summary>
        /// The same summary as above, except that it chooses its own parameters: the loaded object
        /// when connected, the offline object otherwise.
        /// </summary>
        public static string CalculateSpecialLogicLabel()
        {
            Int32 numOfSpecialLogicFunc = 0;
            string specialLogicFunc = "";
            EZPlus_Parameter_Object parameters;

            // The connection test here decides only which parameter object feeds the block count.
            // The IdentifyCurrentLogic part below is the same call either way.
            if (ZoneController.ControllerConnected)
            {
                // When connected, the count reads Loaded_Module_Parameter_Object, the object
                // Save_Click assigns to Module_Parameter_Object before writing it to the zone.
                parameters = MainWindow.dualZoneController.Loaded_Module_Parameter_Object;
            }
            else
            {
                // Offline_Module_Parameter_Object is the slot Save_Click fills from the loaded
                // object on an offline dual-zone Open. After such an Open, if the loaded object is
                // unchanged, both branches count the same blocks.
                parameters = MainWindow.dualZoneController.Offline_Module_Parameter_Object;
            }


            // The counting and merge rules match CalculateSpecialLogicPreviewLabel, so a change to
            // one summary needs the same change in the other.
            if ((int)parameters.Standard_Logic_Block_1.Logic_ID != 0)
            {
                ++numOfSpecialLogicFunc;
            }
            if ((int)parameters.Standard_Logic_Block_2.Logic_ID != 0)
            {
                ++numOfSpecialLogicFunc;
            }
            if ((int)parameters.Standard_Logic_Block_3.Logic_ID != 0)
            {
                ++numOfSpecialLogicFunc;
            }
            if ((int)parameters.Standard_Logic_Block_4.Logic_ID != 0)
            {
                ++numOfSpecialLogicFunc;
            }
            if (numOfSpecialLogicFunc == 0)
            {
                specialLogicFunc = "Empty";
            }
            else if (numOfSpecialLogicFunc == 1)
            {
                // The chain tests blocks 1 to 3 in order and falls through to block 4 without
                // testing it, so the first of them that is not No_Function supplies the text.
                specialLogicFunc = (parameters.Standard_Logic_Block_1.Logic_ID != Logic_Block_Function_e.No_Function ? parameters.Standard_Logic_Block_1.Logic_ID
                    : parameters.Standard_Logic_Block_2.Logic_ID != Logic_Block_Function_e.No_Function ? parameters.Standard_Logic_Block_2.Logic_ID
                    : parameters.Standard_Logic_Block_3.Logic_ID != Logic_Block_Function_e.No_Function ? parameters.Standard_Logic_Block_3.Logic_ID
                    : parameters.Standard_Logic_Block_4.Logic_ID).ToString().Replace('_', ' ');
            }
            else if (numOfSpecialLogicFunc > 1)
            {
                specialLogicFunc = "Multiple...";
            }
            string iLabel = MainWindow.controllerInfo.IdentifyCurrentLogic();
            if (iLabel != "Empty")
            {
                if (specialLogicFunc != "Empty") specialLogicFunc = "Multiple...";
                else specialLogicFunc = iLabel;
            }
            return specialLogicFunc;
        }


        /// <summary>
        /// Fills the single-zone grid by comparing the ConfigFiles values with the connected
        /// controller's G3Parameters and Configuration, or with the offline controller's when not
        /// connected.
        /// </summary>
        private void AssignValues(ConfigFiles configFiles)
        {
            try
            {
                // Only this panel shows the Controller and Preview headers; the dual-zone panel
                // opens without them.
                controllerLbl.Visibility = Visibility.Visible;
                // The headers are turned on before the source objects are read, so they appear
                // even when the first row throws and the rest of the grid stays unfilled.
                previewLbl.Visibility = Visibility.Visible;

                // G3Parameters supplies most rows of the grid. Configuration supplies only the Aux
                // In and Aux Out rows at the end.
                G3Parameters fromG3Params;
                Configuration fromConfig;
                if (ZoneController.ControllerConnected)
                {
                    // MyZoneController is a different holder from dualZoneController, so this grid
                    // never reads the dual-zone Module_ or Loaded_ objects.
                    fromG3Params = MainWindow.MyZoneController.G3Parameters;
                    fromConfig = MainWindow.MyZoneController.Configuration;
                }
                else
                {
                    // OfflineController is likewise separate from the dual-zone Offline_ objects
                    // read by AssignDZCValues.
                    fromG3Params = MainWindow.OfflineController.G3Parameters;
                    fromConfig = MainWindow.OfflineController.Configuration;
                }

                // The file side reads ConfigFiles fields named like the G3Parameters fields, so
                // each row pairs same-named values, such as SleepTimer with SleepTimer, and
                // compares them raw.
                sleepTimerVal.Content = MainWindow.configVal.GetSleepTimerString(fromG3Params.SleepTimer);
                currentSleepTimerVal.Content = MainWindow.configVal.GetSleepTimerString(configFiles.SleepTimer);
                currentSleepTimerVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSleepTimerVal.FontWeight = FontWeights.Normal;
                if (configFiles.SleepTimer != fromG3Params.SleepTimer)
                {
                    currentSleepTimerVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSleepTimerVal.FontWeight = FontWeights.Bold;
                }

                singulateSlugVal.Content = MainWindow.configVal.GetSingulateSlugString(fromG3Params.SingulateSlug);
                currentSingulateSlugVal.Content = MainWindow.configVal.GetSingulateSlugString(configFiles.SingulateSlug);
                currentSingulateSlugVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSingulateSlugVal.FontWeight = FontWeights.Normal;
                if (configFiles.SingulateSlug != fromG3Params.SingulateSlug)
                {
                    currentSingulateSlugVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSingulateSlugVal.FontWeight = FontWeights.Bold;
                }

                // Zone Output Mode appears only in this grid; the dual-zone panel has no row for
                // it.
                zoneOutputModeVal.Content = MainWindow.configVal.GetZoneOutputModeString(fromG3Params.ZoneOutputMode);
                currentZoneOutputModeVal.Content = MainWindow.configVal.GetZoneOutputModeString(configFiles.ZoneOutputMode);
                currentZoneOutputModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneOutputModeVal.FontWeight = FontWeights.Normal;
                if (configFiles.ZoneOutputMode != fromG3Params.ZoneOutputMode)
                {
                    currentZoneOutputModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneOutputModeVal.FontWeight = FontWeights.Bold;
                }

                // JamProtection is shown through the same status lookup as the other on/off rows.
                jamProtectionStatusVal.Content = MainWindow.configVal.GetStatusString(fromG3Params.JamProtection);
                currentJamProtectionStatusVal.Content = MainWindow.configVal.GetStatusString(configFiles.JamProtection);
                currentJamProtectionStatusVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentJamProtectionStatusVal.FontWeight = FontWeights.Normal;
                if (configFiles.JamProtection != fromG3Params.JamProtection)
                {
                    currentJamProtectionStatusVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentJamProtectionStatusVal.FontWeight = FontWeights.Bold;
                }

                // DiffuseSensitivity is shown one-based, as in the dual-zone panel: a stored 0
                // shows as "1". The highlight compares the stored values.
                diffuseSensitivityVal.Content = Convert.ToString(fromG3Params.DiffuseSensitivity + 1);
                // Example: a stored 3 on the controller and 4 in the file show "4" and "5".
                // Because 4 differs from 3, the file label turns bold green.
                currentDiffuseSensitivityVal.Content = Convert.ToString(configFiles.DiffuseSensitivity + 1);
                currentDiffuseSensitivityVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentDiffuseSensitivityVal.FontWeight = FontWeights.Normal;
                if (configFiles.DiffuseSensitivity != fromG3Params.DiffuseSensitivity)
                {
                    currentDiffuseSensitivityVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentDiffuseSensitivityVal.FontWeight = FontWeights.Bold;
                }

                // ZoneOperatingMode goes through the same GetZoneOperatingModeString as the
                // dual-zone panel's Zone_Length_Mode row, but here it is passed without a cast.
                zoneOperatingModeVal.Content = MainWindow.configVal.GetZoneOperatingModeString(fromG3Params.ZoneOperatingMode);
                currentZoneOperatingModeVal.Content = MainWindow.configVal.GetZoneOperatingModeString(configFiles.ZoneOperatingMode);
                currentZoneOperatingModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneOperatingModeVal.FontWeight = FontWeights.Normal;
                if (configFiles.ZoneOperatingMode != fromG3Params.ZoneOperatingMode)
                {
                    currentZoneOperatingModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneOperatingModeVal.FontWeight = FontWeights.Bold;
                }

                // SensorConfiguration likewise shares GetSensorConfigurationString with the
                // dual-zone Transducer_Mode row, again passed without a cast.
                sensorConfigVal.Content = MainWindow.configVal.GetSensorConfigurationString(fromG3Params.SensorConfiguration);
                currentSensorConfigVal.Content = MainWindow.configVal.GetSensorConfigurationString(configFiles.SensorConfiguration);
                currentSensorConfigVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSensorConfigVal.FontWeight = FontWeights.Normal;
                if (configFiles.SensorConfiguration != fromG3Params.SensorConfiguration)
                {
                    currentSensorConfigVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSensorConfigVal.FontWeight = FontWeights.Bold;
                }

                // Zone stop mode uses GetZoneStopModeString, the lookup the dual-zone
                // Zone_Stop_Mode row uses, so both panels word this setting alike.
                zoneStopModeVal.Content = MainWindow.configVal.GetZoneStopModeString(fromG3Params.ZoneStopMode);
                currentZoneStopModeVal.Content = MainWindow.configVal.GetZoneStopModeString(configFiles.ZoneStopMode);
                currentZoneStopModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentZoneStopModeVal.FontWeight = FontWeights.Normal;
                if (configFiles.ZoneStopMode != fromG3Params.ZoneStopMode)
                {
                    currentZoneStopModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentZoneStopModeVal.FontWeight = FontWeights.Bold;
                }

                // AccumulationDelay reaches GetAccumulationDelayString uncast here, while the
                // dual-zone row narrows Transport_Mode to byte first.
                accumulationDelayVal.Content = MainWindow.configVal.GetAccumulationDelayString(fromG3Params.AccumulationDelay);
                currentAccumulationDelayVal.Content = MainWindow.configVal.GetAccumulationDelayString(configFiles.AccumulationDelay);
                currentAccumulationDelayVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentAccumulationDelayVal.FontWeight = FontWeights.Normal;
                if (configFiles.AccumulationDelay != fromG3Params.AccumulationDelay)
                {
                    currentAccumulationDelayVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentAccumulationDelayVal.FontWeight = FontWeights.Bold;
                }

                loadingZoneFunctionVal.Content = MainWindow.configVal.GetTimerString(fromG3Params.LoadingTimer);
                currentLoadingZoneFunctionVal.Content = MainWindow.configVal.GetTimerString(configFiles.LoadingTimer);
                currentLoadingZoneFunctionVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentLoadingZoneFunctionVal.FontWeight = FontWeights.Normal;
                if (configFiles.LoadingTimer != fromG3Params.LoadingTimer)
                {
                    currentLoadingZoneFunctionVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentLoadingZoneFunctionVal.FontWeight = FontWeights.Bold;
                }

                unloadingZoneFunctionVal.Content = MainWindow.configVal.GetTimerString(fromG3Params.UnloadingTimer);
                currentUnloadingZoneFunctionVal.Content = MainWindow.configVal.GetTimerString(configFiles.UnloadingTimer);
                currentUnloadingZoneFunctionVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentUnloadingZoneFunctionVal.FontWeight = FontWeights.Normal;
                if (configFiles.UnloadingTimer != fromG3Params.UnloadingTimer)
                {
                    currentUnloadingZoneFunctionVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentUnloadingZoneFunctionVal.FontWeight = FontWeights.Bold;
                }

                // Both special logic labels here come from the same call with no arguments. The
                // PreviewMode value set just before each call is the only input that differs
                // between them.
                MainWindow.PreviewMode = false;
                // Unlike the dual-zone panel, no block counting is done here. The grid's special
                // logic text is IdentifyCurrentLogic's result alone.
                splLogicFuncVal.Content = MainWindow.controllerInfo.IdentifyCurrentLogic();
                MainWindow.PreviewMode = true;
                // The flag stays true through the Aux rows below and is cleared only at the end of
                // this method.
                currentSplLogicFuncVal.Content = MainWindow.controllerInfo.IdentifyCurrentLogic();
                currentSplLogicFuncVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentSplLogicFuncVal.FontWeight = FontWeights.Normal;
                // Compared as text, since neither special logic label has a raw value behind it on
                // this page.
                if (currentSplLogicFuncVal.Content.ToString() != splLogicFuncVal.Content.ToString())
                {
                    currentSplLogicFuncVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentSplLogicFuncVal.FontWeight = FontWeights.Bold;
                }

                // The Aux In text joins AuxInMode with ZoneStopPolarity and is compared as text,
                // so a different pair that renders the same text is not highlighted.
                auxInModeVal.Content = MainWindow.configVal.GetAuxInModeString(fromConfig.AuxInMode, fromConfig.ZoneStopPolarity);
                // On the controller side, Aux In reads its two inputs from the Configuration
                // object, not from G3Parameters.
                currentAuxInModeVal.Content = MainWindow.configVal.GetAuxInModeString(configFiles.AuxInMode, configFiles.ZoneStopPolarity);
                currentAuxInModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentAuxInModeVal.FontWeight = FontWeights.Normal;
                if (auxInModeVal.Content.ToString() != currentAuxInModeVal.Content.ToString())
                {
                    currentAuxInModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentAuxInModeVal.FontWeight = FontWeights.Bold;
                }

                // The Aux Out text joins the mode with three polarities and is compared as text,
                // the same way as Aux In.
                auxOutModeVal.Content = MainWindow.configVal.GetAuxOutModeString(fromConfig.AuxOutMode, fromConfig.TransOutPolarity, fromConfig.BlockedStoppedPolarity, fromConfig.LogicOutPolarity);
                currentAuxOutModeVal.Content = MainWindow.configVal.GetAuxOutModeString(configFiles.AuxOutMode, configFiles.TransOutPolarity, configFiles.BlockedStoppedPolarity, configFiles.LogicOutPolarity);
                currentAuxOutModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Black);
                currentAuxOutModeVal.FontWeight = FontWeights.Normal;
                if (auxOutModeVal.Content.ToString() != currentAuxOutModeVal.Content.ToString())
                {
                    currentAuxOutModeVal.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                    currentAuxOutModeVal.FontWeight = FontWeights.Bold;
                }

                // PreviewMode ends false, as in the other fill methods; an exception above skips
                // this reset.
                if (MainWindow.PreviewMode)
                {
                    MainWindow.PreviewMode = false;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - LoadDefaultsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Hides every panel and both headers and marks the page cancelled. It does not navigate
        /// away, and any later Open on this instance only warns.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                controllerLbl.Visibility = Visibility.Hidden;
                previewLbl.Visibility = Visibility.Hidden;
                // Hidden rather than Collapsed, so both panels keep their layout space on the page
                // while showing nothing.
                loadSelectedConfigGrid.Visibility = Visibility.Hidden;
                loadSelectedConfigScrollView.Visibility = Visibility.Hidden;
                // The comparison data is left in place, and only visibility and this flag change.
                // What stops a later write is Save_Click's early return, not anything done to the
                // loaded objects.
                isCancelPressed = true;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - LoadDefaultsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Writes the loaded settings after the user confirms. Single-zone targets go through
        /// CopySavedConfigurationToMyZoneController; a connected dual-zone controller is written
        /// zone by zone; otherwise the offline objects are replaced. The finally block re-enables
        /// the button and restores the cursor on every exit, including the early return and a
        /// declined dialog.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Disabled before any work, so a second click cannot start another write while
                // this one runs.
                Save.IsEnabled = false;
                // After Cancel or an unload, the panels are hidden and there is nothing left to
                // confirm.
                if (isCancelPressed)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a configuration file");
                    return;
                }
                // The sentence chosen depends only on the connection state, not on the controller
                // type, so dual-zone and single-zone targets see the same wording.
                String dldIndicator = string.Empty;
                // The confirmation text names the target: the connected controller, or the offline
                // settings.
                if (ZoneController.ControllerConnected)
                {
                    dldIndicator = "This will replace all the settings in the connected controller. ";
                }
                else
                {
                    dldIndicator = "This will replace all the offline configuration settings. ";
                }
                // Shows the arrow cursor while the dialog is up and switches back to wait only
                // after the user agrees.
                Mouse.OverrideCursor = Cursors.Arrow;
                // Declining writes nothing and leaves the page as it is.
                if (WindowDialogBox.ShowDialogBox(dldIndicator + System.Environment.NewLine + "Do you really want to do this?"))
                {
                    // From here until the finally block, the wait cursor stays in force through
                    // every write, the toast and the tab switch.
                    Mouse.OverrideCursor = Cursors.Wait;
                    // The single-zone target is chosen when connected and flagged neither DZC nor
                    // BLDC, or when offline with a selection other than 3 and 4.
                    if ((ZoneController.ControllerConnected && !MainWindow.controllerIsDZC && !MainWindow.controllerIsBLDC) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4))
                    {
                        // When connected, the offline selection plays no part in this target test;
                        // when offline, the controller flags play none. The constructor's panel
                        // choice looks at both kinds of flag without testing the connection.
                        MainWindow.copyInfo.CopySavedConfigurationToMyZoneController();
                    }
                    else if (ZoneController.ControllerConnected)
                    {
                        // For a connected dual-zone controller the order is parameters, logic
                        // blocks, then configuration. Each Module_ object is set to its loaded
                        // counterpart just before the write that takes it by ref.
                        MainWindow.dualZoneController.Module_Parameter_Object = MainWindow.dualZoneController.Loaded_Module_Parameter_Object;
                        // The channel, zone address and DZC id all come from MainWindow statics,
                        // so the write goes to whichever zone systemMap reports as connected when
                        // Open is clicked.
                        MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                        // Thread.Sleep(0) only gives up the rest of the time slice; it adds no
                        // fixed delay between writes.
                        Thread.Sleep(0);
                        MainWindow.dualZoneController.Module_Logic_Block_Object = MainWindow.dualZoneController.Loaded_Module_Logic_Block_Object;
                        // The whole logic block object is handed to the write, even though the
                        // page shows logic only through the summary label. Block changes that the
                        // label folds into "Multiple..." are written as well.
                        MainWindow.dualZoneController.WriteLogicBlocksToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId);
                        Thread.Sleep(0);

                        // A difference in any of these ten configuration fields sends the write
                        // through the guarded path below, which lifts SWD parameter protection
                        // around the write.
                        if ((MainWindow.dualZoneController.Loaded_Module_Configuration_Object.ACE_Zone_OpType != MainWindow.dualZoneController.Module_Configuration_Object.ACE_Zone_OpType) ||
                           (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.ACE_Swap_Logic != MainWindow.dualZoneController.Module_Configuration_Object.ACE_Swap_Logic) ||
                           (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.Product_Flow != MainWindow.dualZoneController.Module_Configuration_Object.Product_Flow) ||
                           (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.Zone_Placement != MainWindow.dualZoneController.Module_Configuration_Object.Zone_Placement) ||
                           (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.Zone_Control_Mode != MainWindow.dualZoneController.Module_Configuration_Object.Zone_Control_Mode) ||
                           (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.Zone_Actuation_Type != MainWindow.dualZoneController.Module_Configuration_Object.Zone_Actuation_Type) ||
                           (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.ZCS_Zone_Kill_Polarity != MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Polarity) ||
                           (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.ZCS_Zone_Kill_Source != MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Source) ||
                           (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.PSS_Channel_1 != MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_1) ||
                           (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.PSS_Channel_2 != MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_2))
                        {
                            // If the controller currently has protection enabled, the controller's
                            // own configuration is first written back with protection disabled,
                            // before the new configuration goes out.
                            if (MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled)
                            {
                                // Example: the controller has protection Enabled, and the file
                                // changes Product_Flow and also enables protection. The
                                // configuration is then written up to three times: first the
                                // controller's own settings with protection off, then the file's
                                // settings with protection off, then, if the loaded object still
                                // reads Enabled, the same settings with protection on.
                                MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect = Enable_Type_e.Disabled;
                                // This first write sends the controller's own configuration with
                                // only SWD_Parameter_Protect changed, so no other field moves
                                // before protection is lifted.
                                MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                                Thread.Sleep(0);
                            }
                            // The loaded configuration goes out with protection disabled even when
                            // the file enables it; protection is switched on only in a last,
                            // separate write.
                            MainWindow.dualZoneController.Module_Configuration_Object = MainWindow.dualZoneController.Loaded_Module_Configuration_Object;
                            if (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled)
                            {
                                MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect = Enable_Type_e.Disabled;
                            }
                            // This write carries the file's other configuration fields. By this
                            // point the parameter and logic block writes have already gone out.
                            MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                            Thread.Sleep(0);
                            // When the loaded object reads Enabled here, one more write turns
                            // protection on as the final step, after the other fields have
                            // changed.
                            if (MainWindow.dualZoneController.Loaded_Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled)
                            {
                                MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect = Enable_Type_e.Enabled;
                                MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                                Thread.Sleep(0);
                            }
                            if (MainWindow.controllerIsBLDC)
                            {
                                // The BLDC profile is written last on this path, after any
                                // protection step, and only when the controller is flagged BLDC.
                                // The offline selection is not consulted here.
                                MainWindow.bldcController.BLDC_Profile_Object = MainWindow.bldcController.Loaded_BLDC_Profile_Object;
                                MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.Loaded_BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId);
                                Thread.Sleep(0);
                            }
                        }
                        else
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object = MainWindow.dualZoneController.Loaded_Module_Configuration_Object;
                            // This path makes one configuration write with no protection handling,
                            // because none of the ten tested fields differ. The file's
                            // SWD_Parameter_Protect value goes out together with the other fields.
                            MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);

                            // The BLDC profile is sent after the configuration write, as on the
                            // guarded path.
                            if (MainWindow.controllerIsBLDC)
                            {
                                // On this path the profile write has no Sleep(0) of its own; the
                                // single one below follows whichever of the one or two writes ran.
                                MainWindow.bldcController.BLDC_Profile_Object = MainWindow.bldcController.Loaded_BLDC_Profile_Object;
                                MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.bldcController.Loaded_BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId);
                            }
                            Thread.Sleep(0);
                        }
                    }
                    else
                    {

                        // Offline, the loaded objects are assigned to the offline slots and
                        // nothing is sent to a device.
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object = MainWindow.dualZoneController.Loaded_Module_Parameter_Object;
                        // No zone write is made on this path, so the channel and systemMap values
                        // play no part offline.
                        MainWindow.dualZoneController.Offline_Module_Logic_Block_Object = MainWindow.dualZoneController.Loaded_Module_Logic_Block_Object;
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object = MainWindow.dualZoneController.Loaded_Module_Configuration_Object;

                        // The BLDC profile is carried over only for offline selection 4.
                        if (MainWindow.offlineControllerSelected == 4)
                        {
                            // Selection 3 replaces the dual-zone objects but leaves
                            // Offline_BLDC_Profile_Object as it was.
                            MainWindow.bldcController.Offline_BLDC_Profile_Object = MainWindow.bldcController.Loaded_BLDC_Profile_Object;
                        }
                    }
                    // Reached after either write path. An exception from a write skips this toast
                    // and is only logged.
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration opened successfully");
                    // Switches to the Configuration tab and loads the Gen3 configuration control.
                    // If mainWindow is null this throws after the writes are done, and the
                    // exception is caught and logged.
                    MainWindow.Selected_Button = "SleepTimer";
                    // Selected_Button and currentTabName are set before the navigation calls, so
                    // code run by the new control already sees the Configuration tab and the
                    // SleepTimer button.
                    MainWindow.currentTabName = "Configuration";
                    // mainWindow here is the instance field resolved when the page was built,
                    // while the rest of the handler uses MainWindow's statics.
                    mainWindow.HighlightSelectedNavigationButton("Configuration");
                    // The pack URI names the Gen3ConfigControl XAML resource in the PritaFen
                    // assembly, and setting Source makes the frame navigate to it. The same
                    // control is loaded whichever of the three write paths ran.
                    mainWindow.UserControlFrame.Source = new System.Uri("/PritaFen;component/Controls/Gen3ConfigControl.xaml", System.UriKind.RelativeOrAbsolute);
                }
            }
            catch (Exception ex)
            {
                // Nothing here undoes writes that finished before the exception. A failure part
                // way through can leave the connected zone with some of the file's settings and
                // not others.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - LoadDefaultsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Unloading hides both panels and marks the page cancelled, as Cancel does, but leaves the
        /// Controller and Preview headers as they were.
        /// </summary>
        private void Page_Unloaded(object sender, RoutedEventArgs e)
        {
            loadSelectedConfigGrid.Visibility = Visibility.Hidden;
            loadSelectedConfigScrollView.Visibility = Visibility.Hidden;
            // If the same page instance is shown again, the constructor does not run again, so the
            // panels stay hidden and Open only warns.
            isCancelPressed = true;
        }
    }
}
