/*
 * Shows the Help side menu, a column of buttons beside a frame that starts on the About page. The
 * click handler highlights the chosen button, then either shows the About or email support page in
 * the frame or opens the local help HTML file, keeping About in the frame.
 */
using PritaFen.Classes;

using System;
using System.Windows.Controls;
using System.Windows.Media;

namespace PritaFen.Controls
{
    public partial class HelpItemsControl : UserControl
    {
        private readonly MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        private readonly string baseUri = "/PritaFen;component/Screens/Help/";

        public HelpItemsControl()
        {
            try
            {
                InitializeComponent();

                // Same test as the File menu except that a connected BLDC controller also keeps
                // the default height; only the true case sets the row to 11 stars.
                if (ZoneController.ControllerConnected == true && MainWindow.controllerIsDZC == false && MainWindow.controllerIsBLDC == false || ZoneController.ControllerConnected == false && MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)
                {
                    // Row Height
                    this.rowHeight.Height = new System.Windows.GridLength(11, System.Windows.GridUnitType.Star);
                }

                AboutPritaFen.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                pageFrame.Source = new Uri(baseUri + "AboutPritaFenScreen.xaml", UriKind.RelativeOrAbsolute);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "HelpItemsControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Serves the AboutPritaFen, Help and EmailSupport buttons; each if/else sets one of them
        /// to yellow or its resting colour.
        /// </summary>
        private void Configuration_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                mainWindow.ResetBottomNavBarButtons();

                Button senderButton = sender as Button;
                if ((sender as Button).Name == "AboutPritaFen")
                {
                    AboutPritaFen.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    pageFrame.Source = new Uri(baseUri + "AboutPritaFenScreen.xaml", UriKind.RelativeOrAbsolute);
                }
                else
                {
                    AboutPritaFen.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                }

                if (senderButton.Name == "Help")
                {
                    Help.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    // The help page is looked up under the application's base directory and
                    // launched with Process.Start, while the frame stays on the About page.
                    string filepath = AppDomain.CurrentDomain.BaseDirectory + "\\HelpContents\\HelpContent.html";
                    System.Diagnostics.Process.Start(filepath);
                    pageFrame.Source = new Uri(baseUri + "AboutPritaFenScreen.xaml", UriKind.RelativeOrAbsolute);
                }
                else
                {
                    Help.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                }

                if (senderButton.Name == "EmailSupport")
                {
                    EmailSupport.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    pageFrame.Source = new Uri(baseUri + "EmailSupportScreen.xaml", UriKind.RelativeOrAbsolute);
                }
                else
                {
                    // EmailSupport's resting colour is 229 grey, not the 241 used for the other
                    // buttons.
                    EmailSupport.Background = new SolidColorBrush(Color.FromArgb(255, 229, 229, 229));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Configuration_Click - HelpItemsControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
