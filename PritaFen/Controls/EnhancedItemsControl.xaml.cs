/*
 * Hosts a navigation pane for the enhanced settings pages and loads the page for the selected
 * button into a frame. The constructor reopens the button named in the shared
 * MainWindow.Selected_Button. When no button in this pane carries that name, it falls back to
 * IOPConfiguration and updates the shared selection to match. Clicks pass through
 * Configuration_Click to NavPanelColor, which resets the main window's bottom bar, recolors every
 * pane button and loads the page named after the clicked one.
 */
using PritaFen.Classes;
using PritaFen.Screens.Enhanced;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace PritaFen.Controls
{
    /// <summary>
    /// Interaction logic for EnhancedItemsControl.xaml
    /// </summary>
    public partial class EnhancedItemsControl : UserControl
    {
        /// <summary>
        /// Set when a pane button matches the stored selection. If it stays false, the
        /// IOPConfiguration fallback runs.
        /// </summary>
        private bool buttonIsInWindow;
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        private string baseUri = "/PritaFen;component/Screens/Enhanced/";

        public EnhancedItemsControl()
        {
            try
            {
                InitializeComponent();
                foreach (var child in NavigationPaneGrid.Children)
                {
                    var btn = child as Button;

                    if (btn != null && btn.Name == MainWindow.Selected_Button)
                    {
                        buttonIsInWindow = true;
                        btn.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                        pageFrame.Source = new Uri(baseUri + btn.Name + "Screen.xaml", UriKind.RelativeOrAbsolute);
                    }
                }
                // Selected_Button may hold a name from another control's pane, such as
                // "BLDCMonitoring". In that case this pane opens IOPConfigurationScreen.xaml and
                // overwrites the shared selection.
                if (!buttonIsInWindow)
                {
                    MainWindow.Selected_Button = "IOPConfiguration";
                    IOPConfiguration.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    pageFrame.Source = new Uri(baseUri + "IOPConfigurationScreen.xaml", UriKind.RelativeOrAbsolute);
                }
            }
            catch (Exception err)
            {
                // Setup errors are logged here rather than thrown, so the control is still
                // created, possibly without a page in the frame.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "EnhancedItemsControl", " ", err.Message, DateTime.Now.ToString());
            }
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Configuration_Click - EnhancedItemsControl", " ", err.Message, DateTime.Now.ToString());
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
                            // The URI is built from the clicked button's Name, so
                            // "IOPConfiguration" loads
                            // "/PritaFen;component/Screens/Enhanced/IOPConfigurationScreen.xaml".
                            pageFrame.Source = new Uri(baseUri + selectedButton.Name + "Screen.xaml", UriKind.RelativeOrAbsolute);
                        }
                    }
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NavPanelColor - EnhancedItemsControl", " ", err.Message, DateTime.Now.ToString());
            }
        }
    }
}
