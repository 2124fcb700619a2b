/*
 * Shows and edits the clone-protection flag, 0 for off and 1 for on, through a Disable and an
 * Enable button. The target is a connected single controller, a connected dual-zone controller, an
 * offline controller or an offline dual-zone configuration. The constructor and Cancel_Click read
 * the value from the target and colour the buttons. The click handlers colour the chosen button
 * and park the choice in EditController or offlineValue, and always in dzcWriteProtection.
 * Save_Click compares, writes, reports through toasts and refreshes the main frame. The hover
 * handlers swap the selected button's text between light and dark.
 */
using PritaFen.Classes;
using PritaFen.Controls;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.Controller
{
    /// <summary>
    /// Interaction logic for CloneProtectionScreen.xaml
    /// </summary>
    public partial class CloneProtectionScreen : System.Windows.Controls.Page
    {
        #region Variables
        /// <summary>
        /// Resolved once per page and null if the application's main window is not a MainWindow; in
        /// that case the frame refresh in Save_Click throws into its catch.
        /// </summary>
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;


        /// <summary>
        /// Name of the selected button, "disable" or "enable", set only by the two colour
        /// functions. The hover handlers compare it with Button.Name, so it must match the names of
        /// the buttons disable and enable.
        /// </summary>
        private string buttonName = string.Empty;
        /// <summary>
        /// Holds the selection while no controller is connected. Because it is static, it outlives
        /// any one page and is shared between them. The constructor and Cancel load it from the
        /// stored offline setting.
        /// </summary>
        private static int offlineValue = 0;
        /// <summary>
        /// Pending value for dual-zone targets, 0 or 1 after a click. Like offlineValue it is
        /// static, so it is shared across page instances. The connected dual-zone save compares it
        /// with the module's stored value. Disable_Click and Enable_Click set it on every path,
        /// even when the target is not dual-zone.
        /// </summary>
        private static int dzcWriteProtection = 0;
        #endregion

        #region Constructor
        /// <summary>
        /// Constructor of CloneProtectionScreen class
        /// </summary>
        public CloneProtectionScreen()
        {
            try
            {
                InitializeComponent();
                // The wait cursor covers reading the value; the finally block restores the arrow
                // even if a read throws.
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;

                if (PritaFen.Classes.ZoneController.ControllerConnected)
                {
                    // Connected: a single controller is read from MyZoneController, and a
                    // dual-zone controller from its module configuration object. The module's enum
                    // value is cast to byte so that it can drive AssignDZCValues.
                    if (!MainWindow.controllerIsDZC)
                    {
                        AssignValues(MainWindow.MyZoneController.Configuration.CloneProtection);
                    }
                    else
                    {
                        dzcWriteProtection = (byte)MainWindow.dualZoneController.Module_Configuration_Object.Clone_Copy_Protect;
                        AssignDZCValues(dzcWriteProtection);
                    }
                }
                else
                {
                    // Offline: values 3 and 4 of offlineControllerSelected route to the dual-zone
                    // offline object, and any other value routes to OfflineController. Both
                    // branches also seed offlineValue, so a Save without any click writes the same
                    // value back.
                    if ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))
                    {
                        offlineValue = MainWindow.OfflineController.Configuration.CloneProtection;
                        AssignValues(MainWindow.OfflineController.Configuration.CloneProtection);
                    }
                    else
                    {
                        dzcWriteProtection = (byte)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Clone_Copy_Protect;
                        offlineValue = dzcWriteProtection;
                        AssignDZCValues(dzcWriteProtection);
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneProtectionScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }
        #endregion

        #region Functions
        /// <summary>
        /// This function selects the "Disable" button
        /// </summary>
        private void colorDisableButton()
        {
            try
            {
                // Recorded before the repaint so the hover handlers treat disable as selected. The
                // selected button gets light #FFE9F0F0 text on green #FF60C800, and the other goes
                // back to dark text on grey.
                buttonName = "disable";

                disable.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 233, 240, 240));
                disable.Background = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));

                enable.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                enable.Background = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorDisableButton - CloneProtectionScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// This function selects the "Enable" button
        /// </summary>
        private void colorEnableButton()
        {
            try
            {
                // Mirror of colorDisableButton with the roles of the two buttons swapped.
                buttonName = "enable";

                enable.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 233, 240, 240));
                enable.Background = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));

                disable.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                disable.Background = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorEnableButton - CloneProtectionScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Assign values for the cloneProtection for DZC
        /// </summary>
        /// <param name="writeProtect"></param>
        void AssignDZCValues(int writeProtect)
        {
            // Dual-zone values are treated as a flag: 0 selects Disable, and any other value, not
            // just 1, selects Enable.
            if (writeProtect == 0)
            {
                colorDisableButton();
            }
            else
            {
                colorEnableButton();
            }
        }
        /// <summary>
        /// Assign values for the cloneProtection
        /// </summary>
        /// <param name="cloneProtection"></param>
        void AssignValues(int cloneProtection)
        {
            // Only exactly 0 or 1 recolours the buttons; any other value leaves both buttons and
            // buttonName as they were.
            try
            {
                //False
                if (0 == cloneProtection)
                {
                    colorDisableButton();
                }

                //True
                if (1 == cloneProtection)
                {
                    colorEnableButton();
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - CloneProtectionScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        #endregion

        #region Events
        #region Button Events
        /// <summary>
        /// Functionality of "Disable" button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Disable_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                colorDisableButton();

                System.Windows.Controls.Button b = sender as System.Windows.Controls.Button;

                // The colour function has just made this the selected button with light-on-green
                // colours, so the test holds. The text turns dark because the pointer is over it,
                // as ButtonMouseEnter would do, and ButtonMouseLeave makes it light again.
                if ((b.Foreground.ToString() == "#FFE9F0F0") && (b.Background.ToString() == "#FF60C800"))
                {
                    b.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                }

                // Where the choice is parked depends on the connection: in EditController when
                // connected (compared with MyZoneController at Save), in offlineValue when not.
                // dzcWriteProtection is set in both cases because the dual-zone save path reads it
                // instead of EditController.
                if (PritaFen.Classes.ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.CloneProtection = 0;
                }
                else
                {
                    offlineValue = 0;
                }

                dzcWriteProtection = 0;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Disable_Click - CloneProtectionScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Functionality of "Enable" button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Enable_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                colorEnableButton();

                System.Windows.Controls.Button b = sender as System.Windows.Controls.Button;

                if ((b.Foreground.ToString() == "#FFE9F0F0") && (b.Background.ToString() == "#FF60C800"))
                {
                    b.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                }

                // Same routing as Disable_Click, with the value 1.
                if (PritaFen.Classes.ZoneController.ControllerConnected)
                {
                    MainWindow.EditController.Configuration.CloneProtection = 1;
                }
                else
                {
                    offlineValue = 1;
                }

                dzcWriteProtection = 1;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Enable_Click - CloneProtectionScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Cancel functionality
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Cancel discards the pending choice by reloading it from the target, with the
                // same four-way branching as the constructor.
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                Cancel.IsEnabled = false;

                if (PritaFen.Classes.ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                    {
                        // EditController is reset from MyZoneController, so a later Save finds the
                        // two equal and warns instead of writing.
                        MainWindow.EditController.Configuration.CloneProtection = MainWindow.MyZoneController.Configuration.CloneProtection;
                        AssignValues(MainWindow.MyZoneController.Configuration.CloneProtection);
                    }
                    else
                    {
                        dzcWriteProtection = (byte)MainWindow.dualZoneController.Module_Configuration_Object.Clone_Copy_Protect;
                        AssignValues(dzcWriteProtection);
                    }
                }
                else
                {
                    if ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))
                    {
                        offlineValue = MainWindow.OfflineController.Configuration.CloneProtection;
                        AssignValues(MainWindow.OfflineController.Configuration.CloneProtection);
                    }
                    else
                    {
                        dzcWriteProtection = (byte)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Clone_Copy_Protect;
                        offlineValue = dzcWriteProtection;
                        AssignDZCValues(dzcWriteProtection);
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - CloneProtectionScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }
        /// <summary>
        /// Save configuration functionality
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                // Save stays disabled and the cursor busy during the write; the finally block
                // restores both whatever the outcome.
                Save.IsEnabled = false;

                // Set before any branch, so it also holds on the connected paths; the offline
                // branch sets it again.
                ControllerItemsControl.pageName = "CloneProtection";
                if (PritaFen.Classes.ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                    {
                        // A write is attempted only when the pending value differs from the
                        // controller's stored one; equal values give a warning toast and no write.
                        if ((MainWindow.MyZoneController.Configuration.CloneProtection != MainWindow.EditController.Configuration.CloneProtection))
                        {
                            if (MainWindow.writeToController.EnableDisableCloneProtection(MainWindow.EditController.Configuration.CloneProtection))
                            {
                                // On success the buttons are recoloured from MyZoneController's
                                // value as it stands after the write.
                                AssignValues(MainWindow.MyZoneController.Configuration.CloneProtection);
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
                        // Example: a stored byte of 0 and a dzcWriteProtection of 1 differ, so 1
                        // is cast back to Enable_Type_e and placed in the module object before the
                        // write; if both are 0, nothing is written.
                        byte copyProt = (byte)MainWindow.dualZoneController.Module_Configuration_Object.Clone_Copy_Protect;
                        if (copyProt != (byte)dzcWriteProtection)
                        {
                            MainWindow.dualZoneController.Module_Configuration_Object.Clone_Copy_Protect = (Enable_Type_e)((byte)dzcWriteProtection);
                            // The module object is passed by ref and already holds the new value,
                            // so on success it is what recolours the buttons.
                            if (MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                AssignDZCValues((byte)MainWindow.dualZoneController.Module_Configuration_Object.Clone_Copy_Protect);
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // On failure the thread gives up the rest of its time slice. Then
                                // the module object, changed before the write, is handed by ref to
                                // ReadConfigurationsFromZone for the same channel, zone address
                                // and module id.
                                System.Threading.Thread.Sleep(0);
                                MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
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
                    // Offline saves have no device write and no comparison: offlineValue is stored
                    // into the selected offline object, and success is always reported.
                    if ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))
                    {
                        MainWindow.OfflineController.Configuration.CloneProtection = offlineValue;
                        AssignValues(MainWindow.OfflineController.Configuration.CloneProtection);
                    }
                    else
                    {
                        // offlineValue passes through byte into Enable_Type_e, so 1 becomes the
                        // enum member whose value is 1; AssignDZCValues then reads it back the
                        // same way.
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.Clone_Copy_Protect = (Enable_Type_e)((byte)offlineValue);
                        AssignDZCValues((byte)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Clone_Copy_Protect);
                    }
                    ControllerItemsControl.pageName = "CloneProtection";
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }
                // The frame refresh runs after every path that does not throw, including the
                // warning and failure ones. The static offlineValue and dzcWriteProtection keep
                // their values for whatever page the frame shows next.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - CloneProtectionScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }
        /// <summary>
        /// MouseEnter event functionality
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                // Only the selected button is changed: its light-on-green text turns dark
                // (#FF1C1C1C) while the pointer is over it, and the other button already has dark
                // text.
                System.Windows.Controls.Button b = sender as System.Windows.Controls.Button;
                //Set foreground of selected button to black
                if (buttonName == b.Name)
                {
                    if ((b.Foreground.ToString() == "#FFE9F0F0") && (b.Background.ToString() == "#FF60C800"))
                    {
                        b.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - CloneProtectionScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// MouseLeave event functionality
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Leaving either button resets both. The selected one gets light text back only if
                // it is dark on green (28 = 0x1C gives #FF1C1C1C), every other Button in
                // buttonGrid gets dark text, and children that are not Buttons are skipped.
                foreach (var item in buttonGrid.Children)
                {
                    if (item is System.Windows.Controls.Button)
                    {
                        System.Windows.Controls.Button button = item as System.Windows.Controls.Button;
                        //Set foreground of selected button to white
                        if (button.Name == buttonName)
                        {
                            if ((button.Foreground.ToString() == "#FF1C1C1C") && (button.Background.ToString() == "#FF60C800"))
                            {
                                button.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            button.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - CloneProtectionScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        #endregion
        #endregion
    }
}
