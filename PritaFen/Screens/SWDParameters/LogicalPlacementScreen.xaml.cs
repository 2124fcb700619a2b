/*
 * Lets the user choose the ACE swap logic, a two-value setting, from the buttons in
 * hardwarePortGrid, and save it. The constructor and Cancel load the value into the static
 * dzcLogicalPlacement, HardwarePort_Click changes it, and Save_Click writes it. When connected, a
 * save first writes to the connected zone and then copies the value to the paired zone, whose
 * address is derived from the connected one. Before that copy, the paired zone's protect flag is
 * cleared if it is set. Offline, the value is stored with the offline protect flag cleared.
 * Highlighting and hover follow the same colour-string scheme as the other settings screens.
 */
using PritaFen.Classes;
using System;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.SWDParameters
{
    public partial class LogicalPlacementScreen : Page
    {
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Stores the swap logic value as an int, which also serves as a button position for
        /// AssignValues. It is static, so all instances of the page share it.
        /// </summary>
        private static int dzcLogicalPlacement;
        /// <summary>
        /// Name of the highlighted button, compared against by the hover handlers.
        /// </summary>
        string buttonName = string.Empty;
        /// <summary>
        /// Fixed at construction. It blocks clicks and saves with a warning.
        /// </summary>
        bool isParameterProtect = false;

        public LogicalPlacementScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    dzcLogicalPlacement = (int)MainWindow.dualZoneController.Module_Configuration_Object.ACE_Swap_Logic;
                    // When connected, a base controller ignores the protect flag. The offline
                    // check below does not make that exception.
                    if (MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled && !MainWindow.isBaseController)
                    {
                        isParameterProtect = true;
                    }
                }
                else
                {
                    dzcLogicalPlacement = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ACE_Swap_Logic;
                    if (MainWindow.dualZoneController.Offline_Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled)
                    {
                        isParameterProtect = true;
                    }
                }
                // Runs for both the online and offline branches. AssignValues has no catch of its
                // own, so its errors land in the catch below.
                AssignValues(dzcLogicalPlacement);
                if (isParameterProtect)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AceOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Highlights the child at position aceOpType, which here holds the swap logic value, and
        /// resets the rest. Every child must be a Button, because the foreach cast throws
        /// otherwise. Exceptions propagate to the caller's catch.
        /// </summary>
        private void AssignValues(int aceOpType)
        {
            int index = 0;
            foreach (Button item in hardwarePortGrid.Children)
            {
                if ((aceOpType) == index)
                {
                    buttonName = item.Name;
                    item.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    item.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    item.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    item.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }
                index++;
            }
        }

        /// <summary>
        /// Updates the in-memory choice only. The clicked button is matched by Name, and nothing
        /// reaches the configuration until Save_Click.
        /// </summary>
        private void HardwarePort_Click(object sender, RoutedEventArgs e)
        {
            if (!isParameterProtect)
            {
                try
                {
                    int index = 0;
                    Button clickedBtn = sender as Button;
                    foreach (Button item in this.hardwarePortGrid.Children)
                    {
                        if (clickedBtn.Name == item.Name)
                        {
                            buttonName = clickedBtn.Name;
                            // Only two values are produced: 0 for the first button and 1 for any
                            // later button.
                            if (index == 0)
                            {
                                dzcLogicalPlacement = 0;
                            }
                            else
                            {
                                dzcLogicalPlacement = 1;
                            }
                            item.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            item.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                        }
                        else
                        {
                            item.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                            item.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                        }
                        index++;
                    }
                    // The clicked button is under the pointer, so its text is darkened to the
                    // hover colour. ButtonMouseLeave restores the light colour.
                    if (clickedBtn.Foreground.ToString() == "#FFE9F0F0" && clickedBtn.Background.ToString() == "#FF60C800")
                    {
                        clickedBtn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
                catch (Exception ex)
                {
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AceOperation_Click - AceOperationScreen", " ", ex.Message, DateTime.Now.ToString());
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }

        /// <summary>
        /// Discards an unsaved choice by reloading the value from the in-memory configuration. No
        /// device read is made.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    dzcLogicalPlacement = (int)MainWindow.dualZoneController.Module_Configuration_Object.ACE_Swap_Logic;
                }
                else
                {
                    dzcLogicalPlacement = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ACE_Swap_Logic;
                }
                AssignValues(dzcLogicalPlacement);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - AceOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// Saves the choice, and when connected also copies it to the paired zone. It is refused
        /// while protection applies.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            if (!isParameterProtect)
            {
                try
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    Save.IsEnabled = false;
                    if (ZoneController.ControllerConnected)
                    {
                        // Nothing is written when the stored value already matches the selection.
                        if ((int)MainWindow.dualZoneController.Module_Configuration_Object.ACE_Swap_Logic != dzcLogicalPlacement)
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object.ACE_Swap_Logic = (ACE_Swap_Logic_Type_e)dzcLogicalPlacement;
                            // This one flag carries each step's result through the chain below. A
                            // failed read or write stops the later writes.
                            bool isWriteSucceeded = MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                            Thread.Sleep(0);
                            if (isWriteSucceeded)
                            {
                                // Traced: a connected address of 130 gives a paired address of 2
                                // labelled "Zone A". An address of 5 gives 133 labelled "Zone B".
                                // An address of exactly 128 takes the else branch and gives 256.
                                int dualZoneControllerAddress = 0;
                                string zone = string.Empty;
                                if (MainWindow.systemMap.ConnectedZoneAddress > 128)
                                {
                                    dualZoneControllerAddress = MainWindow.systemMap.ConnectedZoneAddress - 128;
                                    zone = "Zone A";
                                }
                                else
                                {
                                    dualZoneControllerAddress = MainWindow.systemMap.ConnectedZoneAddress + 128;
                                    zone = "Zone B";
                                }
                                Thread.Sleep(0);
                                // Reads the paired zone into Temp_Module_Configuration_Object, so
                                // the connected zone's object is left as written. If the read
                                // fails, neither write to the paired zone runs, and the error
                                // names that zone.
                                isWriteSucceeded = MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, dualZoneControllerAddress, ref MainWindow.dualZoneController.Temp_Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                                Thread.Sleep(0);
                                if (isWriteSucceeded && MainWindow.dualZoneController.Temp_Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled)
                                {
                                    Thread.Sleep(0);
                                    // A protected paired zone has its protect flag cleared and
                                    // written first, then the placement in a second write. If the
                                    // first write fails, the second is skipped. After success, the
                                    // paired zone is left with protection disabled.
                                    MainWindow.dualZoneController.Temp_Module_Configuration_Object.SWD_Parameter_Protect = Enable_Type_e.Disabled;
                                    isWriteSucceeded = MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, dualZoneControllerAddress, ref MainWindow.dualZoneController.Temp_Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                                    Thread.Sleep(0);
                                }
                                if (isWriteSucceeded)
                                {
                                    Thread.Sleep(0);
                                    // Only the swap logic field is changed. Every other field goes
                                    // back to the paired zone as it was read.
                                    MainWindow.dualZoneController.Temp_Module_Configuration_Object.ACE_Swap_Logic = (ACE_Swap_Logic_Type_e)dzcLogicalPlacement;
                                    isWriteSucceeded = MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, dualZoneControllerAddress, ref MainWindow.dualZoneController.Temp_Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                                    Thread.Sleep(0);
                                }
                                if (isWriteSucceeded)
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                }
                                else
                                {
                                    // The connected zone already holds the new value at this point
                                    // and is not reverted. Only the paired zone is left unchanged
                                    // or partly changed.
                                    MainWindow.TOAST_NOTIFICATION.ShowError("Failed to copy the change to " + zone + ". Please change the setting manually in " + zone + " by connecting to the zone remotely");
                                }
                            }
                            else
                            {
                                Thread.Sleep(0);
                                // After a failed write to the connected zone, its configuration is
                                // read back so the in-memory object loses the unsaved value. The
                                // read's result is not checked. Thread.Sleep(0) only yields the
                                // time slice.
                                MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                                Thread.Sleep(0);
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved");
                        }
                    }
                    else
                    {
                        // Offline, the protect flag is cleared along with storing the value, and
                        // success is always reported.
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.SWD_Parameter_Protect = Enable_Type_e.Disabled;
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.ACE_Swap_Logic = (ACE_Swap_Logic_Type_e)dzcLogicalPlacement;
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }
                    // Reloads the frame's current content after either path.
                    this.mainWindow.UserControlFrame.Refresh();
                }
                catch (Exception ex)
                {
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - AceOperationScreen", " ", ex.Message, DateTime.Now.ToString());
                }
                finally
                {
                    Save.IsEnabled = true;
                    Mouse.OverrideCursor = Cursors.Arrow;
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }

        /// <summary>
        /// While hovered, the selected button gets dark text. This happens only if it still has
        /// both selected colours.
        /// </summary>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                var clickedBtn = sender as Button;
                if (buttonName == clickedBtn.Name && clickedBtn.Foreground.ToString() == "#FFE9F0F0" && clickedBtn.Background.ToString() == "#FF60C800")
                {
                    clickedBtn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - AceOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Gives the selected button back its light text after hover, and sets dark text on all
        /// other buttons. Backgrounds are left unchanged.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach (var item in this.hardwarePortGrid.Children)
                {
                    if (item is Button)
                    {
                        Button btn = item as Button;
                        if (btn.Name == buttonName)
                        {
                            if (btn.Foreground.ToString() == "#FF1C1C1C" && btn.Background.ToString() == "#FF60C800")
                            {
                                btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - AceOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
