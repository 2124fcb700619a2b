using PritaFen.Classes;
using System;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using ToastNotifications.Core;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for SensorConfigurationScreen.xaml
    /// </summary>
    public partial class SensorConfigurationScreen : Page
    {
        #region Variable Declaration
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Holds the x:Name of the highlighted button, so the checkbox and mouse handlers can find
        /// it by string. It stays empty until a known configuration value or a click sets it.
        /// </summary>
        string buttonName = string.Empty;
        /// <summary>
        /// Static, so the value outlives this page and is shared by every instance. Only the
        /// offline non-DZC load and Cancel paths reload it; the sensor clicks overwrite it while
        /// offline.
        /// </summary>
        private static int offlineValue;
        /// <summary>
        /// Static like offlineValue. Every sensor click writes it whether or not the controller is
        /// a DZC, and only the DZC paths read it. The same integer is cast to Transducer_Logic_e on
        /// save, so the two enums must keep matching values.
        /// </summary>
        private static int dzcSensorConfig;
        #endregion Variable Declaration

        #region SensorConfigurationScreen Constructor
        /// <summary>
        /// SensorConfigurationScreen constructor.
        /// </summary>
        public SensorConfigurationScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;

                // The sensor buttons start disabled and are only enabled by the Checked handler.
                // Choosing a sensor therefore always needs the confirm box ticked first.
                confirmCheck.IsChecked = false; //Uncheck the confirm checkbox
                sensor1.IsEnabled = false; // Disable the Sensor1 button
                sensor2.IsEnabled = false; // Disable the Sensor2 button
                sensor1or2.IsEnabled = false; // Disable the Sensor1or2 button
                sensor1and2.IsEnabled = false; // Disable the Sensor1and2 button

                if (ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                    {
                        AssignValues(MainWindow.MyZoneController.G3Parameters.SensorConfiguration);
                    }
                    else
                    {
                        // The DZC keeps the setting as Transducer_Mode, so it is read as an int
                        // and compared against the SensorConfigurationState values.
                        dzcSensorConfig = (int)MainWindow.dualZoneController.Module_Parameter_Object.Transducer_Mode;
                        AssignValues(dzcSensorConfig);
                    }
                }
                else
                {
                    if(MainWindow.offlineControllerSelected != (int)ProductInformation.Type.DZC && MainWindow.offlineControllerSelected != (int)ProductInformation.Type.DZC_WSE)
                    {
                        // Seed the pending offline value from the stored one. Otherwise a stale
                        // static from an earlier visit would be saved.
                        offlineValue = MainWindow.OfflineController.G3Parameters.SensorConfiguration;
                        AssignValues(MainWindow.OfflineController.G3Parameters.SensorConfiguration);
                    }
                    else
                    {
                        dzcSensorConfig = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transducer_Mode;
                        AssignValues(dzcSensorConfig);
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Reset in finally so a failed load never leaves the wait cursor stuck.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion SensorConfigurationScreen Constructor

        #region ColorSensor1
        /// <summary>
        /// This method highlights the sensor1 button.
        /// </summary>
        private void ColorSensor1()
        {
            try
            {
                // Set before the colouring so the checkbox and mouse handlers know which button is
                // current, even if a brush assignment throws.
                buttonName = "sensor1";
                // Ticked gives light text on green, 233,240,240 on 96,200,0. Unticked gives green
                // text on the normal gray 221,221,221. Either way the other three buttons are
                // reset to dark text on gray.
                if (confirmCheck.IsChecked == true) // Check whether the confirm checkbox is checked
                {
                    sensor1.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)233, (byte)240, (byte)240));
                    sensor1.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)96, (byte)200, (byte)0));
                }
                else
                {
                    sensor1.Foreground = new SolidColorBrush(Colors.Green);
                    sensor1.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                }
                sensor2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                sensor1and2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor1and2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                sensor1or2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor1or2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ColorSensor1 - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion ColorSensor1

        #region ColorSensor2
        /// <summary>
        /// This method highlights the sensor2 button.
        /// </summary>
        private void ColorSensor2()
        {
            try
            {
                buttonName = "sensor2";
                if (confirmCheck.IsChecked == true) // Check whether the confirm checkbox is checked
                {
                    sensor2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)233, (byte)240, (byte)240));
                    sensor2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)96, (byte)200, (byte)0));
                }
                else
                {
                    sensor2.Foreground = new SolidColorBrush(Colors.Green);
                    sensor2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                }
                sensor1.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor1.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                sensor1and2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor1and2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                sensor1or2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor1or2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ColorSensor2 - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion ColorSensor2

        #region ColorSensor1or2
        /// <summary>
        /// This method highlights the sensor1or2 button.
        /// </summary>
        private void ColorSensor1or2()
        {
            try
            {
                buttonName = "sensor1or2";
                if (confirmCheck.IsChecked == true) // Check whether the confirm checkbox is checked
                {
                    sensor1or2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)233, (byte)240, (byte)240));
                    sensor1or2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)96, (byte)200, (byte)0));
                }
                else
                {
                    sensor1or2.Foreground = new SolidColorBrush(Colors.Green);
                    sensor1or2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                }
                sensor1.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor1.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                sensor2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                sensor1and2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor1and2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ColorSensor1or2 - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion ColorSensor1or2

        #region ColorSensor1and2
        /// <summary>
        /// This method highlights the sensor1and2 button.
        /// </summary>
        private void ColorSensor1and2()
        {
            try
            {
                buttonName = "sensor1and2";
                if (confirmCheck.IsChecked == true) // Check whether the confirm checkbox is checked
                {
                    sensor1and2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)233, (byte)240, (byte)240));
                    sensor1and2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)96, (byte)200, (byte)0));
                }
                else
                {
                    sensor1and2.Foreground = new SolidColorBrush(Colors.Green);
                    sensor1and2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                }
                sensor1.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor1.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                sensor2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
                sensor1or2.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                sensor1or2.Background = new SolidColorBrush(Color.FromArgb((byte)255, (byte)221, (byte)221, (byte)221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ColorSensor1and2 - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion ColorSensor1and2

        #region AssignValues
        /// <summary>
        /// This method assigns the values on the buttonGrid.
        /// </summary>
        /// <param name="sensorConfiguration"></param>
        private void AssignValues(int sensorConfiguration)
        {
            try
            {
                // Check whether the sensorConfiguration have the value of 0
                if (sensorConfiguration == (int)SensorConfigurationState.Sensor1)
                {
                    ColorSensor1();
                }
                // Check whether the sensorConfiguration have the value of 1
                else if (sensorConfiguration == (int)SensorConfigurationState.Sensor2)
                {
                    ColorSensor2();
                }
                // Check whether the sensorConfiguration have the value of 3
                else if (sensorConfiguration == (int)SensorConfigurationState.Sensor12)
                {
                    ColorSensor1and2();
                }
                // Check whether the sensorConfiguration have the value of 2
                else if (sensorConfiguration == (int)SensorConfigurationState.Sensor1Or2)
                {
                    ColorSensor1or2();
                }

                // Check whether the controller is connected and the controller is DZC
                if ((ZoneController.ControllerConnected && MainWindow.controllerIsDZC) || (!ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == (int)ProductInformation.Type.DZC || MainWindow.offlineControllerSelected == (int)ProductInformation.Type.DZC_WSE)))
                {
                    // Check whether the sensorConfiguration have the value of 0
                    if (sensorConfiguration != (int)SensorConfigurationState.Sensor1)
                    {
                        // This only raises Checked when the box was unticked. ConfirmCheck_Click
                        // then recolours the button named in buttonName with the ticked style. If
                        // the box was already ticked, the Color call above has used that style
                        // already.
                        confirmCheck.IsChecked = true; // Check the confirm checkbox
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion AssignValues

        #region ConfirmCheck_click
        /// <summary>
        /// Event handler for confirm checked button.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ConfirmCheck_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The user may only pick a sensor after confirming, so all four buttons unlock
                // together here.
                sensor1.IsEnabled = true; // Enable the sensor1 button
                sensor2.IsEnabled = true; // Enable the sensor2 button
                sensor1or2.IsEnabled = true; // Enable the sensor1or2 button
                sensor1and2.IsEnabled = true; // Enable the sensor1and2 button

                // Check which button's value had been written
                if (buttonName == "sensor1")
                {
                    ColorSensor1();
                }
                else if (buttonName == "sensor2")
                {
                    ColorSensor2();
                }
                else if (buttonName == "sensor1or2")
                {
                    ColorSensor1or2();
                }
                else if (buttonName == "sensor1and2")
                {
                    ColorSensor1and2();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConfirmCheck_Click - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion ConfirmCheck_click

        #region ConfirmCheck_unchecked
        /// <summary>
        /// Event handler for confirm unchecked button.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void confirmCheck_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Unticking locks the choice again. The pending value stays untouched until Save
                // or Cancel.
                sensor1.IsEnabled = false; // Disable the sensor1 button
                sensor2.IsEnabled = false; // Disable the sensor2 button
                sensor1or2.IsEnabled = false; // Disable the sensor1or2 button
                sensor1and2.IsEnabled = false; // Disable the sensor1and2 button

                // Check which button's value had been written
                if (buttonName == "sensor1")
                {
                    ColorSensor1();
                }
                else if (buttonName == "sensor2")
                {
                    ColorSensor2();
                }
                else if (buttonName == "sensor1or2")
                {
                    ColorSensor1or2();
                }
                else if (buttonName == "sensor1and2")
                {
                    ColorSensor1and2();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(" ", "confirmCheck_Unchecked - SensorConfigurationScreen", " ", ex.ToString(), DateTime.Now.ToString());
            }
        }
        #endregion ConfirmCheck_unchecked

        #region Sensor1_Click
        /// <summary>
        /// This event handles the sensor1 button click.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Sensor1_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The buttons can only be clicked while enabled, which means the box is ticked. So
                // this always paints the ticked style, light text on green.
                ColorSensor1(); // Highlight the Sensor1 button
                // Each sensor handler is wired only to a Button in the XAML, so sender is that
                // button.
                Button clickedButton = sender as Button;
                //Check if the highlighted button Foreground is equal to light gray (233,240,240) and Background equal to Green(96,200,0)
                if (clickedButton.Foreground.ToString().Equals("#FFE9F0F0") && clickedButton.Background.ToString().Equals("#FF60C800"))
                {
                    // Change the Foreground color to dark gray (28,28,28)
                    clickedButton.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                }
                // A click only stages the choice. Connected, it goes into EditController; offline,
                // into offlineValue. Nothing reaches the device until Save.
                if (ZoneController.ControllerConnected)
                {
                    // Kept apart from MyZoneController so that Save can tell whether anything
                    // changed and Cancel can restore the value.
                    MainWindow.EditController.G3Parameters.SensorConfiguration = (int)SensorConfigurationState.Sensor1;
                }
                else
                {
                    offlineValue = (int)SensorConfigurationState.Sensor1;
                }
                // Always staged as well, because the DZC save paths read only this field.
                dzcSensorConfig = (int)SensorConfigurationState.Sensor1;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Sensor1_Click - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion Sensor1_Click

        #region Sensor2_Click
        /// <summary>
        /// This event handles the sensor2 button click.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Sensor2_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                ColorSensor2(); // Highlight the Sensor2 button
                Button clickedButton = sender as Button;
                //Check if the highlighted button Foreground is equal to light gray (233,240,240) and Background equal to Green(96,200,0)
                if (clickedButton.Foreground.ToString().Equals("#FFE9F0F0") && clickedButton.Background.ToString().Equals("#FF60C800"))
                {
                    // Change the Foreground color to dark gray (28,28,28)
                    clickedButton.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                }
                if (ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.G3Parameters.SensorConfiguration = (int)SensorConfigurationState.Sensor2;
                }
                else
                {
                    offlineValue = (int)SensorConfigurationState.Sensor2;
                }
                dzcSensorConfig = (int)SensorConfigurationState.Sensor2;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Sensor2_Click - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion Sensor2_Click

        #region Sensor1and2_Click
        /// <summary>
        /// This event handles the sensor1and2 button click.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Sensor1and2_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                ColorSensor1and2(); // Highlight the Sensor1and2 button
                Button clickedButton = sender as Button;
                //Check if the highlighted button Foreground is equal to light gray (233,240,240) and Background equal to Green(96,200,0)
                if (clickedButton.Foreground.ToString().Equals("#FFE9F0F0") && clickedButton.Background.ToString().Equals("#FF60C800"))
                {
                    // Change the Foreground color to dark gray (28,28,28)
                    clickedButton.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                }
                if (ZoneController.ControllerConnected)
                {
                    // The "and" button stores Sensor12.
                    MainWindow.EditController.G3Parameters.SensorConfiguration = (int)SensorConfigurationState.Sensor12;
                }
                else
                {
                    offlineValue = (int)SensorConfigurationState.Sensor12;
                }
                dzcSensorConfig = (int)SensorConfigurationState.Sensor12;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Sensor1and2_Click - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion Sensor1and2_Click

        #region Sensor1or2_Click
        /// <summary>
        /// This event handles the sensor1or2 button click.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Sensor1or2_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                ColorSensor1or2(); // Highlight the Sensor1or2 button
                Button clickedButton = sender as Button;
                //Check if the highlighted button Foreground is equal to light gray (233,240,240) and Background equal to Green(96,200,0)
                if (clickedButton.Foreground.ToString().Equals("#FFE9F0F0") && clickedButton.Background.ToString().Equals("#FF60C800"))
                {
                    // Change the Foreground color to dark gray (28,28,28)
                    clickedButton.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                }
                if (ZoneController.ControllerConnected)
                {
                    // The "or" button stores Sensor1Or2.
                    MainWindow.EditController.G3Parameters.SensorConfiguration = (int)SensorConfigurationState.Sensor1Or2;
                }
                else
                {
                    offlineValue = (int)SensorConfigurationState.Sensor1Or2;
                }
                dzcSensorConfig = (int)SensorConfigurationState.Sensor1Or2;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Sensor1or2_Click - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion Sensor1or2_Click

        #region Cancel_Click
        /// <summary>
        /// This event handles the cancel button click.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Disabled while restoring so a second click cannot re-enter. Re-enabled in
                // finally.
                Cancel.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                    {
                        // Check whether sensorConfiguration have the value of 0
                        if (MainWindow.MyZoneController.G3Parameters.SensorConfiguration == (int)SensorConfigurationState.Sensor1)
                        {
                            confirmCheck.IsChecked = false; // Uncheck the confirm checkbox
                            sensor1.IsEnabled = false; // Disable the sensor1 button
                            sensor2.IsEnabled = false; // Disable the sensor2 button
                            sensor1or2.IsEnabled = false; // Disable the sensor1or2 button
                            sensor1and2.IsEnabled = false; // Disable the sensor1and2 button
                        }
                        // Discard the staged choice by copying the stored value back. Otherwise
                        // the next Save would still see a difference and write it.
                        MainWindow.EditController.G3Parameters.SensorConfiguration = MainWindow.MyZoneController.G3Parameters.SensorConfiguration;
                        AssignValues(MainWindow.MyZoneController.G3Parameters.SensorConfiguration);
                    }
                    else
                    {
                        if ((int)MainWindow.dualZoneController.Module_Parameter_Object.Transducer_Mode == (int)SensorConfigurationState.Sensor1)
                        {
                            confirmCheck.IsChecked = false; // Uncheck the confirm checkbox
                            sensor1.IsEnabled = false; // Disable the sensor1 button
                            sensor2.IsEnabled = false; // Disable the sensor2 button
                            sensor1or2.IsEnabled = false; // Disable the sensor1or2 button
                            sensor1and2.IsEnabled = false; // Disable the sensor1and2 button
                        }
                        // Reset the staged DZC value from the module object before recolouring.
                        dzcSensorConfig = (int)MainWindow.dualZoneController.Module_Parameter_Object.Transducer_Mode;
                        AssignValues(dzcSensorConfig);
                    }
                }
                else
                {
                    if(MainWindow.offlineControllerSelected != (int)ProductInformation.Type.DZC && MainWindow.offlineControllerSelected != (int)ProductInformation.Type.DZC_WSE)
                    {
                        if(MainWindow.OfflineController.G3Parameters.SensorConfiguration == (int)SensorConfigurationState.Sensor1)
                        {
                            confirmCheck.IsChecked = false; // Uncheck the confirm checkbox
                            sensor1.IsEnabled = false; // Disable the sensor1 button
                            sensor2.IsEnabled = false; // Disable the sensor2 button
                            sensor1or2.IsEnabled = false; // Disable the sensor1or2 button
                            sensor1and2.IsEnabled = false; // Disable the sensor1and2 button
                        }
                        // Discard the staged offline choice so that Save writes the stored value
                        // again.
                        offlineValue = MainWindow.OfflineController.G3Parameters.SensorConfiguration;
                        AssignValues(MainWindow.OfflineController.G3Parameters.SensorConfiguration);
                    }
                    else
                    {
                        dzcSensorConfig = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transducer_Mode;
                        AssignValues(dzcSensorConfig);
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true; // Enable the cancel button
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion Cancel_Click

        #region Save_Click
        /// <summary>
        /// This event handles the save button click.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Disabled during the device write so a second click cannot start another write.
                // Re-enabled in finally.
                Save.IsEnabled = false;

                // Check whether the controller is connected
                if (ZoneController.ControllerConnected)
                {
                    // Check whether the controller is not DZC
                    if (!MainWindow.controllerIsDZC)
                    {
                        // Check whether the Temporary sensorConfiguration is not equal with the sensorConfiguration store from the previous
                        if (MainWindow.EditController.G3Parameters.SensorConfiguration != MainWindow.MyZoneController.G3Parameters.SensorConfiguration)
                        {
                            // Check whether the WriteSensorConfiguration is successful
                            if (MainWindow.writeToController.WriteSensorConfiguration(MainWindow.EditController.G3Parameters.SensorConfiguration))
                            {
                                // Recolours from MyZoneController rather than EditController, so
                                // the highlight shows whatever that object holds after the write.
                                AssignValues(MainWindow.MyZoneController.G3Parameters.SensorConfiguration);
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                    }
                    else
                    {
                        if ((int)MainWindow.dualZoneController.Module_Parameter_Object.Transducer_Mode != dzcSensorConfig)
                        {
                            // The module object is changed before the write, because it is passed
                            // by ref as the data to send.
                            MainWindow.dualZoneController.Module_Parameter_Object.Transducer_Mode = (Transducer_Logic_e)dzcSensorConfig;
                            if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, 
                                ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                AssignValues((int)MainWindow.dualZoneController.Module_Parameter_Object.Transducer_Mode);
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // Yields the rest of the time slice before reading back.
                                Thread.Sleep(0);
                                // The module object already holds the unsaved value. Reading it
                                // back from the zone makes it match the device again after a
                                // failed write.
                                MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                                    ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                    }
                }
                else
                {
                    // Check whether the controller is not DZC
                    if(MainWindow.offlineControllerSelected != (int)ProductInformation.Type.DZC && MainWindow.offlineControllerSelected != (int)ProductInformation.Type.DZC_WSE)
                    {
                        // Offline saves only update the in-memory configuration and always report
                        // success. No comparison is made with the stored value.
                        MainWindow.OfflineController.G3Parameters.SensorConfiguration = offlineValue;
                    }
                    else
                    {
                        // The same integer is cast to the DZC enum. This relies on
                        // SensorConfigurationState and Transducer_Logic_e sharing values.
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transducer_Mode = (Transducer_Logic_e)dzcSensorConfig;
                        AssignValues((int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transducer_Mode);
                    }
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }
                // Also runs after a failed write or a "no change" warning. It is skipped only when
                // an exception was thrown.
                mainWindow.UserControlFrame.Refresh(); // Update the user control frame
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // In finally so Save is usable again even after an exception.
                Save.IsEnabled = true; // Enable the save button
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion Save_Click

        #region ButtonMouseEnter
        /// <summary>
        /// This event handles the on mouse enter event.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                // Check whether the confirm checkbox is checked
                if (confirmCheck.IsChecked == true)
                {
                    Button enteredButton = sender as Button;
                    //Check if the selected button Foreground is equal to light gray (233,240,240) and Background equal to Green(96,200,0)
                    if (buttonName == enteredButton.Name && enteredButton.Foreground.ToString().Equals("#FFE9F0F0") 
                        && enteredButton.Background.ToString().Equals("#FF60C800"))
                    {
                        // Change the Foreground color to dark gray (28,28,28)
                        enteredButton.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion ButtonMouseEnter

        #region ButtonMouseLeave
        /// <summary>
        /// This event handles the on mouse leave event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Check whether the confirm checkbox is checked
                if (confirmCheck.IsChecked == true)
                {
                    // Retrieve the buttons in buttonGrid
                    foreach (object control in buttonGrid.Children)
                    {
                        // Check wheteher the control is a Button
                        if (control is Button)
                        {
                            Button checkedButton = control as Button;
                            // Check if the button name is equal to the button name stored in buttonName
                            if (checkedButton.Name == buttonName)
                            {
                                // Check if the checkedButton Foreground is equal to dark gray (28,28,28) and Background equal to Green(96,200,0)
                                if (checkedButton.Foreground.ToString().Equals("#FF1C1C1C") && checkedButton.Background.ToString().Equals("#FF60C800"))
                                {
                                    // Change the Foreground color to light gray (233,240,240)
                                    checkedButton.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)233, (byte)240, (byte)240));
                                }
                            }
                            else
                            {
                                // Change the Foreground color to dark gray (28,28,28)
                                checkedButton.Foreground = new SolidColorBrush(Color.FromArgb((byte)255, (byte)28, (byte)28, (byte)28));
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - SensorConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion ButtonMouseLeave
    }
}
