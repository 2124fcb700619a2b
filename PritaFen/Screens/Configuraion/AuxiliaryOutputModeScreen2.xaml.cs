/*
 * Second step of the auxiliary output setup: picks whether the output for the mode staged on
 * AuxiliaryOutputModeScreen idles Normal (polarity 0) or Inverted (polarity 1), using a two-item
 * combo box. Each mode maps to its own polarity field: 0 to TransOutPolarity, 1 to
 * BlockedStoppedPolarity, 3 to LogicOutPolarity, and mode 2 to none. When connected, edits are
 * staged in MainWindow.EditController, and all four fields are written together when any of them
 * differs from MainWindow.MyZoneController. Offline, edits are staged in the three static fields
 * here plus the first page's offlineValue, and are copied into MainWindow.OfflineController on
 * Save. NormallyOpen_Checked and NormallyClose_Checked do the staging, and Save_Click calls them
 * before comparing.
 */
using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Auxiliary Output Mode Screen 2
    /// </summary>
    public partial class AuxiliaryOutputModeScreen2 : Page
    {
        /// <summary>
        /// Used only by Save_Click to refresh UserControlFrame; it is null if the main window is
        /// not a MainWindow.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// Combo items in polarity order: index 0 stands for polarity 0 and index 1 for polarity 1,
        /// which is how AssignValues and the two Checked handlers translate between them.
        /// </summary>
        static string[] idleState = { "Normal", "Inverted" };
        /// <summary>
        /// Offline polarities are staged across pages. They are loaded from OfflineController
        /// when this page is created, and offline Save writes all three.
        /// </summary>
        static int offlineTransOutVal = 0;
        static int offlineBlockedVal = 0;
        static int offlineLogicOutVal = 0;


        /// <summary>
        /// When connected, the mode comes from EditController, so a mode staged but not saved on
        /// the first page decides which polarity is shown, while the polarity values themselves
        /// come from MyZoneController. Offline, the mode is the first page's staged offlineValue.
        /// </summary>
        public AuxiliaryOutputModeScreen2()
        {
            try
            {
                InitializeComponent();
                // ItemsSource must be set before AssignValues picks index 0 or 1 from it.
                outputIdleState.ItemsSource = idleState;

                Mouse.OverrideCursor = Cursors.Wait;


                if (ZoneController.ControllerConnected)
                {
                    AssignValues(MainWindow.EditController.Configuration.AuxOutMode,
                        MainWindow.MyZoneController.Configuration.TransOutPolarity,
                        MainWindow.MyZoneController.Configuration.BlockedStoppedPolarity,
                        MainWindow.MyZoneController.Configuration.LogicOutPolarity);
                }
                else
                {
                    offlineTransOutVal = MainWindow.OfflineController.Configuration.TransOutPolarity;
                    offlineBlockedVal = MainWindow.OfflineController.Configuration.BlockedStoppedPolarity;
                    offlineLogicOutVal = MainWindow.OfflineController.Configuration.LogicOutPolarity;
                    AssignValues(AuxiliaryOutputModeScreen.offlineValue,
                        MainWindow.OfflineController.Configuration.TransOutPolarity,
                        MainWindow.OfflineController.Configuration.BlockedStoppedPolarity,
                        MainWindow.OfflineController.Configuration.LogicOutPolarity);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AuxiliaryOutputModeScreen2",
                   " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // The arrow cursor is restored even if loading fails; a failure is only logged.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Assign the value to the comboBox
        /// </summary>
        /// <param name="auxiliaryOutputMode"></param>
        /// <param name="transOutPolarity"></param>
        /// <param name="zoneBlockedStoppedPolarity"></param>
        /// <param name="configLogicOutPolarity"></param>
        private void AssignValues(int auxiliaryOutputMode, int transOutPolarity, int zoneBlockedStoppedPolarity, int configLogicOutPolarity)
        {
            // Picks the combo index from the polarity that belongs to the given mode and ignores
            // the other two; any nonzero polarity selects index 1. For example, mode 1 with
            // BlockedStoppedPolarity 1 selects Inverted whatever TransOutPolarity is, while mode
            // 2, or any value outside 0 to 3, selects index 0.
            try
            {
                /// photoeye
                if (auxiliaryOutputMode == 0)
                {
                    if (transOutPolarity == 0)
                    {
                        outputIdleState.SelectedIndex = 0;
                    }
                    else
                    {
                        outputIdleState.SelectedIndex = 1;
                    }
                }
                else if (auxiliaryOutputMode == 1)
                {
                    if (zoneBlockedStoppedPolarity == 0)
                    {
                        outputIdleState.SelectedIndex = 0;
                    }
                    else
                    {
                        outputIdleState.SelectedIndex = 1;
                    }
                }
                else if (auxiliaryOutputMode == 3)
                {
                    if (configLogicOutPolarity == 0)
                    {
                        outputIdleState.SelectedIndex = 0;
                    }
                    else
                    {
                        outputIdleState.SelectedIndex = 1;
                    }
                }
                else
                {
                    // Directional mode has no polarity field, so Normal is shown.
                    outputIdleState.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - AuxiliaryOutputModeScreen2", " ",
                    ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Event for Normally Open
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void NormallyOpen_Checked(object sender, RoutedEventArgs e)
        {
            // Stages polarity 0 into the field for the current mode. When connected, the mode is
            // read from EditController; offline, it is read from the first page's offlineValue.
            // For mode 2 or any other value nothing is staged. There is no try/catch here, so when
            // this is called from Save_Click an exception lands in that method's catch.
            outputIdleState.SelectedIndex = 0;

            if (ZoneController.ControllerConnected)
            {
                if (MainWindow.EditController.Configuration.AuxOutMode == 0)
                {
                    MainWindow.EditController.Configuration.TransOutPolarity = 0;
                }
                else if (MainWindow.EditController.Configuration.AuxOutMode == 1)
                {
                    MainWindow.EditController.Configuration.BlockedStoppedPolarity = 0;
                }
                else if (MainWindow.EditController.Configuration.AuxOutMode == 3)
                {
                    MainWindow.EditController.Configuration.LogicOutPolarity = 0;
                }
            }
            else
            {
                // Offline staging goes to this page's static fields only; OfflineController
                // changes only in Save_Click.
                if (AuxiliaryOutputModeScreen.offlineValue == 0)
                {
                    offlineTransOutVal = 0;
                }
                else if (AuxiliaryOutputModeScreen.offlineValue == 1)
                {
                    offlineBlockedVal = 0;
                }
                else if (AuxiliaryOutputModeScreen.offlineValue == 3)
                {
                    offlineLogicOutVal = 0;
                }
            }
        }

        /// <summary>
        /// Event for Normally Close
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void NormallyClose_Checked(object sender, RoutedEventArgs e)
        {
            // Mirror of NormallyOpen_Checked, staging polarity 1 (Inverted) instead of 0.
            outputIdleState.SelectedIndex = 1;

            if (ZoneController.ControllerConnected)
            {
                if (MainWindow.EditController.Configuration.AuxOutMode == 0)
                {
                    MainWindow.EditController.Configuration.TransOutPolarity = 1;
                }
                else if (MainWindow.EditController.Configuration.AuxOutMode == 1)
                {
                    MainWindow.EditController.Configuration.BlockedStoppedPolarity = 1;
                }
                else if (MainWindow.EditController.Configuration.AuxOutMode == 3)
                {
                    MainWindow.EditController.Configuration.LogicOutPolarity = 1;
                }
            }
            else
            {
                if (AuxiliaryOutputModeScreen.offlineValue == 0)
                {
                    offlineTransOutVal = 1;
                }
                else if (AuxiliaryOutputModeScreen.offlineValue == 1)
                {
                    offlineBlockedVal = 1;
                }
                else if (AuxiliaryOutputModeScreen.offlineValue == 3)
                {
                    offlineLogicOutVal = 1;
                }
            }
        }

        /// <summary>
        /// Cancel Click Event.
        /// If controller connect, assign the controller value to all values from resources folder
        /// If controller is not connected, assign from OfflineConfig
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Disabled while reloading so a second click cannot overlap; the finally block
                // re-enables it.
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    // Only the three polarities are reset; EditController's AuxOutMode keeps the
                    // mode staged on the first page, and that mode picks which value is redrawn.
                    MainWindow.EditController.Configuration.TransOutPolarity =
                        MainWindow.MyZoneController.Configuration.TransOutPolarity;
                    MainWindow.EditController.Configuration.BlockedStoppedPolarity =
                        MainWindow.MyZoneController.Configuration.BlockedStoppedPolarity;
                    MainWindow.EditController.Configuration.LogicOutPolarity =
                        MainWindow.MyZoneController.Configuration.LogicOutPolarity;

                    AssignValues(MainWindow.EditController.Configuration.AuxOutMode,
                        MainWindow.MyZoneController.Configuration.TransOutPolarity,
                        MainWindow.MyZoneController.Configuration.BlockedStoppedPolarity,
                        MainWindow.MyZoneController.Configuration.LogicOutPolarity);
                }
                else
                {
                    // Offline, the box is redrawn from the stored polarities with the first page's
                    // staged mode.
                    AssignValues(AuxiliaryOutputModeScreen.offlineValue,
                        MainWindow.OfflineController.Configuration.TransOutPolarity,
                        MainWindow.OfflineController.Configuration.BlockedStoppedPolarity,
                        MainWindow.OfflineController.Configuration.LogicOutPolarity);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - AuxiliaryOutputModeScreen2", " ",
                   ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Save click Event
        /// If controller connect, assign the value to he controller object, then write to barrier
        /// disconnect, show toast message to inform the results
        /// If controller is not connected, assign the value to the OfflineConfig object
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Save stays disabled until the finally block, so a second click cannot send
                // another write during this one.
                Save.IsEnabled = false;

                // SelectedIndex is -1 when nothing is chosen, which falls through to the warning
                // at the end.
                if (outputIdleState.SelectedIndex == 0 || outputIdleState.SelectedIndex == 1)
                {
                    // Stages the combo's current index into the mode's polarity field before
                    // comparing, so what is written matches what the box shows however the index
                    // was set. When called from here, the handler's own SelectedIndex assignment
                    // just repeats the current index.
                    if (outputIdleState.SelectedIndex == 0)
                    {
                        NormallyOpen_Checked(sender, e);
                    }
                    else if (outputIdleState.SelectedIndex == 1)
                    {
                        NormallyClose_Checked(sender, e);
                    }

                    if (ZoneController.ControllerConnected)
                    {
                        // Any one of the four differences triggers a write of all four. For
                        // example, with mode 0 stored with TransOutPolarity 0 and Inverted chosen,
                        // 1 is staged, and the write sends mode 0, polarity 1 and EditController's
                        // current values for the other two.
                        if (MainWindow.EditController.Configuration.AuxOutMode !=
                            MainWindow.MyZoneController.Configuration.AuxOutMode ||
                                MainWindow.EditController.Configuration.TransOutPolarity !=
                                MainWindow.MyZoneController.Configuration.TransOutPolarity ||
                                    MainWindow.EditController.Configuration.BlockedStoppedPolarity !=
                                    MainWindow.MyZoneController.Configuration.BlockedStoppedPolarity ||
                                        MainWindow.EditController.Configuration.LogicOutPolarity !=
                                        MainWindow.MyZoneController.Configuration.LogicOutPolarity)
                        {
                            if (MainWindow.writeToController.WriteAuxiliaryOutputMode(
                                MainWindow.EditController.Configuration.AuxOutMode,
                                MainWindow.EditController.Configuration.TransOutPolarity,
                                MainWindow.EditController.Configuration.BlockedStoppedPolarity,
                                MainWindow.EditController.Configuration.LogicOutPolarity))
                            {
                                // After a successful write the box is redrawn from
                                // MyZoneController; a false return only shows the error toast and
                                // leaves the staged values in EditController.
                                AssignValues(MainWindow.MyZoneController.Configuration.AuxOutMode,
                                    MainWindow.MyZoneController.Configuration.TransOutPolarity,
                                    MainWindow.MyZoneController.Configuration.BlockedStoppedPolarity,
                                    MainWindow.MyZoneController.Configuration.LogicOutPolarity);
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
                        // An offline save commits the staged mode and all three staged polarities
                        // at once, including those that do not belong to the current mode.
                        MainWindow.OfflineController.Configuration.AuxOutMode = AuxiliaryOutputModeScreen.offlineValue;
                        MainWindow.OfflineController.Configuration.TransOutPolarity = offlineTransOutVal;
                        MainWindow.OfflineController.Configuration.BlockedStoppedPolarity = offlineBlockedVal;
                        MainWindow.OfflineController.Configuration.LogicOutPolarity = offlineLogicOutVal;

                        AssignValues(MainWindow.OfflineController.Configuration.AuxOutMode,
                            MainWindow.OfflineController.Configuration.TransOutPolarity,
                            MainWindow.OfflineController.Configuration.BlockedStoppedPolarity,
                            MainWindow.OfflineController.Configuration.LogicOutPolarity);
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }
                    // Refreshes the frame after any connected outcome or offline save, but not
                    // when no value was selected or an exception was thrown.
                    mainWindow.UserControlFrame.Refresh();
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select one of the values");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - AuxiliaryOutputModeScreen2", " ",
                   ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Re-enabled even when the save threw, so the user can try again.
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Go back to the first screen
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Back_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Creates a fresh first page; its constructor resets the staged mode from
                // MyZoneController or OfflineController, so a mode chosen but not saved there is
                // replaced on return.
                NavigationService.Navigate(new AuxiliaryOutputModeScreen());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Back_Click - AuxiliaryOutputModeScreen2", " ",
                   ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
