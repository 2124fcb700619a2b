/*
 * A WPF page that gates and runs the enhanced controller's initialize addressing and map
 * operation. The constructor shows a warning and disables all three buttons when
 * MainWindow.initializeAddressingEnabled is false. The user must first press the confirm button
 * (initialize), which sets isButtonClicked and turns it green, while Cancel clears that flag and
 * restores grey. Save then requires a connected controller and the flag, awaits
 * MainWindow.enhanced.InitializeAddressing and reports success or a timeout by toast. Mouse enter
 * and leave handlers keep the confirm button's text colour readable against its current
 * background, and every handler logs exceptions to MainWindow.logFile instead of rethrowing.
 */
using PritaFen.Classes;
using System;
using System.CodeDom.Compiler;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Threading;

namespace PritaFen.Screens.Enhanced
{
    /// <summary>
    /// Interaction logic for InitializeAddressingAndMapScreen.xaml
    /// </summary>
    public partial class InitializeAddressingAndMapScreen : Page
    {
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Set after Save awaits InitializeAddressing, whether or not it timed out; being public
        /// static, it outlives this page instance and can be read without one.
        /// </summary>
        public static bool intializeClicked;
        /// <summary>
        /// Per-page confirm flag: Save refuses to run while it is false, Cancel resets it, and the
        /// hover handlers pick text colours from it.
        /// </summary>
        private bool isButtonClicked;
        public InitializeAddressingAndMapScreen()
        {
            try
            {
                InitializeComponent();
                // Checked once at construction, so a later change to the flag is not reflected
                // until the page is created again.
                if (!MainWindow.initializeAddressingEnabled)
                {
                    warningRectangle.Visibility = Visibility.Visible;
                    warningText.Visibility = Visibility.Visible;
                    initialize.IsEnabled = false;Save.IsEnabled = false;
                    Cancel.IsEnabled = false;
                }
                else
                {
                    warningRectangle.Visibility = Visibility.Hidden;
                    warningText.Visibility = Visibility.Hidden;
                    initialize.IsEnabled = true; Save.IsEnabled = true;
                    Cancel.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, nameof(InitializeAddressingAndMapScreen), " ", ex.Message, DateTime.Now.ToString());
            }
        }
        private void Initialize_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Button initButton = sender as Button;
                isButtonClicked = true;
                initButton.Background = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                initButton.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 233, 240, 240));
                // The brushes were assigned just above (233,240,240 gives #FFE9F0F0 and 96,200,0
                // gives #FF60C800), so this holds and the text ends dark grey 28,28,28 while the
                // pointer is still over the button.
                if (initButton.Foreground.ToString() == "#FFE9F0F0" &&      initButton.Background.ToString() == "#FF60C800")
                {
                    initButton.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Initialize_Click - " + nameof(InitializeAddressingAndMapScreen),
                    " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                isButtonClicked = false;
                // Restores the grey 221,221,221 background and dark text, the same look
                // ButtonMouseLeave gives an unconfirmed button.
                initialize.Background = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255,221,221,221));
                initialize.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - " + nameof(InitializeAddressingAndMapScreen),
                   " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private async void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Without a connected controller only a warning is shown; the finally block still
                // resets the cursor and Save.
                if (ZoneController.ControllerConnected)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    // Save is disabled before the confirm check, but the early return below still
                    // passes through finally, which re-enables it and restores the cursor.
                    Save.IsEnabled = false;
                    if (!isButtonClicked)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Click on \"Confirm\" button before saving it to the controller");
                        return;
                    }
                    await MainWindow.enhanced.InitializeAddressing();
                    intializeClicked = true;
                    // A timeout in either addressing or mapping drops remote mode; after either
                    // toast the handler waits 2 seconds, keeping Save disabled and the wait cursor
                    // shown until finally runs.
                    if (Gen3EnhancedFeatures.addressingTimedOut || Gen3EnhancedFeatures.mappingTimedOut)
                    {
                        ZoneController.RemoteMode = false;
                        MainWindow.TOAST_NOTIFICATION.ShowError("Remote connection timed out. Unable to complete Initializing Address and Map");
                    }
                    else
                    {
                         MainWindow.TOAST_NOTIFICATION.ShowSuccess("Initialize Addressing and Map successful");
                    }
					// Delays next execution until 2 seconds has elapsed.
					await System.Threading.Tasks.Task.Delay(2000);

				}
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to an enhanced controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - " + nameof(InitializeAddressingAndMapScreen),
                    " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Runs on every exit path, including the early return and caught exceptions, so
                // Save is never left disabled.
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                // Only the confirmed (green) state needs dark text on hover; an unconfirmed button
                // keeps its dark text unchanged.
                if (isButtonClicked)
                {
                    initialize.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - " + nameof(InitializeAddressingAndMapScreen),
                    " ", ex.Message, DateTime.Now.ToString());
            }
        }
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Leaving restores light text on the green confirmed button and dark text on the
                // grey unconfirmed one, undoing the hover change.
                if (isButtonClicked)
                {
                    initialize.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 233, 240, 240));
                }
                else
                {
                   initialize.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - " + nameof(InitializeAddressingAndMapScreen),
                    " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
