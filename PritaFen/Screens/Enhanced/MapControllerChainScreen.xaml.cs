/*
 * Lets the user run controller chain mapping on a connected enhanced controller in two steps.
 * Clicking mapController sets isButtonClicked and turns the button green, Cancel_Click clears it,
 * and Save_Click refuses to run until it is set. Save_Click also needs a connection and a
 * non-empty addControllers list before awaiting enhanced.MapControllerChain, then reports success
 * or a timeout from the Gen3EnhancedFeatures flags. The hover handlers switch the button text
 * between black and white according to isButtonClicked.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using PritaFen.Classes;
using static PritaFen.MainWindow;

namespace PritaFen.Screens.Enhanced
{
    /// <summary>
    /// Interaction logic for MapControllerChainScreen.xaml
    /// </summary>
    public partial class MapControllerChainScreen : Page
    {
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// True from a click on the confirm button until Cancel_Click; Save_Click and both hover
        /// handlers read it.
        /// </summary>
        private bool isButtonClicked = false;
        /// <summary>
        /// Set true once Save_Click receives a non-empty mapping result, even when a timeout flag
        /// is set; nothing on this page resets it.
        /// </summary>
        public static bool mapControllerClicked = false;

        public MapControllerChainScreen()
        {
            try
            {
                InitializeComponent();
                // mapControllerChainEnbaled comes from MainWindow through the static import; when
                // false the page shows the warning and disables all three buttons, so none of
                // their click handlers can run.
                if (mapControllerChainEnbaled == false)
                {
                    warningRectangle.Visibility = Visibility.Visible;
                    warningText.Visibility = Visibility.Visible;
                    mapController.IsEnabled = false;
                    Save.IsEnabled = false;
                    Cancel.IsEnabled = false;
                }
                else
                {
                    warningRectangle.Visibility = Visibility.Hidden;
                    warningText.Visibility = Visibility.Hidden;
                    mapController.IsEnabled = true;
                    Save.IsEnabled = true;
                    Cancel.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MapControllerChainScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void MapControllerChain_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Button buttonClicked = sender as Button;
                isButtonClicked = true;
                buttonClicked.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0)); //green
                buttonClicked.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240)); //white
                // SolidColorBrush.ToString gives #AARRGGBB, so the two colors just set read
                // #FFE9F0F0 and #FF60C800 and this test holds. The text ends black, the hover
                // color ButtonMouseEnter uses, while the pointer that just clicked is still over
                // the button; ButtonMouseLeave later turns it white.
                if (buttonClicked.Foreground.ToString() == "#FFE9F0F0" && buttonClicked.Background.ToString() == "#FF60C800")
                {
                    buttonClicked.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28)); //black
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MapControllerChain_Click - LoadingZoneFunctionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                isButtonClicked = false;
                // Restores the unconfirmed grey background and black text.
                mapController.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                mapController.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - LoadingZoneFunctionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private async void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                    // Without a connection only a warning appears; Save is not disabled on that
                    // path, and the finally block leaves it enabled.
                    if (ZoneController.ControllerConnected)
                    {
                        Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                        Save.IsEnabled = false;

                        // The return still runs the finally block, which re-enables Save and
                        // resets the cursor.
                        if (isButtonClicked == false)
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Click on \"Confirm\" button before saving it to the controller.");
                            return;
                        }

                        // addControllers, from MainWindow, must already hold entries from the
                        // addressing step; otherwise mapping is not attempted.
                        if (addControllers.Count != 0)
                        {
                            List<MapControllerChainHelper> zonesInfo = new List<MapControllerChainHelper>();
                            zonesInfo = await enhanced.MapControllerChain();

                            // An empty result shows no toast at all.
                            if (zonesInfo.Count > 0)
                            {
                                mapControllerClicked = true;

                                // Either timeout flag turns the outcome into an error toast even
                                // though entries were returned.
                                if (Gen3EnhancedFeatures.addressingTimedOut || Gen3EnhancedFeatures.mappingTimedOut)
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowError("Remote connection timed out. Unable to complete Mapping Controller Chain");
                                }
                                else
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Mapping Controller Chain successful");
                                }
                            }

                        }
                        else { MainWindow.TOAST_NOTIFICATION.ShowWarning("Please run \"Initialize Addressing and Map\" first"); }
                        await Task.Delay(0);
                    }
                    else { MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to an enhanced controller to enable this feature"); }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - LoadingZoneFunctionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
        }

        /// <summary>
        /// While confirmed, hovering shows black text on the green background; an unconfirmed
        /// button's text is left as it is here.
        /// </summary>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                if (isButtonClicked)
                {
                    mapController.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28)); //black
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - LoadingZoneFunctionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Leaving restores white text on a confirmed button and black text on an unconfirmed one.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                if (isButtonClicked)
                {
                    mapController.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240)); //white
                }
                else
                {
                    mapController.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28)); //black
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - LoadingZoneFunctionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
