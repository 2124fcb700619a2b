using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Controls;

using PritaFen.Classes;
using PritaFen.Screens.Controller;

namespace PritaFen.Controls
{
    /// <summary>
    /// Interaction logic for ControllerItemsControl.xaml
    /// </summary>
    public partial class ControllerItemsControl : UserControl
    {
        // References
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Screen pages are found by adding a page name and "Screen.xaml" to this folder, so a
        /// button's x:Name has to match its page file, e.g. "Timers" gives TimersScreen.xaml.
        /// </summary>
        private string baseUri = "/PritaFen;component/Screens/Controller/";

        // Variables
        public static string pageName = "";

        /// <summary>
        /// Class constructor
        /// </summary>
        public ControllerItemsControl()
        {
            // Try to trap any exceptions
            try
            {
                // Initialize the code behind
                InitializeComponent();

                // True for a connected controller that is not a DZC, or for an offline choice
                // other than 3 or 4. Those layouts hide four menu rows, so the filler row grows to
                // 7*. That keeps 7 buttons + 7* = 14 star units, the same as 11 buttons + 3*, so
                // each button keeps 1/14 of the height.
                if ((!MainWindow.controllerIsDZC && ZoneController.ControllerConnected) || (!ZoneController.ControllerConnected &&
                    (MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)))
                {
                    // Set to standard controls depending on controller connection status
                    rowHeight.Height = new GridLength(7, GridUnitType.Star);
                }

                // This must stay the same test as the one above, or the filler row and the hidden
                // rows stop matching.
                if ((!MainWindow.controllerIsDZC && ZoneController.ControllerConnected) || (!ZoneController.ControllerConnected &&
                    (MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)))
                {
                    // Set regular configuration parameter grid controls
                    perfomanceRow.Height = new GridLength(0, GridUnitType.Pixel);
                    // A zero pixel height hides the row, but its button stays in
                    // NavigationPaneGrid.Children and is still walked by NavPanelColor.
                    historicalRow.Height = new GridLength(0, GridUnitType.Pixel);
                    resetData.Height = new GridLength(0, GridUnitType.Pixel);
                    resetToFactDefaults.Height = new GridLength(0, GridUnitType.Pixel);

                    // Check to see if the controller is connected
                    if (ZoneController.ControllerConnected)
                        // Controller connected - MainWindow
                        AssignValues(MainWindow.MyZoneController.Configuration.CloneProtection);
                    else
                        // Controller disconnected - MainWindow
                        AssignValues(MainWindow.OfflineController.Configuration.CloneProtection);
                }
                else
                {
                    // Set LE6 configuration parameter grid controls
                    autoConfigRow.Height = new GridLength(0, GridUnitType.Pixel);
                    // Offline choices 3 and 4 land here as well as a connected DZC. So does a
                    // connected BLDC controller, because controllerIsDZC is false for it only when
                    // the connected test above fails.
                    resetDiagRow.Height = new GridLength(0, GridUnitType.Pixel);

                    // A connected controller reads the live module configuration, and an offline
                    // one reads the offline copy of the same object.
                    if (ZoneController.ControllerConnected)
                        // Controller connected - DualZoneController
                        AssignDZCValues(MainWindow.dualZoneController.Module_Configuration_Object.Clone_Copy_Protect);
                    else
                        // Controller disconnected - DualZoneController
                        AssignDZCValues(MainWindow.dualZoneController.Offline_Module_Configuration_Object.Clone_Copy_Protect);
                }

                // Set the control size based on initial page source
                screenGrid.Width = new GridLength(400, GridUnitType.Pixel);
                
                // Set the initial controller utility to display
                if (pageName == "Clone" || pageName == "")
                {
                    // An empty name means this is the first load or the control was unloaded, so
                    // the Clone page is the default.
                    pageName = "Clone";
                    // Yellow (255, 255, 238, 0) marks the selected item, and grey (255, 241, 241,
                    // 241) matches the #FFF1F1F1 default in the XAML.
                    Clone.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    pageFrame.Source = new Uri(baseUri + "CloneScreen.xaml", UriKind.RelativeOrAbsolute);
                }
                else if (pageName == "ZoneStatusMonitor")
                {
                    // Set the controller detection type
                    if (MainWindow.controllerIsBLDC || MainWindow.offlineControllerSelected == 4)
                    {
                        // Controller is detected as an LE6 Zone Control Unit
                        pageFrame.Source = new Uri(baseUri + "ZoneStatusMonitorBLDCScreen.xaml", UriKind.RelativeOrAbsolute);
                        // The menu column shrinks to 35 px so the monitor gets the width, and
                        // NavigationPaneGrid_PreviewMouseMove widens it back to 400 on hover.
                        screenGrid.Width = new GridLength(35, GridUnitType.Pixel);
                    }
                    else if (MainWindow.controllerIsDZC || MainWindow.offlineControllerSelected == 3)
                    {
                        // Controller is detected as a Dual Zone Controller
                        pageFrame.Source = new Uri(baseUri + "ZoneStatusMonitorDZCScreen.xaml", UriKind.RelativeOrAbsolute);
                        screenGrid.Width = new GridLength(35, GridUnitType.Pixel);
                    }
                    else
                    {
                        // Controller is detected as a standard EZ Plus Controller
                        pageFrame.Source = new Uri(baseUri + "ZoneStatusMonitorScreen.xaml", UriKind.RelativeOrAbsolute);
                    }
                    
                    ZoneStatusMonitor.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    Clone.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                }
                else if (pageName == "DiagnosticInformation")
                {
                    // Set the controller detection type                    
                    if (MainWindow.controllerIsDZC || MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                        // Controller is detected as a Dual Zone Controller or LE6
                        pageFrame.Source = new Uri(baseUri + "DZCDiagnosticInformationScreen.xaml", UriKind.RelativeOrAbsolute);
                    else
                        // Controller is detected as a standard EZ Plus Controller
                        pageFrame.Source = new Uri(baseUri + "DiagnosticInformationScreen.xaml", UriKind.RelativeOrAbsolute);

                    DiagnosticInformation.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    Clone.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                }
                else if (pageName == "CloneProtection")
                {
                    pageFrame.Source = new Uri(baseUri + "CloneProtectionScreen.xaml", UriKind.RelativeOrAbsolute);
                    CloneProtection.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    Clone.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                }
                else
                {
                    // Any other saved name is loaded straight from its button name, with no DZC or
                    // LE6 page swap.
                    pageFrame.Source = new Uri(baseUri + pageName + "Screen.xaml", UriKind.RelativeOrAbsolute);

                    // FindName returns null when no element has that name, so the highlight is
                    // then skipped.
                    var button = (Button)NavigationPaneGrid.FindName(pageName);
                    if (button != null)
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                }
            }
            catch (Exception ex)
            {
                // Failures are only logged, so the control may show with part of its setup
                // missing.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ControllerItemsControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Assign values based on controller type.  Sets the visible configuration parameter indicating that the configuration parameter is ENABLED
        /// </summary>
        /// <param name="writeProtect">PritaFen.Classes.Enable_Type_e</param>
        private void AssignDZCValues(Enable_Type_e writeProtect)
        {
            // Any non-zero value shows as Enabled.
            if (writeProtect == 0)
                cloneProtectionLbl.Content = "Disabled";
            else
                cloneProtectionLbl.Content = "Enabled";
        }

        /// <summary>
        /// Assign the clone protection value from the controller to the current display value.
        /// </summary>
        /// <param name="cloneProtection">int</param>
        private void AssignValues(int cloneProtection)
        {
            // Values other than 0 and 1 leave the label as it is, which is "Disabled" from the
            // XAML on a new control.
            try
            {
                // Check the current value of the passed-in setting
                if (cloneProtection == 0)
                    cloneProtectionLbl.Content = "Disabled";
                else if (cloneProtection == 1)
                    cloneProtectionLbl.Content = "Enabled";
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - ControllerItemsController", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Handles the controller screen changing navigation bar button colors
        /// </summary>
        /// <param name="selectedButton">Button</param>
        private void NavPanelColor(Button selectedButton)
        {
            try
            {
                // The bottom navigation bar is reset first so that only one selection shows across
                // both bars.
                mainWindow.ResetBottomNavBarButtons();
                SolidColorBrush ChgColor = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                SolidColorBrush ChgBG = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));

                // The Frame is also a child and is skipped by the Button test.
                foreach (object child in NavigationPaneGrid.Children)
                {
                    if (child is Button button)
                    {
                        if (button.Name != selectedButton.Name)
                            // Set all other buttons to original color
                            button.Background = ChgColor;
                        else
                        {
                            // The name is static so the constructor and the mouse handler can read
                            // it, and UserControl_Unloaded clears it.
                            pageName = button.Name;

                            // Create a sleep condition while closing the real-time page.
                            if (button.Name == "ZoneStatusMonitor")
                            {
                                // Check the controller type and set the column width accordingly
                                if (MainWindow.controllerIsDZC || MainWindow.controllerIsBLDC || MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                                    screenGrid.Width = new GridLength(35, GridUnitType.Pixel);

                                // A monitor timer that is still running is stopped and disposed
                                // before the monitor page is loaded again.
                                if (ZoneStatusMonitorScreen.timMonitor.Enabled)
                                {
                                    ZoneStatusMonitorScreen.timMonitor.Enabled = false;
                                    ZoneStatusMonitorScreen.timMonitor.Stop();
                                    ZoneStatusMonitorScreen.timMonitor.Dispose();
                                    // Sleep(0) only gives up the rest of the time slice. It does
                                    // not wait for a timer callback that is already running.
                                    System.Threading.Thread.Sleep(0);
                                }
                            }
                            else
                            {
                                // When the user leaves the monitor, the DZC timer is stopped but
                                // not disposed, and only for a connected DZC.
                                if (MainWindow.controllerIsDZC && ZoneController.ControllerConnected && ZoneStatusMonitorDZCScreen.timMonitor.Enabled)
                                {
                                    ZoneStatusMonitorDZCScreen.timMonitor.Stop();
                                    System.Threading.Thread.Sleep(0);
                                }

                                // With the 65* content column, 35* gives the menu 35 / (35 + 65) =
                                // 35% of the width.
                                screenGrid.Width = new GridLength(35, GridUnitType.Star);
                            }

                            // Set the new content window to display the currently selected utility.
                            button.Background = ChgBG;
                            // Selected_Button is shared with DZCItemsControl, which highlights the
                            // button of the same name when it is built.
                            MainWindow.Selected_Button = button.Name;

                            // && binds tighter than ||, so this covers a connected DZC or an
                            // offline choice of 3 or 4.
                            if (ZoneController.ControllerConnected && MainWindow.controllerIsDZC || (!ZoneController.ControllerConnected && 
                                (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)))
                            {
                                // Check for specific utilities with modified content as it relates to a Dual-Zone Controller.
                                if (selectedButton.Name == "DiagnosticInformation")
                                {
                                    // Redirect the utility pages for controllers that support different layouts.
                                    pageFrame.Source = new Uri(baseUri + "DZC" + selectedButton.Name + "Screen.xaml", UriKind.RelativeOrAbsolute);
                                    // continue rather than break, so the buttons after this one
                                    // are still set back to grey.
                                    continue;
                                }
                            }
                            
                            // LE6 (B-DZC) units get the BLDC monitor page, Dual Zone controllers the DZC one.
                            if (selectedButton.Name == "ZoneStatusMonitor")
                            {
                                // Determines the navigation pane end point for the controller.
                                if ((ZoneController.ControllerConnected && MainWindow.controllerIsBLDC) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 4))
                                {
                                    // Controller is detected as an LE6 Zone Control Unit
                                    pageFrame.Source = new Uri(baseUri + "ZoneStatusMonitorBLDCScreen.xaml", UriKind.RelativeOrAbsolute);
                                }
                                else if ((ZoneController.ControllerConnected && MainWindow.controllerIsDZC) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 3))
                                {
                                    // Controller is detected as a Dual Zone Controller
                                    pageFrame.Source = new Uri(baseUri + "ZoneStatusMonitorDZCScreen.xaml", UriKind.RelativeOrAbsolute);
                                }
                                else
                                {
                                    // Controller is detected as a standard EZ Plus Controller
                                    pageFrame.Source = new Uri(baseUri + "ZoneStatusMonitorScreen.xaml", UriKind.RelativeOrAbsolute);
                                }
                            }
                            else if (selectedButton.Name == "Timers")
                            {
                                // Determines the navigation pane end point for the controller.
                                if ((ZoneController.ControllerConnected && MainWindow.controllerIsDZC) || (!ZoneController.ControllerConnected && 
                                    (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)))
                                {
                                    // Redirect to the mirrored controller timer screens
                                    pageFrame.Source = new Uri(baseUri + "DZCTimerScreen.xaml", UriKind.RelativeOrAbsolute);
                                }
                                else
                                {
                                    // Controller is detected as a standard EZ Plus Controller
                                    pageFrame.Source = new Uri(baseUri + selectedButton.Name + "Screen.xaml", UriKind.RelativeOrAbsolute);
                                }
                            }
                            else
                            {
                                // The page file is named after the button, e.g. "CloneProtection"
                                // gives CloneProtectionScreen.xaml.
                                pageFrame.Source = new Uri(baseUri + selectedButton.Name + "Screen.xaml", UriKind.RelativeOrAbsolute);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NavPanelColor - ControllerItemsController", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Subroutine to handle the navigation pane button events on the controller screen.
        /// </summary>
        /// <param name="sender">object</param>
        /// <param name="e">RoutedEventArgs</param>
        private void Configuration_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // A sender that is not a Button gives null here, and the failure is caught and
                // logged inside NavPanelColor.
                NavPanelColor(sender as Button);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Configuration_Click - ControllerItemsController", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Subroutine to clear the navigation panel selection when its retarted
        /// </summary>
        /// <param name="sender">object</param>
        /// <param name="e">RoutedEventArgs</param>
        private void UserControl_Unloaded(object sender, RoutedEventArgs e)
        {
            // Clearing the name makes the next instance open on the Clone page.
            pageName = "";
        }

        /// <summary>
        /// Collapses the items control when the mouse cursor enters the content window when active.
        /// </summary>
        /// <param name="sender">object</param>
        /// <param name="e">MouseEventArgs</param>
        private void NavigationPaneGrid_PreviewMouseMove(object sender, MouseEventArgs e)
        {
            // The menu only expands and collapses on hover while the monitor page is shown.
            if (pageName == "ZoneStatusMonitor")
            {
                // Capture the mouse position and the screen width.
                if (e.GetPosition(sender as UIElement).X <= screenGrid.Width.Value)
                    // Mouse is still within the panel control bounds.
                    screenGrid.Width = new GridLength(400, GridUnitType.Pixel);
                else
                {
                    // Check the controller type and set the column width accordingly.
                    if (MainWindow.controllerIsBLDC || MainWindow.offlineControllerSelected == 4)
                    {
                        // Mouse has moved beyond the panel control bounds.
                        pageFrame.Source = new Uri(baseUri + "ZoneStatusMonitorBLDCScreen.xaml", UriKind.RelativeOrAbsolute);
                        // A standard EZ Plus controller takes neither branch, so the menu stays
                        // wide once it has expanded.
                        screenGrid.Width = new GridLength(35, GridUnitType.Pixel);
                    }
                    else if (MainWindow.controllerIsDZC || MainWindow.offlineControllerSelected == 3)
                    {
                        // Mouse has moved beyond the panel control bounds.
                        pageFrame.Source = new Uri(baseUri + "ZoneStatusMonitorDZCScreen.xaml", UriKind.RelativeOrAbsolute);
                        screenGrid.Width = new GridLength(35, GridUnitType.Pixel);
                    }
                    else
                        return;
                }
            }
        }
    }
}
