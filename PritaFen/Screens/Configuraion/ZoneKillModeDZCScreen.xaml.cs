/*
 * Lets the user choose a zone kill mode from the buttons in buttonGrid, where a button's
 * zero-based position among the grid's children is the numeric Zone_Kill_Type_e value. The current
 * mode comes from the live parameter object when ZoneController.ControllerConnected is true, or
 * from the offline object otherwise, both on load and on Cancel. Clicks change only the static
 * pending value and the button colours, and Save writes the value. When the saved mode is
 * Standard_Mode, Save also sets the zone kill signal source to eCSS_SCS_ZONE_KILL with Normal
 * polarity in the matching configuration object. The hover handlers use buttonName and the brush
 * colour strings to swap the selected button's text colour.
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
    /// Interaction logic for ZoneKillModeDZCScreen.xaml
    /// </summary>
    public partial class ZoneKillModeDZCScreen : Page
    {
        /// <summary>
        /// Static, so the pending selection is shared by all instances of this page and survives
        /// leaving it until it is next overwritten.
        /// </summary>
        private static int dzcZoneKillMode;
        /// <summary>
        /// Used only to refresh UserControlFrame at the end of a save.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Name of the highlighted button, read by the hover handlers; it stays empty until a
        /// button matches.
        /// </summary>
        private string buttonName = string.Empty;

        public ZoneKillModeDZCScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;
                // Selects between the live and offline parameter sets; the same choice is repeated
                // in Cancel_Click and Save_Click.
                if (ZoneController.ControllerConnected)
                {
                    dzcZoneKillMode = (int)MainWindow.dualZoneController.Module_Parameter_Object.Zone_Kill_Mode;
                }
                else
                {
                    dzcZoneKillMode = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Kill_Mode;
                }
                AssignValues(dzcZoneKillMode);
            }
            catch (Exception ex)
            {
                // Logged without rethrowing, so a read failure still leaves the page usable.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneKillModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Highlights the child whose index equals the mode value. For example, mode 1 turns the
        /// second button green with light text and every other button grey with dark text. An
        /// out-of-range mode highlights nothing and leaves buttonName unchanged. Every child is
        /// cast to Button, so a non-Button child throws.
        /// </summary>
        private void AssignValues(int dzcZoneKillMode)
        {
            int index = 0;
            foreach (Button button in buttonGrid.Children)
            {
                if (dzcZoneKillMode == index)
                {
                    buttonName = button.Name;
                    // These colours are matched later as the strings "#FFE9F0F0" and "#FF60C800",
                    // so changing them means changing the hover checks as well.
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }
                index++;
            }
        }

        /// <summary>
        /// The index of the clicked button, matched by Name, becomes the pending zone kill mode.
        /// </summary>
        private void ZoneKillMode_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                int index = 0;
                Button selectedButton = sender as Button;
                foreach (Button button in buttonGrid.Children)
                {
                    if (selectedButton.Name == button.Name)
                    {
                        buttonName = selectedButton.Name;
                        dzcZoneKillMode = index;
                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                    index++;
                }
                // The clicked button was just given light text on green, so this turns its text
                // dark, the same look ButtonMouseEnter gives the selected button under the
                // pointer.
                if (selectedButton.Foreground.ToString() == "#FFE9F0F0" && selectedButton.Background.ToString() == "#FF60C800")
                {
                    selectedButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ZoneKillMode_Click - ZoneKillModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }

        }

        /// <summary>
        /// Reverts the pending choice to the stored value without contacting the controller.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    dzcZoneKillMode = (int)MainWindow.dualZoneController.Module_Parameter_Object.Zone_Kill_Mode;
                }
                else
                {
                    dzcZoneKillMode = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Kill_Mode;
                }
                AssignValues(dzcZoneKillMode);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ZoneKillModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                save.IsEnabled = false;
                // Connected path: the value is written to the zone only when it differs from the
                // stored one.
                if (ZoneController.ControllerConnected)
                {
                    if ((int)MainWindow.dualZoneController.Module_Parameter_Object.Zone_Kill_Mode != dzcZoneKillMode)
                    {
                        // Assigned into the live object first, because that object is what
                        // WriteParametersToZone sends.
                        MainWindow.dualZoneController.Module_Parameter_Object.Zone_Kill_Mode = (Zone_Kill_Type_e)dzcZoneKillMode;
                        if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                        ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                        {
                            // Standard_Mode requires the zone kill control source to be
                            // eCSS_SCS_ZONE_KILL. If it is not, the source and a Normal polarity
                            // are set, and the configuration is written as a second transfer after
                            // the parameter write has succeeded.
                            if (MainWindow.dualZoneController.Module_Parameter_Object.Zone_Kill_Mode == Zone_Kill_Type_e.Standard_Mode
                            && MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Source != Control_Signal_Source_e.eCSS_SCS_ZONE_KILL)
                            {
                                MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Source = Control_Signal_Source_e.eCSS_SCS_ZONE_KILL;
                                MainWindow.dualZoneController.Module_Configuration_Object.ZCS_Zone_Kill_Polarity = Inverted_Type_e.Normal;
                                System.Threading.Thread.Sleep(0);
                                // The success message below does not depend on this call's return
                                // value.
                                MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                                ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                            }
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                        }
                        else
                        {
                            // Thread.Sleep(0) yields the rest of the current time slice before the
                            // read-back.
                            System.Threading.Thread.Sleep(0);
                            // The read-back replaces the value assigned at the start of the save
                            // with the device's stored one, so memory matches the zone after a
                            // failed write.
                            MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                            ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                            MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                        }
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved");
                    }
                }
                else
                {
                    // Offline saves skip the equality check and always report success.
                    MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Kill_Mode = (Zone_Kill_Type_e)dzcZoneKillMode;
                    // Applies the same Standard_Mode rule to the offline configuration object, so
                    // offline settings stay consistent with what a connected save would write.
                    if (MainWindow.dualZoneController.Offline_Module_Parameter_Object.Zone_Kill_Mode == Zone_Kill_Type_e.Standard_Mode
                        && MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Kill_Source != Control_Signal_Source_e.eCSS_SCS_ZONE_KILL)
                    {
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Kill_Source = Control_Signal_Source_e.eCSS_SCS_ZONE_KILL;
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.ZCS_Zone_Kill_Polarity = Inverted_Type_e.Normal;
                    }
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
                }
                // Executed for both paths unless an exception was thrown above.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ZoneKillModeScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Darkens the text only of the selected button, and only while it shows light text on
        /// green.
        /// </summary>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button button = sender as Button;
                // SolidColorBrush.ToString yields #AARRGGBB, so (255,233,240,240) reads as
                // "#FFE9F0F0" and (255,96,200,0) as "#FF60C800".
                if (buttonName == button.Name && button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - SWDParameterProtectScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Resets every button in the grid, not only the sender. The selected one regains light
        /// text if it shows dark text on green, and all others get dark text. Non-Button children
        /// are skipped, unlike in AssignValues.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach (var item in buttonGrid.Children)
                {
                    if (item is Button)
                    {
                        Button button = item as Button;
                        if (button.Name == buttonName)
                        {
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
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - SWDParameterProtectScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
