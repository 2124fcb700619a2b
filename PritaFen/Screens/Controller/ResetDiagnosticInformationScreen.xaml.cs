/*
 * Lets the user pick one of three reset options (up, down or both) as a highlighted button and
 * send that choice to a connected controller. The three coloring methods and Cancel_Click keep a
 * single selection: the chosen button gets a green background with a light foreground, the others
 * grey with a dark foreground, and buttonName records which one is chosen. The mouse-enter and
 * mouse-leave handlers swap only the chosen button's foreground between light and dark by matching
 * brush strings, so hover state is read back from the current colors. Save_Click sends the name of
 * selectedButton, set by Reset_Click, only when the controller is connected and buttonName is not
 * empty.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using MessageBox = System.Windows.MessageBox;

namespace PritaFen.Screens.Controller
{
    public partial class ResetDiagnosticInformationScreen : Page
    {
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Last button that Reset_Click received; Save_Click sends its Name. Cancel_Click clears
        /// buttonName but leaves this field as it is.
        /// </summary>
        Button selectedButton = new Button();
        /// <summary>
        /// Name of the highlighted button, or empty when none is chosen; Save_Click and both hover
        /// handlers compare against it.
        /// </summary>
        string buttonName = string.Empty;

        public ResetDiagnosticInformationScreen()
        {
            try
            {
                // A failure while loading the XAML is logged and swallowed, so the page is still
                // constructed.
                InitializeComponent();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetDiagnosticInformationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        private void colorResetUpButton()
        {
            try
            {
                // Marks resetUp as chosen and paints it light-on-green (233,240,240 on 96,200,0),
                // which a SolidColorBrush prints as #FFE9F0F0 and #FF60C800, the strings the hover
                // handlers test for; the other two go dark-on-grey.
                buttonName = "resetUp";
                resetUp.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                resetUp.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                resetDown.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                resetDown.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                resetBoth.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                resetBoth.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorResetUpButton - ResetDiagnosticInformationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        private void colorResetDownButton()
        {
            try
            {
                // Same scheme as colorResetUpButton, with resetDown as the chosen button.
                buttonName = "resetDown";
                resetDown.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                resetDown.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                resetUp.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                resetUp.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                resetBoth.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                resetBoth.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorResetDownButton - ResetDiagnosticInformationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        private void colorResetBothButton()
        {
            try
            {
                // Same scheme as colorResetUpButton, with resetBoth as the chosen button.
                buttonName = "resetBoth";
                resetBoth.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                resetBoth.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                resetUp.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                resetUp.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                resetDown.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                resetDown.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorResetBothButton - ResetDiagnosticInformationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        private void Reset_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Button but = sender as Button;
                // Dispatches on the XAML name; a sender with any other name leaves the colors and
                // buttonName unchanged but still becomes selectedButton.
                if (but.Name == "resetUp")
                {
                    this.colorResetUpButton();
                }
                else if (but.Name == "resetDown")
                {
                    this.colorResetDownButton();
                }
                else if (but.Name == "resetBoth")
                {
                    this.colorResetBothButton();
                }
                this.selectedButton = but;
                // The pointer is over the button just clicked, so its freshly applied light
                // foreground is switched at once to dark (28,28,28, printed as #FF1C1C1C),
                // matching what ButtonMouseEnter would show; ButtonMouseLeave turns it light
                // again.
                if (but.Foreground.ToString() == "#FFE9F0F0" && but.Background.ToString() == "#FF60C800")
                {
                    but.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Reset_Click - ResetDiagnosticInformationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Clearing the name makes Save_Click refuse to send and stops the hover handlers
                // treating any button as chosen.
                this.buttonName = string.Empty;
                resetUp.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                resetUp.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                resetDown.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                resetDown.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                resetBoth.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                resetBoth.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ResetDiagnosticInformationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // A wait cursor and a disabled Save button cover the call to the controller; the
                // finally block restores both on every exit, including the early return and any
                // logged exception.
                Mouse.OverrideCursor = Cursors.Wait;
                this.Save.IsEnabled = false;
                if (PritaFen.Classes.ZoneController.ControllerConnected == true)
                {
                    // Checks buttonName rather than selectedButton, because selectedButton starts
                    // as an unnamed new Button and keeps its value after Cancel_Click.
                    if (this.buttonName == string.Empty)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Click on any button before saving it to the controller");
                        this.Save.IsEnabled = true;
                        Mouse.OverrideCursor = Cursors.Arrow;
                        return;
                    }
                    // Sends the chosen button's XAML name, for example "resetBoth", as the reset
                    // option.
                    MainWindow.diagInfo.ResetDiagnosticsInformation(this.selectedButton.Name);
                }
                else
                {
                    // Without a connection nothing is sent, whatever button is selected.
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ResetDiagnosticInformationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                this.Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button but = sender as Button;
                // Only the chosen button in its unhovered state (light on green) is changed; other
                // buttons keep their colors on enter.
                if (this.buttonName == but.Name && but.Foreground.ToString() == "#FFE9F0F0" && but.Background.ToString() == "#FF60C800")
                {
                    but.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - ResetDiagnosticInformationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Walks every button in buttonGrid, not only the sender, so leaving any button
                // resets the hover look of all of them.
                foreach (UIElement child in this.buttonGrid.Children)
                {
                    if (child is Button)
                    {
                        Button but = child as Button;
                        if (but.Name == this.buttonName)
                        {
                            // Restores the light foreground only when the chosen button still
                            // shows the hovered dark-on-green look; for example, after Reset_Click
                            // leaves it at #FF1C1C1C on #FF60C800, it becomes #FFE9F0F0 again.
                            if (but.Foreground.ToString() == "#FF1C1C1C" && but.Background.ToString() == "#FF60C800")
                            {
                                but.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            // Unchosen buttons are forced back to the dark foreground while their
                            // background stays as the coloring methods set it; with buttonName
                            // empty, every named button takes this branch.
                            but.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - ResetDiagnosticInformationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
