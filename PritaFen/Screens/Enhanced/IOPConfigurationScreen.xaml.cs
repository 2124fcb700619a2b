/*
 * Shows and edits the eight configurable I/O port functions and four signal polarities of a zone
 * controller. The constructor fills the combo boxes and loads values through
 * AssignValuesToComboBoxes. It uses MainWindow.MyZoneController when
 * ZoneController.ControllerConnected is true and MainWindow.OfflineController otherwise, and
 * Cancel_Click repeats that load to discard edits. Save_Click builds a Configuration with
 * CreateDataToBeSent and passes it to MainWindow.enhanced.WriteIOPConfiguration. Port codes and
 * combo box positions are converted by two tables, iopIndexMap on load and iopValueMap on save,
 * which must stay inverse to each other and in step with the order of comboBoxItems.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Configuration = PritaFen.Classes.Configuration;
using PritaFen.Classes;

namespace PritaFen.Screens.Enhanced
{
    /// <summary>
    /// Interaction logic for IOPConfigurationScreen.xaml
    /// </summary>
    public partial class IOPConfigurationScreen : Page
    {
        /// <summary>
        /// Items of logicOutWhenIdle; position 0 corresponds to LogicOutPolarity 0 and position 1
        /// to LogicOutPolarity 1, both when loading and when saving.
        /// </summary>
        private static string[] polarityState = new string[2]
                {
            "Normal",
            "Inverted"
                };

        /// <summary>
        /// Items shared by all eight port combo boxes. Their order is the index space of
        /// iopIndexMap and iopValueMap: entries 0 to 5 stand for port codes 0 to 5 and entries 6 to
        /// 13 for codes 8 to 15, so inserting or reordering an entry requires changing both tables.
        /// </summary>
        private string[] comboBoxItems;
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        public IOPConfigurationScreen()
        {
            try
            {
                InitializeComponent();

                logicOutWhenIdle.ItemsSource = (System.Collections.IEnumerable)polarityState;

                comboBoxItems = new string[14]
                {
                "Disabled (Default)",
                "Zone Stop Input",
                "Slug Control Input",
                "Zone Wake-Up Input",
                "Special Logic Input",
                "Directional Control Input",
                "Transducer Output",
                "Blocked/Stopped Output",
                "Directional Output",
                "Special Logic Output",
                "Jam Detected Output",
                "Short Circuit Output",
                "Low Voltage Output",
                "Over-Current Output"
                };
                // All eight boxes share the one array, so a given SelectedIndex means the same
                // function on every port.
                IOP1.ItemsSource = IOP2.ItemsSource = IOP3.ItemsSource = IOP4.ItemsSource = IOP5.ItemsSource = IOP6.ItemsSource = IOP7.ItemsSource = IOP8.ItemsSource = comboBoxItems;

                // The wait cursor stays until the finally block resets it, whether loading
                // succeeds or throws.
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;


                // Loads from the live controller when one is connected, otherwise from the offline
                // copy; Cancel_Click makes the same choice.
                if (ZoneController.ControllerConnected)
                {
                    AssignValuesToComboBoxes(MainWindow.MyZoneController);
                }
                else
                {
                    AssignValuesToComboBoxes(MainWindow.OfflineController);
                }
            }
            catch (Exception ex)
            {
                // A failure here is only logged; the page still opens, with whatever selections
                // were made before the exception.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "IOPConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }


        /// <summary>
        /// Copies a controller's stored port codes and polarities onto the screen controls. A port
        /// code outside 0 to 15 throws IndexOutOfRangeException on its lookup, which the catch
        /// logs, leaving that port and every control set after it at its previous value.
        /// </summary>
        private void AssignValuesToComboBoxes(ZoneController editController)
        {
            try
            {
                // Converts a stored port code to a combo box position. Codes 0 to 5 map to
                // themselves and codes 8 to 15 to positions 6 to 13; for example code 10 gives
                // position 8, "Directional Output". Codes 6 and 7 are never assigned, so they keep
                // the array default 0 and show "Disabled (Default)".
                int[] iopIndexMap = new int[16];
                int zoneStopPolarity = 0;
                int transOutPolarity = 0;
                int blockedStoppedPolarity = 0;
                int logicOutPolarity = 0;
                bool[] inputSelectBits = new bool[8]; //Enhanced Logic InputSelect bits
                bool[] outputSelectBits = new bool[8];// Enhanced Logic OutputSelect bits
                int inputSelect = 0;
                int outputSelect = 0;
                iopIndexMap[0] = 0;
                iopIndexMap[1] = 1;
                iopIndexMap[2] = 2;
                iopIndexMap[3] = 3;
                iopIndexMap[4] = 4;
                iopIndexMap[5] = 5;
                iopIndexMap[8] = 6;
                iopIndexMap[9] = 7;
                iopIndexMap[10] = 8;
                iopIndexMap[11] = 9;
                iopIndexMap[12] = 10;
                iopIndexMap[13] = 11;
                iopIndexMap[14] = 12;
                iopIndexMap[15] = 13;
                Configuration configuration = editController.Configuration;
                zoneStopPolarity = configuration.ZoneStopPolarity;
                _ = configuration.AuxOutPolarity;
                transOutPolarity = configuration.TransOutPolarity;
                blockedStoppedPolarity = configuration.BlockedStoppedPolarity;
                logicOutPolarity = configuration.LogicOutPolarity;
                if (!ZoneController.ControllerConnected)
                {
                    EnhancedLogic enhancedLogic = editController.EnhancedLogic;
                    for (int i = 0; i <= 2; i++)
                    {
                        inputSelect = enhancedLogic.InputSelectRegister1[i];
                        if (inputSelect != 0 && inputSelect == 8)
                        {
                            inputSelect &= 7;
                            for (int j = 0; j <= 7; j++)
                            {
                                if (inputSelect == j)
                                {
                                    inputSelectBits[j] = true;
                                }
                            }
                        }
                        inputSelect = enhancedLogic.InputSelectRegister1[i];
                        if (inputSelect != 0 && inputSelect == 128)
                        {
                            inputSelect = (inputSelect & 112) / 16;
                            for (int j = 0; j <= 7; j++)
                            {
                                if (inputSelect == j)
                                {
                                    inputSelectBits[j] = true;
                                }
                            }
                        }
                        inputSelect = enhancedLogic.InputSelectRegister2[i];
                        if (inputSelect != 0 && inputSelect == 8)
                        {
                            inputSelect &= 7;
                            for (int j = 0; j <= 7; j++)
                            {
                                if (inputSelect == j)
                                {
                                    inputSelectBits[j] = true;
                                }
                            }
                        }
                        inputSelect = enhancedLogic.InputSelectRegister2[i];
                        if (inputSelect != 0 && inputSelect == 128)
                        {
                            inputSelect = (inputSelect & 112) / 16;
                            for (int j = 0; j <= 7; j++)
                            {
                                if (inputSelect == j)
                                {
                                    inputSelectBits[j] = true;
                                }
                            }
                        }
                        outputSelect = enhancedLogic.OutputSelectRegister1[i];
                        if (outputSelect != 0 && outputSelect == 8)
                        {
                            outputSelect &= 7;
                            for (int j = 0; j <= 7; j++)
                            {
                                if (outputSelect == j)
                                {
                                    outputSelectBits[j] = true;
                                }
                            }
                        }
                        outputSelect = enhancedLogic.OutputSelectRegister1[i];
                        if (outputSelect != 0 && outputSelect == 128)
                        {
                            outputSelect = (outputSelect & 112) / 16;
                            for (int j = 0; j <= 7; j++)
                            {
                                if (outputSelect == j)
                                {
                                    outputSelectBits[j] = true;
                                }
                            }
                        }
                        outputSelect = enhancedLogic.OutputSelectRegister2[i];
                        if (outputSelect != 0 && outputSelect == 8)
                        {
                            outputSelect &= 7;
                            for (int j = 0; j <= 7; j++)
                            {
                                if (outputSelect == j)
                                {
                                    outputSelectBits[j] = true;
                                }
                            }
                        }
                        outputSelect = enhancedLogic.OutputSelectRegister2[i];
                        if (outputSelect != 0 && outputSelect == 128)
                        {
                            outputSelect = (outputSelect & 112) / 16;
                            for (int j = 0; j <= 7; j++)
                            {
                                if (outputSelect == j)
                                {
                                    outputSelectBits[j] = true;
                                }
                            }
                        }
                    }
                }
                // Each lookup uses the raw code stored for that port as the index into
                // iopIndexMap, so IOP1 shows Configuration.IOP[0], IOP2 shows IOP[1], and so on.
                IOP1.SelectedIndex = iopIndexMap[editController.Configuration.IOP[0]];
                IOP2.SelectedIndex = iopIndexMap[editController.Configuration.IOP[1]];
                IOP3.SelectedIndex = iopIndexMap[editController.Configuration.IOP[2]];
                IOP4.SelectedIndex = iopIndexMap[editController.Configuration.IOP[3]];
                IOP5.SelectedIndex = iopIndexMap[editController.Configuration.IOP[4]];
                IOP6.SelectedIndex = iopIndexMap[editController.Configuration.IOP[5]];
                IOP7.SelectedIndex = iopIndexMap[editController.Configuration.IOP[6]];
                IOP8.SelectedIndex = iopIndexMap[editController.Configuration.IOP[7]];
                // Labels are set here as well as in the Checked/Unchecked handlers because WPF
                // raises those events only when IsChecked actually changes, so a box already in
                // the right state would otherwise keep a stale label.
                if (zoneStopPolarity == 0)
                {
                    zoneStop.IsChecked = false;
                    lblZoneStop.Text = "STOP";
                }
                else
                {
                    zoneStop.IsChecked = true;
                    lblZoneStop.Text = "RUN";
                }
                // A TransOutPolarity of 0 leaves the box unchecked with BLOCKED/FULL; any other
                // value checks it with CLEAR/EMPTY.
                if (transOutPolarity == 0)
                {
                    peOutputActive.IsChecked = false;
                    lblPEOutputActive1.Text = "BLOCKED";
                    lblPEOutputActive2.Text = "FULL";
                }
                else
                {
                    peOutputActive.IsChecked = true;
                    lblPEOutputActive1.Text = "CLEAR";
                    lblPEOutputActive2.Text = "EMPTY";
                }
                // This polarity has the opposite sense to the others: 1 leaves the box unchecked
                // with FALSE, and 0 or any other value checks it with TRUE. CreateDataToBeSent
                // reverses the same mapping, so loading and then saving keeps 0 and 1 unchanged.
                if (blockedStoppedPolarity == 1)
                {
                    blkdStoppedActive.IsChecked = false;
                    lblBlkdStoppedActive.Text = "FALSE";
                }
                else
                {
                    blkdStoppedActive.IsChecked = true;
                    lblBlkdStoppedActive.Text = "TRUE";
                }
                // Any nonzero LogicOutPolarity selects "Inverted", which CreateDataToBeSent writes
                // back as 1; likewise every nonzero polarity above is saved as 1, so values other
                // than 0 and 1 do not survive a load and save.
                if (logicOutPolarity == 0)
                {
                    logicOutWhenIdle.SelectedIndex = 0;
                }
                else
                {
                    logicOutWhenIdle.SelectedIndex = 1;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValuesToComboBoxes - IOPConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// These handlers keep the labels in step with user clicks, using the same text
        /// AssignValuesToComboBoxes sets for each checked state.
        /// </summary>
        private void PeOutputActive_Checked(object sender, RoutedEventArgs e)
        {
            lblPEOutputActive1.Text = "CLEAR";
            lblPEOutputActive2.Text = "EMPTY";
        }

        private void PeOutputActive_Unchecked(object sender, RoutedEventArgs e)
        {
            lblPEOutputActive1.Text = "BLOCKED";
            lblPEOutputActive2.Text = "FULL";
        }

        private void BlkdStoppedActive_Checked(object sender, RoutedEventArgs e)
        {
            lblBlkdStoppedActive.Text = "TRUE";
        }

        private void BlkdStoppedActive_Unchecked(object sender, RoutedEventArgs e)
        {
            lblBlkdStoppedActive.Text = "FALSE";
        }

        private void ZoneStop_Checked(object sender, RoutedEventArgs e)
        {
            lblZoneStop.Text = "RUN";
        }

        private void ZoneStop_Unchecked(object sender, RoutedEventArgs e)
        {
            lblZoneStop.Text = "STOP";
        }

        /// <summary>
        /// Writes the on-screen settings through MainWindow.enhanced. The success toast text
        /// depends on ControllerConnected, read after the write. An exception is logged and shows
        /// the failure toast. Finally re-enables Save and resets the cursor on every path.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The cursor and Save state are changed inside the try so the finally can restore
                // both even when CreateDataToBeSent throws.
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                Save.IsEnabled = false; //disable button for this whole process so that if user clicks multiple times it won't matter
                Configuration data = CreateDataToBeSent(); //create the configuration that will be sent
                // The returned flag decides the toast; a false result shows the failure toast
                // without logging, while an exception, including one rethrown by
                // CreateDataToBeSent, goes to the catch.
                bool success = MainWindow.enhanced.WriteIOPConfiguration(data);
                if (success == true) //if everything came back expected
                {
                    if (ZoneController.ControllerConnected)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configurations saved successfully");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - IOPConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }

        /// <summary>
        /// Builds a Configuration from a fresh ZoneController, so only the eight port codes and
        /// four polarities come from the screen. Every other field keeps the value a new
        /// ZoneController starts with. If a step throws, the exception is logged and rethrown, so
        /// Save_Click writes nothing.
        /// </summary>
        private Configuration CreateDataToBeSent()
        {
            ZoneController zoneController = new ZoneController();
            // Inverse of iopIndexMap: position 6 gives code 8 and position 13 gives code 15, so a
            // code loaded as 10 shows at position 8 and is written back as 10. Codes 6 and 7 load
            // as position 0 and therefore save as 0. An unselected box has SelectedIndex -1, which
            // throws on the lookup and is logged and rethrown.
            int[] iopValueMap = new int[16];
            try
            {
                // read-me hint: selected index corresponds to selections in combobox
                iopValueMap[0] = 0;
                iopValueMap[1] = 1;
                iopValueMap[2] = 2;
                iopValueMap[3] = 3;
                iopValueMap[4] = 4;
                iopValueMap[5] = 5;
                iopValueMap[6] = 8;
                iopValueMap[7] = 9;
                iopValueMap[8] = 10;
                iopValueMap[9] = 11;
                iopValueMap[10] = 12;
                iopValueMap[11] = 13;
                iopValueMap[12] = 14;
                iopValueMap[13] = 15;
                // IOPn on screen fills element n-1 of the IOP array, the same pairing used when
                // loading.
                zoneController.Configuration.IOP[0] = iopValueMap[IOP1.SelectedIndex];
                zoneController.Configuration.IOP[1] = iopValueMap[IOP2.SelectedIndex];
                zoneController.Configuration.IOP[2] = iopValueMap[IOP3.SelectedIndex];
                zoneController.Configuration.IOP[3] = iopValueMap[IOP4.SelectedIndex];
                zoneController.Configuration.IOP[4] = iopValueMap[IOP5.SelectedIndex];
                zoneController.Configuration.IOP[5] = iopValueMap[IOP6.SelectedIndex];
                zoneController.Configuration.IOP[6] = iopValueMap[IOP7.SelectedIndex];
                zoneController.Configuration.IOP[7] = iopValueMap[IOP8.SelectedIndex];
                // Checked writes 1, matching the load where 1 shows CLEAR/EMPTY.
                if (peOutputActive.IsChecked == true)
                {
                    zoneController.Configuration.TransOutPolarity = 1;
                }
                else
                {
                    zoneController.Configuration.TransOutPolarity = 0;
                }
                // Inverted sense: checked writes 0, matching the load where 0 checks the box.
                if (blkdStoppedActive.IsChecked == true)
                {
                    zoneController.Configuration.BlockedStoppedPolarity = 0;
                }
                else
                {
                    zoneController.Configuration.BlockedStoppedPolarity = 1;
                }
                // Only "Inverted" at position 1 writes 1; position 0 or no selection writes 0.
                if (logicOutWhenIdle.SelectedIndex == 1)
                {
                    zoneController.Configuration.LogicOutPolarity = 1;
                }
                else
                {
                    zoneController.Configuration.LogicOutPolarity = 0;
                }
                // Checked, shown as RUN, writes 1, matching the load where a nonzero value checks
                // the box.
                if (zoneStop.IsChecked == true)
                {
                    zoneController.Configuration.ZoneStopPolarity = 1;
                }
                else
                {
                    zoneController.Configuration.ZoneStopPolarity = 0;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CreateDataToBeSent - IOPConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
                throw;
            }
            // Reached only when every step succeeded; the caller receives the Configuration of the
            // controller created above.
            return zoneController.Configuration;
        }

        /// <summary>
        /// Discards on-screen edits by reloading from the same source the constructor uses; nothing
        /// is written to the controller. Cancel stays disabled until the reload finishes or fails.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                Cancel.IsEnabled = false; //disable button for this whole process so that if user clicks multiple times it won't matter
                if (ZoneController.ControllerConnected)
                {
                    AssignValuesToComboBoxes(MainWindow.MyZoneController);
                }
                else
                {
                    AssignValuesToComboBoxes(MainWindow.OfflineController);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - IOPConfigurationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }
    }
}
