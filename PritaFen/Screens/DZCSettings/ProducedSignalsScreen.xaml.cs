/*
 * Shows and edits the produced-signal settings of the dual zone controller: a source selection for
 * an aux port and four channels, each with a matching polarity combo. The constructor fills the
 * lists and loads the stored values through LoadCurrentConfiguration, which Cancel_Click also
 * calls to discard edits. Values come from Module_Configuration_Object when
 * ZoneController.ControllerConnected is true, otherwise from Offline_Module_Configuration_Object.
 * Save_Click compares the aux port, channel 3 and channel 4 selections against the online object
 * and writes to the zone only when something differs; offline, it copies them into the offline
 * object directly.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using PritaFen.Classes;

namespace PritaFen.Screens.DZCSettings
{
    /// <summary>
    /// Interaction logic for ProducedSignalsScreen.xaml
    /// </summary>
    public partial class ProducedSignalsScreen : Page
    {
        /// <summary>
        /// Main window instance, read here only for the content of its comboBoxItem5Lbl label,
        /// which decides whether the polarity combos are shown.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// Any exception during setup is logged instead of thrown, so the page can appear partly
        /// populated; the finally block resets the cursor in every case.
        /// </summary>
        public ProducedSignalsScreen()
        {
            try
            {
                this.InitializeComponent();

                // The polarity combos are shown when the label has no content or its text contains
                // "2030"; any other text hides them and takes the margin branch below.
                if (mainWindow.comboBoxItem5Lbl.Content == null || mainWindow.comboBoxItem5Lbl.Content.ToString().Contains("2030"))
                {
                    // One chained assignment binds all five polarity combos to the same
                    // InvertedType list, so their indices share one meaning, which Save_Click
                    // checks against Inverted_Type_e.Inverted.
                    auxPortOutputCombo.ItemsSource = pss1Combo.ItemsSource =
                            pss2Combo.ItemsSource = pss3Combo.ItemsSource = pss4Combo.ItemsSource =
                            IntantiateDZCSignals.InvertedType;

                    auxPortOutputCombo.Visibility = Visibility.Visible;
                    this.pss1Combo.Visibility = Visibility.Visible;
                    this.pss2Combo.Visibility = Visibility.Visible;
                    this.pss3Combo.Visibility = Visibility.Visible;
                    this.pss4Combo.Visibility = Visibility.Visible;
                }

                else
                {
                    auxPortOutputCombo.Visibility = Visibility.Hidden;
                    this.pss1Combo.Visibility = Visibility.Hidden;
                    this.pss2Combo.Visibility = Visibility.Hidden;
                    this.pss3Combo.Visibility = Visibility.Hidden;
                    this.pss4Combo.Visibility = Visibility.Hidden;

                    // comboBoxGrid gets a new margin only in this hidden case; the visible case
                    // keeps the margin set in XAML.
                    comboBoxGrid.Margin = new Thickness(-10, 21, 40, 93);
                }

                //Populate the UI ComboBox with the produced signal source values
                auxPortOutputComboBox.ItemsSource = IntantiateDZCSignals.producedSignalSourceValuesZB;

                //Populate the UI ComboBoxes with the produced signal source values
                pssChannel1.ItemsSource = IntantiateDZCSignals.producedSignalSourceValuesD;
                // Channels 1 and 2 share the D list, while channel 3 and the aux port use ZB and
                // channel 4 uses ZD, so each combo's index must be read against its own list.
                pssChannel2.ItemsSource = IntantiateDZCSignals.producedSignalSourceValuesD;

                pssChannel3.ItemsSource = IntantiateDZCSignals.producedSignalSourceValuesZB;

                pssChannel4.ItemsSource = IntantiateDZCSignals.producedSignalSourceValuesZD;

                //Start spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                //Check if the zone controller is connected
                if (ZoneController.ControllerConnected)
                {
                    // Online the page shows the object held for the connected zone, offline the
                    // separate offline object, which matches the copy Save_Click later writes in
                    // each mode.
                    LoadCurrentConfiguration(MainWindow.dualZoneController.Module_Configuration_Object);
                }
                else
                {
                    LoadCurrentConfiguration(MainWindow.dualZoneController.Offline_Module_Configuration_Object);
                }
            }
            catch (Exception ex)
            {
                // The error is logged with the page name as context and then swallowed; the user
                // gets no notification here.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ProducedSignalsScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                //Stop spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Each enum value is cast to int and used directly as SelectedIndex, so enum order must
        /// match item order in the bound list; for example PSS_Channel_3 holding 2 selects the
        /// third item of producedSignalSourceValuesZB.
        /// </summary>
        private void LoadCurrentConfiguration(EZPlus_Configuration_Object dzcConfig)
        {
            //Assign the selected value to the controllers
            auxPortOutputComboBox.SelectedIndex = (int)dzcConfig.PSS_Aux_Port_Output;
            pssChannel1.SelectedIndex = (int)dzcConfig.PSS_Channel_1;
            pssChannel2.SelectedIndex = (int)dzcConfig.PSS_Channel_2;
            pssChannel3.SelectedIndex = (int)dzcConfig.PSS_Channel_3;
            pssChannel4.SelectedIndex = (int)dzcConfig.PSS_Channel_4;

            // Polarity fields are numbered from 0 while channel fields are numbered from 1, so
            // PSS_Channel_0_Polarity feeds pss1Combo just as PSS_Channel_1 feeds pssChannel1.
            auxPortOutputCombo.SelectedIndex = (int)dzcConfig.PSS_Aux_Port_Polarity;
            pss1Combo.SelectedIndex = (int)dzcConfig.PSS_Channel_0_Polarity;
            pss2Combo.SelectedIndex = (int)dzcConfig.PSS_Channel_1_Polarity;
            pss3Combo.SelectedIndex = (int)dzcConfig.PSS_Channel_2_Polarity;
            pss4Combo.SelectedIndex = (int)dzcConfig.PSS_Channel_3_Polarity;
        }

        /// <summary>
        /// Handles the Cancel button click event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            // Cancel only reloads the stored values into the combos and writes nothing to the
            // controller; the button is disabled during the reload and re-enabled in finally even
            // if the reload throws.
            try
            {
                //Start spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                //Disable the button
                Cancel.IsEnabled = false;

                //Check if the zone controller is connected
                if (ZoneController.ControllerConnected)
                {
                    LoadCurrentConfiguration(MainWindow.dualZoneController.Module_Configuration_Object);
                }
                else
                {
                    LoadCurrentConfiguration(MainWindow.dualZoneController.Offline_Module_Configuration_Object);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ProducedSignalsScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                //Enable the button
                Cancel.IsEnabled = true;

                //Stop spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Handles the Save button click event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            // Set by any of the three comparisons below; it stays false when the aux port, channel
            // 3 and channel 4 all match the stored values.
            bool valueChangeFlag = false;
            // Online, each block compares a source index and a polarity with the stored object;
            // the polarity becomes 1 when the polarity combo's index equals
            // Inverted_Type_e.Inverted and 0 otherwise, so an unselected combo at -1 counts as 0.
            // A difference in polarity alone still sets the flag, though these blocks assign only
            // the source value.
            try
            {
                //Start spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                //Disable button
                Save.IsEnabled = false;

                //Check if the zone controller is connected
                if (ZoneController.ControllerConnected)
                {
                    //Check if we need to save the selected value
                    if ((int)MainWindow.dualZoneController.Module_Configuration_Object.PSS_Aux_Port_Output != auxPortOutputComboBox.SelectedIndex ||
                        (int)MainWindow.dualZoneController.Module_Configuration_Object.PSS_Aux_Port_Polarity != (auxPortOutputCombo.SelectedIndex == (int)Inverted_Type_e.Inverted ? 1 : 0))
                    {
                        //Save given selected value
                        MainWindow.dualZoneController.Module_Configuration_Object.PSS_Aux_Port_Output = (Produced_Signal_Source_e)auxPortOutputComboBox.SelectedIndex;
                        // Polarities are not assigned here; all three are written together once
                        // the flag is set.
                        valueChangeFlag = true;
                    }
                    // Channel 3's source is paired with PSS_Channel_2_Polarity and pss3Combo,
                    // following the zero-based polarity numbering.
                    if ((int)MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_3 != pssChannel3.SelectedIndex ||
                        (int)MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_2_Polarity != (pss3Combo.SelectedIndex == (int)Inverted_Type_e.Inverted ? 1 : 0))
                    {
                        //Save given selected value
                        MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_3 = (Produced_Signal_Source_e)pssChannel3.SelectedIndex;
                        valueChangeFlag = true;
                    }
                    // Channel 4 likewise pairs with PSS_Channel_3_Polarity and pss4Combo.
                    if ((int)MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_4 != pssChannel4.SelectedIndex ||
                        (int)MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_3_Polarity != (pss4Combo.SelectedIndex == (int)Inverted_Type_e.Inverted ? 1 : 0))
                    {
                        //Save given selected value
                        MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_4 = (Produced_Signal_Source_e)pssChannel4.SelectedIndex;
                        valueChangeFlag = true;
                    }
                    if(valueChangeFlag)
                    {
                        // Written only after a detected change, using the same 1/0 mapping as the
                        // comparisons, so a pss4Combo index equal to Inverted stores 1 and any
                        // other index stores 0.
                        MainWindow.dualZoneController.Module_Configuration_Object.PSS_Aux_Port_Polarity = (Inverted_Type_e)(auxPortOutputCombo.SelectedIndex == (int)Inverted_Type_e.Inverted ? 1 : 0);
                        MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_2_Polarity = (Inverted_Type_e)(pss3Combo.SelectedIndex == (int)Inverted_Type_e.Inverted ? 1 : 0);
                        MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_3_Polarity = (Inverted_Type_e)(pss4Combo.SelectedIndex == (int)Inverted_Type_e.Inverted ? 1 : 0);

                        //Write the configurations to the zone and show save success/failure notification
                        if (MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId))
                        {
                            // The configuration object is passed by ref, so the write call can
                            // replace the copy this page reads later.
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                        }
                        else
                        {
                            //Wait for some time for the hardware to re-configure the settings
                            System.Threading.Thread.Sleep(0);

                            //Read the configurations from the zone
                            MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                            // After a failed write, the configuration is read from the zone into
                            // the same object by ref, so the read can replace the values assigned
                            // above before the error toast.
                            MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                        }
                    }
                    else
                    {
                        // Nothing is written when all three compared pairs already match.
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected values are already saved");
                    }
                }
                else
                {
                    // Offline, the three sources and three polarities are copied without
                    // comparison and nothing is sent to a device, so the success toast appears
                    // unless an exception occurs.
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.PSS_Aux_Port_Output = (Produced_Signal_Source_e)auxPortOutputComboBox.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.PSS_Channel_3 = (Produced_Signal_Source_e)pssChannel3.SelectedIndex;
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.PSS_Channel_4 = (Produced_Signal_Source_e)pssChannel4.SelectedIndex;

                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.PSS_Aux_Port_Polarity = (Inverted_Type_e)(auxPortOutputCombo.SelectedIndex == (int)Inverted_Type_e.Inverted ? 1 : 0);
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.PSS_Channel_2_Polarity = (Inverted_Type_e)(pss3Combo.SelectedIndex == (int)Inverted_Type_e.Inverted ? 1 : 0);
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.PSS_Channel_3_Polarity = (Inverted_Type_e)(pss4Combo.SelectedIndex == (int)Inverted_Type_e.Inverted ? 1 : 0);
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }
            }
            catch (Exception ex)
            {
                // Any failure, including one thrown by the write, is logged here; the finally
                // block still re-enables Save and resets the cursor.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ProducedSignalsScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                //Enable button
                Save.IsEnabled = true;

                //Stop spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
