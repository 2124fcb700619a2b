/*
 * Shows a read-only summary of the zone controller's module configuration beside a navigation pane
 * whose buttons load SWD parameter pages into a frame. The constructor reads the live
 * configuration when a controller is connected and the offline copy otherwise. It then reopens the
 * page for the button named in the shared MainWindow.Selected_Button. Clicks go through
 * Configuration_Click to NavPanelColor, which recolors the pane, stores the new selection and
 * loads the page. One button maps to a differently named page that also hides the main combo box.
 */
using PritaFen.Classes;
using PritaFen.Screens.SWDParameters;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using static PritaFen.MainWindow;

namespace PritaFen.Controls
{
    /// <summary>
    /// Interaction logic for SWDParametersItemsControl.xaml
    /// </summary>
    public partial class SWDParametersItemsControl : UserControl
    {
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Page URIs are this prefix plus the button Name plus "Screen.xaml", or "Screen1.xaml" for
        /// PSSandSSCChannel.
        /// </summary>
        string baseUri = "/PritaFen;component/Screens/SWDParameters/";
        public SWDParametersItemsControl()
        {
            InitializeComponent();
            if (ZoneController.ControllerConnected)
            {
                LoadVariables(MainWindow.dualZoneController.Module_Configuration_Object);
            }
            else
            {
                LoadVariables(MainWindow.dualZoneController.Offline_Module_Configuration_Object);
            }
            // Stops at the first button whose Name equals the stored selection. If none matches,
            // no button is highlighted and the frame stays empty; combo box visibility is not
            // touched here.
            foreach (var child in NavigationPaneGrid.Children)
            {
                var btn = child as Button;

                if (btn != null && btn.Name == MainWindow.Selected_Button)
                {
                   
                        btn.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                        pageFrame.Source = new Uri(baseUri + btn.Name + "Screen.xaml", UriKind.RelativeOrAbsolute);
                    break;
                 
                }
            }
        }
        /// <summary>
        /// Loads the variables using the configuration object.
        /// </summary>
        /// <param name="configObj">The object.</param>
        void LoadVariables(EZPlus_Configuration_Object configObj)
        {
            // On a base controller the protect status always shows the string for 0, whatever
            // SWD_Parameter_Protect holds.
            if (MainWindow.isBaseController)
            {
                lblSWDParameterProtect.Content = configVal.GetStatusString(0); 
            }
            else
            {
                lblSWDParameterProtect.Content = configVal.GetStatusString(configObj.SWD_Parameter_Protect);
            }
            lblAceOperation.Content = configVal.GetAceOperationString(configObj.ACE_Zone_OpType);
            lblHardwarePort.Content = configVal.GetLogicalPlacementString(configObj.ACE_Swap_Logic);
            lbldefaultFlow.Content = configVal.GetDefaultProductFlowString(configObj.Product_Flow);
            lblZoneLocation.Content = configVal.GetZoneLocationString(configObj.Zone_Placement);
            lblZoneControlMode.Content = configVal.GetZoneControlModeString(configObj.Zone_Control_Mode);
            lblZoneActuationType.Content = configVal.GetZoneActuationTypeString(configObj.Zone_Actuation_Type);
            // The node address comes from MainWindow, not from the configuration object passed in.
            lblSWDNodeAddress.Content = MainWindow.ConnectedDZCNodeAddress;
        }
        /// <summary>
        /// Navigates to screen depending on screen pressed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Configuration_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                NavPanelColor(sender as Button);
            }
            catch (Exception err)
            {
                logFile.AddToXMLIfException(MainWindow.modelNum, "Configuration_Click - Gen3ConfigControl", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Changes colors of the nav panel after a screen switch
        /// </summary>
        /// <param name="selectedButton">Current selected button</param>
        private void NavPanelColor(Button selectedButton)
        {
            try
            {
                mainWindow.ResetBottomNavBarButtons();

                SolidColorBrush defaultColor = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                SolidColorBrush selectedColor = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));

                foreach (var child in NavigationPaneGrid.Children)
                {
                    var btn = child as Button;
                    if (btn != null)
                    {
                        if (btn.Name != selectedButton.Name)
                        {
                            btn.Background = defaultColor;
                        }
                        else
                        {
                            btn.Background = selectedColor;
                            MainWindow.Selected_Button = btn.Name;
                            // PSSandSSCChannel is the one button whose page is
                            // "PSSandSSCChannelScreen1.xaml". It collapses the main combo box even
                            // when a controller is connected.
                            if(selectedButton.Name == "PSSandSSCChannel")
                            {
                                pageFrame.Source = new Uri(baseUri + btn.Name + "Screen1.xaml", UriKind.RelativeOrAbsolute);
                                mainWindow.comboBoxMain.Visibility = Visibility.Collapsed;
                            }
                            else
                            {
                                pageFrame.Source = new Uri(baseUri + btn.Name + "Screen.xaml", UriKind.RelativeOrAbsolute);
                                // For the other pages the combo box is shown only when connected.
                                // When disconnected its visibility is left as it was, so a box
                                // collapsed by PSSandSSCChannel stays collapsed.
                                if(ZoneController.ControllerConnected)
                                {
                                 mainWindow.comboBoxMain.Visibility = Visibility.Visible;
                                }
                            }
                        }

                    }
                }
            }
            catch (Exception err)
            {
                logFile.AddToXMLIfException(MainWindow.modelNum, "NavPanelColor - Gen3ConfigControl", " ", err.Message, DateTime.Now.ToString());
            }
        }
    }
}
