/*
 * Lets the user arm an automatic configuration and then send it to a connected controller.
 * AutoConfigure_Click arms it by setting isButtonClicked and painting its button green.
 * Cancel_Click disarms it and paints the button grey again. Save_Click runs
 * MainWindow.exeCommands.AutoConfigure only when a controller is connected and the flag is set.
 * The two mouse handlers keep the armed button's text dark while the pointer is over it and light
 * otherwise. Every handler catches its own exceptions and writes them to the XML log with the
 * model number, a context name, the message and the current time, without rethrowing.
 */
using PritaFen.Classes;
using PritaFen.Controls;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.Controller
{
    /// <summary>
    /// Interaction logic for AutoConfigureScreen.xaml
    /// </summary>
    public partial class AutoConfigureScreen : System.Windows.Controls.Page
    {
        #region Variables
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// Armed flag shared by all handlers: only AutoConfigure_Click sets it, only Cancel_Click
        /// clears it, and Save_Click and the hover handlers read it. Save_Click does not clear it,
        /// so after one save, a later Save runs the auto configuration again until Cancel is
        /// pressed.
        /// </summary>
        private bool isButtonClicked = false;
        #endregion

        #region Constructor
        public AutoConfigureScreen()
        {
            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                // If InitializeComponent throws, the error is logged and the page is still
                // constructed, possibly without its controls.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AutoConfigureScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        #endregion

        #region Events
        #region Button Events
        /// <summary>
        /// AutoConfigure button functionality
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>

        private void AutoConfigure_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Controls.Button b = sender as System.Windows.Controls.Button;
                // The flag is set before any brush is touched, so the confirmation still counts if
                // the repaint below fails; if sender is not a Button, b is null and the first
                // brush assignment throws into the catch.
                isButtonClicked = true;
                b.Background = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 96, 200, 0));
                b.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 233, 240, 240));

                // FromArgb(255, 233, 240, 240) prints as #FFE9F0F0 and FromArgb(255, 96, 200, 0)
                // as #FF60C800 (96 = 0x60, 200 = 0xC8), so with the brushes just set this test
                // holds. The text ends dark (#FF1C1C1C), which matches what ButtonMouseEnter shows
                // while the pointer is still over the button; ButtonMouseLeave later turns it
                // light.
                if ((b.Foreground.ToString() == "#FFE9F0F0") && (b.Background.ToString() == "#FF60C800"))
                {
                    b.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AutoConfigure_Click - AutoConfigureScreen", " ", ex.Message, System.DateTime.Now.ToString());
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
                isButtonClicked = false;
                // Puts the autoConfigure button back to its unselected look: grey 221,221,221
                // background with dark 28,28,28 text.
                autoConfigure.Background = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 221, 221, 221));
                autoConfigure.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - AutoConfigureScreen", " ", ex.Message, System.DateTime.Now.ToString());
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
                // The wait cursor and the disabled Save button cover the whole call; the finally
                // block restores both on every path, including after a warning or a logged
                // exception.
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;

                if (PritaFen.Classes.ZoneController.ControllerConnected)
                {
                    if (isButtonClicked)
                    {
                        MainWindow.exeCommands.AutoConfigure();
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Click on \"Confirm\" button before saving it to the controller");
                        System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
                        Save.IsEnabled = true;
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - AutoConfigureScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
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
                if (isButtonClicked)
                {
                    // Only an armed (green) button gets dark text on hover; an unarmed button
                    // already has dark text, so it looks unchanged.
                    autoConfigure.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - AutoConfigureScreen", " ", ex.Message, System.DateTime.Now.ToString());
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
                // On leaving, an armed button gets its light text back against the green
                // background, and an unarmed one keeps dark text.
                if (isButtonClicked)
                {
                    autoConfigure.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 233, 240, 240));
                }
                else
                {
                    autoConfigure.Foreground = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - AutoConfigureScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        #endregion
        #endregion
    }
}
