/*
 * Lets the user view and edit two produced-signal source choices and their two polarity settings.
 * When a controller is connected, the values are read from and written to its live configuration
 * object; otherwise the offline configuration object is used. The constructor fills the four combo
 * boxes and selects the stored values through LoadCurrentConfiguration, which Cancel also calls to
 * discard unsaved choices. Save copies the selections back and, when connected, writes them to the
 * zone only if one of them differs, re-reading the zone's configuration if the write fails. The
 * isParameterProtect flag, fixed in the constructor, blocks saving and shows a warning instead.
 */
using System;
using System.Linq;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using PritaFen.Classes;

namespace PritaFen.Screens.SWDParameters
{
    /// <summary>
    /// Interaction logic for SWDProducedSignalsScreen.xaml
    /// </summary>
    public partial class SWDProducedSignalsScreen : Page
    {
        /// <summary>
        /// Cast with as, so it is null if the application's main window is not a MainWindow; the
        /// constructor reads its comboBoxItem5Lbl label to decide whether the polarity combos are
        /// shown.
        /// </summary>
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Set only in the constructor and never cleared; while true, Save_Click writes nothing and
        /// only warns.
        /// </summary>
        bool isParameterProtect;

        public SWDProducedSignalsScreen()
        {
            try
            {
                InitializeComponent();

                // Missing label content, or content containing "2030", shows both polarity combos;
                // any other text hides them and moves comboBoxGrid. Hidden combos are still filled
                // and still read by Save.
                if (mainWindow.comboBoxItem5Lbl.Content == null || mainWindow.comboBoxItem5Lbl.Content.ToString().Contains("2030"))
                {
                    pss1Combo.Visibility = Visibility.Visible;
                    pss2Combo.Visibility = Visibility.Visible;
                }
                else
                {
                    pss1Combo.Visibility = Visibility.Hidden;
                    pss2Combo.Visibility = Visibility.Hidden;
                    comboBoxGrid.Margin = new Thickness(-40, 109, 20, 140);
                }

                // The two polarity combos share one source list and the two channel combos share
                // another; these are assigned before LoadCurrentConfiguration so the indices it
                // sets select items from filled lists.
                pss1Combo.ItemsSource = pss2Combo.ItemsSource = IntantiateDZCSignals.InvertedType;
                pssChannel1.ItemsSource = pssChannel2.ItemsSource = IntantiateDZCSignals.producedSignalSourceValuesD;
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    LoadCurrentConfiguration(MainWindow.dualZoneController.Module_Configuration_Object);

                    // Connected, protection applies only if the flag is enabled and the controller
                    // is not the base one; offline, an enabled flag alone sets it.
                    if (MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled && MainWindow.isBaseController == false)
                    {
                        isParameterProtect = true;
                    }
                }
                else
                {
                    LoadCurrentConfiguration(MainWindow.dualZoneController.Offline_Module_Configuration_Object);

                    if (MainWindow.dualZoneController.Offline_Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled)
                    {
                        isParameterProtect = true;
                    }
                }

                if (isParameterProtect == true) MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
            catch (Exception exception)
            {
                // A failure is logged with the model number and time and the page still opens,
                // possibly with empty selections; finally restores the arrow cursor either way.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SWDProducedSignalsScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            { Mouse.OverrideCursor = Cursors.Arrow; }
        }

        /// <summary>
        /// Maps each stored enum straight to a combo index by its numeric value, so each list's
        /// item order must follow the enum's order; e.g. PSS_Channel_0_Polarity with value 1
        /// selects the second pss1Combo item.
        /// </summary>
        private void LoadCurrentConfiguration(EZPlus_Configuration_Object dzcConfig)
        {
            pssChannel1.SelectedIndex = (int)dzcConfig.PSS_Channel_1;
            pssChannel2.SelectedIndex = (int)dzcConfig.PSS_Channel_2;
            pss1Combo.SelectedIndex = (int)dzcConfig.PSS_Channel_0_Polarity;
            pss2Combo.SelectedIndex = (int)dzcConfig.PSS_Channel_1_Polarity;
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Cancel is disabled while the reload runs and re-enabled in finally, even after
                // an exception.
                Cancel.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    LoadCurrentConfiguration(MainWindow.dualZoneController.Module_Configuration_Object);
                }
                else
                {
                    LoadCurrentConfiguration(MainWindow.dualZoneController.Offline_Module_Configuration_Object);
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - SWDProducedSignalsScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            if (!isParameterProtect)
            {
                // Becomes true only when at least one of the four values differs, and gates the
                // write to the zone.
                bool checkAnySelectedIndexChanged = false;
                try
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    Save.IsEnabled = false;

                    if (ZoneController.ControllerConnected)
                    {
                        // Polarity is compared as (SelectedIndex == 1 ? 1 : 0), so only the second
                        // item counts as 1 and any other index, including -1 for no selection,
                        // counts as 0; with stored polarity 0 and pss1Combo at index 2, that field
                        // shows no difference.
                        if ((int)MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_1 != pssChannel1.SelectedIndex || (int)MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_2 != pssChannel2.SelectedIndex || (int)MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_0_Polarity != (pss1Combo.SelectedIndex == 1 ? 1 : 0) || (int)MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_1_Polarity != (pss2Combo.SelectedIndex == 1 ? 1 : 0))
                        {
                            // The in-memory configuration is changed before the write, so a failed
                            // write leaves it holding unsaved values until the re-read below.
                            MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_1 = (Produced_Signal_Source_e)pssChannel1.SelectedIndex;
                            MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_2 = (Produced_Signal_Source_e)pssChannel2.SelectedIndex;
                            MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_0_Polarity = (Inverted_Type_e)((pss1Combo.SelectedIndex == 1 ? 1 : 0));
                            MainWindow.dualZoneController.Module_Configuration_Object.PSS_Channel_1_Polarity = (Inverted_Type_e)((pss2Combo.SelectedIndex == 1 ? 1 : 0));
                            checkAnySelectedIndexChanged = true;
                        }

                        if (checkAnySelectedIndexChanged)
                        {
                            if (MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                Thread.Sleep(0);
                                // Reloads the zone's configuration into
                                // Module_Configuration_Object so it matches the controller again
                                // after the failed write.
                                MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected values are already saved");
                        }
                    }
                    else
                    {
                        // Offline saves skip the change check and always report success.
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.PSS_Channel_1 = (Produced_Signal_Source_e)pssChannel1.SelectedIndex;
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.PSS_Channel_2 = (Produced_Signal_Source_e)pssChannel2.SelectedIndex;
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.PSS_Channel_0_Polarity = (Inverted_Type_e)((pss1Combo.SelectedIndex == 1 ? 1 : 0));
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.PSS_Channel_1_Polarity = (Inverted_Type_e)((pss2Combo.SelectedIndex == 1 ? 1 : 0));
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }
                }
                catch (Exception exception)
                {
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - SWDProducedSignalsScreen", " ", exception.Message, DateTime.Now.ToString());
                }
                finally
                {
                    // Runs whatever happened in try, so an exception does not leave Save disabled
                    // or the wait cursor showing.
                    Save.IsEnabled = true;
                    Mouse.OverrideCursor = Cursors.Arrow;
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }
    }
}
