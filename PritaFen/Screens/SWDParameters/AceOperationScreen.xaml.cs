/*
 * Lets the user pick one ACE zone operation type from the buttons in aceOpTypeGrid and save it to
 * the dual zone controller, or to the offline configuration when no controller is connected. The
 * choice is held as a button position in the static dzcAceOpType: the constructor and Cancel load
 * it from the configuration, AceOperation_Click changes it, and Save_Click writes it back. The
 * highlighted button is tracked by buttonName and by its brush colours, which the mouse enter and
 * leave handlers read back as strings. While parameter protection applies, clicks and saves only
 * show a warning.
 */
using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.SWDParameters
{
    public partial class AceOperationScreen : Page
    {
        /// <summary>
        /// Used only to refresh the main window's UserControlFrame after a save.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Holds the enum value as an int that doubles as a child index in aceOpTypeGrid. It is
        /// static, so every instance of the page shares it, and each constructor call overwrites
        /// it.
        /// </summary>
        private static int dzcAceOpType;
        /// <summary>
        /// Name of the highlighted button. The hover handlers compare the hovered button against
        /// it.
        /// </summary>
        string buttonName = string.Empty;
        /// <summary>
        /// Set only in the constructor. A change to the protect setting made while the page is open
        /// is not seen until the page is rebuilt.
        /// </summary>
        bool isParameterProtect = false;

        public AceOperationScreen()
        {
            try
            {
                InitializeComponent();
                // The wait cursor is reset to Arrow in the finally block, so it is restored even
                // when loading throws.
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    // The enum value is used as a position among the grid's buttons, so the enum
                    // order must match the button order. For example, a value of 2 highlights the
                    // third button.
                    dzcAceOpType = (int)MainWindow.dualZoneController.Module_Configuration_Object.ACE_Zone_OpType;
                    AssignValues(dzcAceOpType);
                    // When connected, a base controller is not bound by the protect flag. The
                    // offline branch below has no such exception.
                    if (MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled && !MainWindow.isBaseController)
                    {
                        isParameterProtect = true;
                    }
                }
                else
                {
                    dzcAceOpType = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ACE_Zone_OpType;
                    AssignValues(dzcAceOpType);
                    if (MainWindow.dualZoneController.Offline_Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled)
                    {
                        isParameterProtect = true;
                    }
                }
                if (isParameterProtect)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
                }

            }
            catch (Exception ex)
            {
                // Errors are logged and not rethrown, so the page can still appear with some
                // buttons left unstyled.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AceOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Walks the grid's children in order and gives the child at position aceOpType the
        /// selected colours, while every other child gets the unselected colours. If aceOpType is
        /// outside the range of children, no button is highlighted and buttonName keeps its old
        /// value. Every child must be a Button, because the foreach cast throws on any other type.
        /// That exception is logged here.
        /// </summary>
        private void AssignValues(int aceOpType)
        {
            try
            {
                int index = 0;
                foreach (Button item in aceOpTypeGrid.Children)
                {
                    if ((aceOpType) == index)
                    {
                        buttonName = item.Name;
                        // Light text on green marks the selection. As strings these brushes read
                        // "#FFE9F0F0" and "#FF60C800", which is what the click and hover handlers
                        // test.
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
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - AceOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Changes only the in-memory choice, not the configuration. The clicked button is found by
        /// Name, and its position becomes dzcAceOpType. Nothing is stored until Save_Click runs.
        /// </summary>
        private void AceOperation_Click(object sender, RoutedEventArgs e)
        {
            if (!isParameterProtect)
            {
                try
                {
                    int index = 0;
                    Button clickedBtn = sender as Button;
                    foreach (Button item in this.aceOpTypeGrid.Children)
                    {
                        if (clickedBtn.Name == item.Name)
                        {
                            buttonName = clickedBtn.Name;
                            dzcAceOpType = index;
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
                    // The pointer is over the clicked button at this point, so its text is
                    // switched to the dark hover colour, matching what ButtonMouseEnter does for
                    // the selected button. ButtonMouseLeave turns it light again.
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
        /// Drops an unsaved selection by reloading the value from the in-memory configuration
        /// object. No read from the device is made here.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Disabled while working and re-enabled in the finally block, so repeated clicks
                // cannot overlap.
                Cancel.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    dzcAceOpType = (int)MainWindow.dualZoneController.Module_Configuration_Object.ACE_Zone_OpType;
                }
                else
                {
                    dzcAceOpType = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.ACE_Zone_OpType;
                }
                AssignValues(dzcAceOpType);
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
        /// Writes the selection to the device when connected and to the offline object otherwise.
        /// It is refused while parameter protection applies.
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
                        // A write happens only when the selection differs from the stored value.
                        // Otherwise the user is told it is already saved.
                        if ((int)MainWindow.dualZoneController.Module_Configuration_Object.ACE_Zone_OpType != dzcAceOpType)
                        {
                            // The in-memory object is updated before the write and is passed by
                            // ref to WriteConfigurationsToZone.
                            MainWindow.dualZoneController.Module_Configuration_Object.ACE_Zone_OpType = (ACE_Operation_Type_e)dzcAceOpType;
                            if (MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // Thread.Sleep(0) gives up the rest of the time slice with no
                                // fixed delay. After a failed write, the zone's configuration is
                                // read back into the object so the unsaved value is replaced. The
                                // result of that read is not checked.
                                System.Threading.Thread.Sleep(0);
                                MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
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
                        // Offline, the value is stored only in the offline object, and success is
                        // always reported.
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.ACE_Zone_OpType = (ACE_Operation_Type_e)dzcAceOpType;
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
        /// While the pointer is over the selected button, its text turns dark. This happens only if
        /// the button still has both selected colours.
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
        /// Restores light text on the selected button if it was darkened by hover, and sets dark
        /// text on every other button. Backgrounds are not touched, and children that are not
        /// buttons are skipped.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach (var item in this.aceOpTypeGrid.Children)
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
