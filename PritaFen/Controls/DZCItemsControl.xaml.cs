using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;

using PritaFen.Classes;

namespace PritaFen.Controls
{
    /// <summary>
    /// Interaction logic for DZCItemsControl.xaml
    /// </summary>
    public partial class DZCItemsControl : UserControl
    {
        // References
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Settings pages are found by adding the button's x:Name and "Screen.xaml" to this folder;
        /// the ZoneKillModeDZC page is in the Configuraion folder.
        /// </summary>
        private string baseUri = "/PritaFen;component/Screens/DZCSettings/";
        private string PageUri(string name) => (name == "ZoneKillModeDZC" ? "/PritaFen;component/Screens/Configuraion/" : baseUri) + name + "Screen.xaml";

        /// <summary>
        /// Class constructor
        /// </summary>
        public DZCItemsControl()
        {
            // Initialize the code behind
            InitializeComponent();

            // Load the appropriate object based on the current controller connection state
            if (ZoneController.ControllerConnected)
                LoadVariables(MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.dualZoneController.Module_Parameter_Object);
            else
                LoadVariables(MainWindow.dualZoneController.Offline_Module_Configuration_Object, MainWindow.dualZoneController.Offline_Module_Parameter_Object);

            // Check for the previously, highlighted button and highlight it on page load.
            foreach (var child in NavigationPaneGrid.Children)
            {
                // The Frame child is skipped by the Button test.
                if (child is Button button)
                {
                    // The shared selection may name a button from ControllerItemsControl, and then
                    // nothing matches and the frame stays empty.
                    if (button.Name == MainWindow.Selected_Button)
                    {
                        // Highlight the previously selected button
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));

                        // Set the new content window to display the currently selected utility.
                        pageFrame.Source = new System.Uri(PageUri(button.Name), System.UriKind.RelativeOrAbsolute);

                        // Show the screen selection rocker switch
                        if (ZoneController.ControllerConnected)
                            mainWindow.comboBoxMain.Visibility = Visibility.Visible;

                        // Exit the loop
                        break;
                    }
                }
            }
        }

        #region Subroutines and Functions
        /// <summary>
        /// Load the configuration parameter variables onto their corresponding grid buttons.
        /// </summary>
        /// <param name="configObj">EZPlus_Configuration_Object</param>
        /// <param name="paramObj">EZPlus_Parameter_Object</param>
        private void LoadVariables(EZPlus_Configuration_Object configObj, EZPlus_Parameter_Object paramObj)
        {
            // Only the parameter object is shown, each value turned into display text by
            // configVal.
            lblZoneKillMode.Content = MainWindow.configVal.GetZoneKillModeString(paramObj.Zone_Kill_Mode);
            lblReverseOperation.Content = MainWindow.configVal.GetStatusString(paramObj.Reverse_Operation);
            lblJamTimer.Content = MainWindow.configVal.GetJamTimerString(paramObj.Jam_Timer);
            lblConveyorSpeed.Content = MainWindow.configVal.GetConveyorSpeedString(paramObj.Conveyor_Speed);
            lblZoneLength.Content = MainWindow.configVal.GetZoneLengthString(paramObj.Zone_Length);
        }

        /// <summary>
        /// Subroutine to handle the navigation pane button events on the Configuration screen.
        /// </summary>
        /// <param name="sender">object</param>
        /// <param name="e">RoutedEventArgs</param>
        private void Configuration_Click(object sender, RoutedEventArgs e)
        {
            // Failures are only logged and the current page stays as it is.
            try
            {
                NavPanelColor(sender as Button);
            }
            catch (System.Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Configuration_Click - Gen3ConfigControl", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Handles the Configuration screen changing navigation bar button colors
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

                foreach (object child in NavigationPaneGrid.Children)
                {
                    if (child is Button button)
                    {
                        if (button.Name != selectedButton.Name)
                            // Set all other buttons to original color
                            button.Background = ChgColor;
                        else
                        {
                            // Set the new content window to display the currently selected utility.
                            button.Background = ChgBG;
                            // The stored name is restored as the highlighted page the next time
                            // this control is built.
                            MainWindow.Selected_Button = button.Name;

                            // Show the screen selection rocker switch when the controller is connected
                            if (ZoneController.ControllerConnected)
                                mainWindow.comboBoxMain.Visibility = Visibility.Visible;

                            // For example "JamTimer" loads JamTimerScreen.xaml from the
                            // DZCSettings folder.
                            pageFrame.Source = new System.Uri(PageUri(button.Name), System.UriKind.RelativeOrAbsolute);
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NavPanelColor - Gen3ConfigControl", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        #endregion Subroutines and Functions
    }
}
