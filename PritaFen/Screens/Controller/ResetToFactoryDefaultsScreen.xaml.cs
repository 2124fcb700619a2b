/*
 * Drives a page that resets the locally connected zone controller to factory defaults behind a
 * two-step confirm. The Confirm and Cancel handlers set or clear the private isButtonClicked flag
 * and restyle the confirm button, and the mouse enter and leave handlers read that flag to choose
 * its text colour. Save_Click acts only when the flag is set and a local, non-remote controller is
 * connected. After a successful reset it reads the controller's parameters, configurations and
 * logic blocks back into the shared MainWindow.dualZoneController objects. Every handler catches
 * its exceptions and writes them to the XML log instead of rethrowing.
 */
using PritaFen.Screens.Help;
using PritaFen.Classes;
using System;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.Controller
{
    /// <summary>
    /// Interaction logic for ResetToFactoryDefaultsScreen.xaml
    /// </summary>
    public partial class ResetToFactoryDefaultsScreen : Page
    {
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Set by Confirm_Click and cleared by Cancel_Click. Save_Click refuses to reset while it
        /// is false, and the hover handlers use it to pick the text colour. Nothing in this class
        /// clears it after a reset, so later Save clicks reset again without a new confirm.
        /// </summary>
        private bool isButtonClicked = false;
        public static bool intializeClicked;
        public ResetToFactoryDefaultsScreen()
        {
            try
            {
                InitializeComponent();
                // The warning and its text are shown as soon as the page is built, before any
                // button is pressed.
                warning.Visibility = Visibility.Visible;
                warningText.Visibility = Visibility.Visible;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetToFactoryDefaultsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // When EmailSupportScreen.isEmailClicked is true the current cursor override is
                // left as it is. Otherwise the cursor is reset to the arrow, even if construction
                // threw.
                if (!EmailSupportScreen.isEmailClicked)
                    Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// When clicked on Confirm button, Change the Colour of the Button and Text of the Confirm Button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Confirm_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // If sender is not a Button, confirmBtn is null and the next style line throws
                // after the flag has already been set; the catch only logs it.
                var confirmBtn = sender as Button;
                isButtonClicked = true;
                confirmBtn.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                confirmBtn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                // Brush strings take the #AARRGGBB form, so 233,240,240 gives #FFE9F0F0 and
                // 96,200,0 gives #FF60C800. The test therefore holds right after the two
                // assignments and the text turns dark (28,28,28), the same colour ButtonMouseEnter
                // uses while the pointer is over a confirmed button.
                if (confirmBtn.Foreground.ToString() == "#FFE9F0F0" && confirmBtn.Background.ToString() == "#FF60C800")
                    confirmBtn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Confirm_Click - ResetToFactoryDefaultsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// When clicked on Cancel button, Change the Colour of the confirm Button to initial state
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                isButtonClicked = false;
                // Restores the unconfirmed look: grey background with dark text, matching what
                // ButtonMouseLeave shows when the flag is false.
                confirm.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                confirm.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ResetToFactoryDefaultsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// When clicked on Save button, Reset the connected controller to factory defaults and read its settings back
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Only a controller reached locally qualifies; a remote DZC connection falls
                // through to the warning below.
                if (ZoneController.ControllerConnected && !MainWindow.isConnectedToRemoteDZC)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    // Save stays disabled and the wait cursor stays on until the finally block,
                    // which runs on every path.
                    Save.IsEnabled = false;
                    if (!isButtonClicked)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Click on \"Confirm\" button before saving it to the controller");
                    }
                    else
                    {
                        // The reset targets the zone address and DZC id held in
                        // MainWindow.systemMap over MainWindow.channel. A false return shows the
                        // error toast and skips the read-back.
                        if (MainWindow.dualZoneController.ResetToFactoryDefaults(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId))
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Reset to Factory defaults is successful");
                            // Each read fills one shared object by ref, so code using
                            // MainWindow.dualZoneController sees the post-reset values.
                            // Parameters, configurations and logic blocks are read in that order,
                            // and the success toast is shown before these reads run.
                            MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                            // A zero sleep only yields the rest of this thread's time slice to
                            // other ready threads; it adds no delay between the reads.
                            Thread.Sleep(TimeSpan.Zero);
                            MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                            Thread.Sleep(TimeSpan.Zero);
                            MainWindow.dualZoneController.ReadLogicBlocksFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId);
                            Thread.Sleep(TimeSpan.Zero);
                        }
                        else
                            MainWindow.TOAST_NOTIFICATION.ShowError("Reset to Factory defaults failed. Please try again");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a local controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ResetToFactoryDefaultsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Also runs when no local controller was connected, where Save was never disabled.
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Change the Colour of the confirm Button, When mouse is eneter into the Button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                // On a confirmed (green) button the text goes dark while hovered; an unconfirmed
                // button keeps its text unchanged here.
                if (isButtonClicked)
                {
                    confirm.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - LoadingZoneFunctionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Change the Colour of the confirm Button, When mouse is leave from the Button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Leaving a confirmed button restores its light text over green, while an
                // unconfirmed one gets dark text.
                if (isButtonClicked)
                {
                    confirm.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                }
                else
                {
                    confirm.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - LoadingZoneFunctionScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
