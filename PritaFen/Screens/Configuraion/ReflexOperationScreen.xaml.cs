/*
 * A WPF page for choosing one of three Smart_PR_Mode values and saving it. The constructor and
 * Cancel read the current mode into the static reflexOperation field. They read it from the live
 * controller's parameter object when ZoneController.ControllerConnected is true, and from the
 * offline copy otherwise. The three mode buttons only change that pending value and recolour the
 * buttons. Save is the only step that writes it back. The button brushes double as selection
 * state: colorButtons records the selected button's name, and the mouse handlers compare brush
 * strings to decide which foreground to restore.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using PritaFen.Classes;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for ReflexOperationScreen.xaml
    /// </summary>
    public partial class ReflexOperationScreen : Page
    {
        #region CONSTRUCTORS

        public ReflexOperationScreen()
        {
            // The wait cursor is set only after InitializeComponent and is always restored in
            // finally, even if reading the mode throws.
            try
            {
                
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    // reflexOperation is static, so every instance of this page shares it; each
                    // construction overwrites it with the stored mode, discarding any unsaved
                    // choice from a previous visit.
                    reflexOperation = (int)MainWindow.dualZoneController.Module_Parameter_Object.Smart_PR_Mode;
                }
                else
                {
                    reflexOperation = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Smart_PR_Mode;
                }
                // higlightSelectedButton switches on the field, not its argument, so this works
                // only because the same value is passed.
                higlightSelectedButton(reflexOperation);
            }
            catch (Exception ex)
            {
                // Exceptions are logged with the method name as context and not rethrown, so the
                // page still loads with whatever highlighting was applied.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReflexOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        #endregion

        #region VARIABLE DECLARATIONS

        /// <summary>
        /// The as cast yields null if the application's main window is not a MainWindow; it is used
        /// only for the frame refresh after saving.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        //REFLEX OPERATION VAL 
        static int reflexOperation = 0;
        /// <summary>
        /// Holds the name of the button colorButtons last highlighted; the hover handlers use it to
        /// tell the selected button from the others.
        /// </summary>
        private string buttonName = string.Empty;
        #endregion

        #region EVENT HANDLERS

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Cancel is disabled while the stored value is reloaded and is re-enabled in
                // finally, whatever the outcome.
                Cancel.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    reflexOperation = (int)MainWindow.dualZoneController.Module_Parameter_Object.Smart_PR_Mode;
                }
                else
                {
                    reflexOperation = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Smart_PR_Mode;
                }

                higlightSelectedButton(reflexOperation);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ReflexOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    // The write is attempted only when the pending value differs from the
                    // controller's cached value; an equal value produces a warning and no device
                    // traffic.
                    if (reflexOperation != (int)MainWindow.dualZoneController.Module_Parameter_Object.Smart_PR_Mode)
                    {
                        // The cached parameter object is changed before the write, so it briefly
                        // holds the new mode even if the write then fails.
                        MainWindow.dualZoneController.Module_Parameter_Object.Smart_PR_Mode = (Smart_PR_Type_e)reflexOperation;
                        if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                        }
                        else
                        {
                            System.Threading.Thread.Sleep(0);
                            // After a failed write, the parameters are read back from the zone
                            // into the same object, replacing the unsaved mode assigned above with
                            // what the device actually holds.
                            MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                            MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                        }
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                    }
                }
                else
                {
                    // Offline, the value is stored only in the offline parameter object; nothing
                    // is sent to a device.
                    MainWindow.dualZoneController.Offline_Module_Parameter_Object.Smart_PR_Mode = (Smart_PR_Type_e)reflexOperation;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }
                // The refresh runs on every path that reaches here, including the "already saved"
                // warning.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ReflexOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        private void G3Compatible_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                colorButtons(sender as Button);
                Button settingsButton = sender as Button;
                // colorButtons has just made this button light text on green (233,240,240 is
                // "#FFE9F0F0" and 96,200,0 is "#FF60C800"). The pointer is over it, so the text is
                // switched to dark 28,28,28, matching the look ButtonMouseEnter gives the selected
                // button.
                if (settingsButton.Foreground.ToString() == "#FFE9F0F0" && settingsButton.Background.ToString() == "#FF60C800")
                {
                    settingsButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
                // Only the pending value changes here; the controller keeps its mode until Save is
                // clicked.
                reflexOperation = (int)Smart_PR_Type_e.PR_Type_G3;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "G3Compatible_Click - ReflexOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void G4Signal_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                colorButtons(sender as Button);
                Button settingsButton = sender as Button;
                if (settingsButton.Foreground.ToString() == "#FFE9F0F0" && settingsButton.Background.ToString() == "#FF60C800")
                {
                    settingsButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
                // Same pattern as the G3 handler, selecting PR_Type_G4.
                reflexOperation = (int)Smart_PR_Type_e.PR_Type_G4;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "G4Signal_Click - ReflexOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        private void G4Alignment_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                colorButtons(sender as Button);
                Button settingsButton = sender as Button;
                if (settingsButton.Foreground.ToString() == "#FFE9F0F0" && settingsButton.Background.ToString() == "#FF60C800")
                {
                    settingsButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
                // Same pattern, selecting PR_Type_Align.
                reflexOperation = (int)Smart_PR_Type_e.PR_Type_Align;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "G4Alignment_Click - ReflexOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        #endregion

        #region FUCTIONS

        //higlight selected button
        private void higlightSelectedButton(int higlightValue)
        {
            // Each known mode maps to one named button. An unrecognised value falls to default,
            // which greys every button and leaves buttonName unchanged.
            switch (reflexOperation)
            {
                case (int)Smart_PR_Type_e.PR_Type_G3:
                    colorButtons(g3CompatibleBtn); break;
                case (int)Smart_PR_Type_e.PR_Type_G4:
                    colorButtons(g4SignalBtn); break;
                case (int)Smart_PR_Type_e.PR_Type_Align:
                    colorButtons(g4AlignmentBtn); break;
                default:
                    colorButtons(null); break;
            }


        }

        // to change the foreground and background of the buttons
        private void colorButtons(Button btn)
        {
            try
            {
                // Only direct children of reflexBtnGrid are scanned; buttons nested inside other
                // panels are not recoloured.
                foreach (var control in reflexBtnGrid.Children)
                {
                    // An exact type comparison, so a subclass of Button would be skipped here,
                    // unlike the is check in ButtonMouseLeave.
                    if (control.GetType() == typeof(Button))
                    {
                        Button button = control as Button;
                        // Buttons are matched by Name; a null btn makes every button grey with
                        // dark text.
                        if (btn == null || button.Name != btn.Name)
                        {
                            button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                            button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                        }

                        else
                        {
                            // Records the selection so the mouse handlers can later find the green
                            // button.
                            buttonName = btn.Name;
                            btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            btn.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorButtons - ReflexOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button btn = sender as Button;
                // Only the selected button reacts on entry; grey buttons keep their colours.
                if (buttonName == btn.Name)
                {
                    // The foreground is darkened only while the button still has the exact
                    // light-on-green brushes set by colorButtons.
                    if (btn.Foreground.ToString() == "#FFE9F0F0" && btn.Background.ToString() == "#FF60C800")
                    {
                        btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - ReflexOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }


        }
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // On leaving, every button is revisited: the selected one gets its light text
                // back, and all others get dark text. Backgrounds are never changed here.
                foreach (var control in reflexBtnGrid.Children)
                {
                    if (control is Button)
                    {
                        Button button = control as Button;
                        if (button.Name == buttonName)
                        {
                            // "#FF1C1C1C" is the dark 28,28,28 text set on hover; the light text
                            // is restored only when the background is still green.
                            if (button.Foreground.ToString() == "#FF1C1C1C" && button.Background.ToString() == "#FF60C800")
                            {
                                button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - ReflexOperationScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion

    }
}
