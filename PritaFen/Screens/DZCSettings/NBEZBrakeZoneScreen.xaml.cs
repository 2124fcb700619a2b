/*
 * Picks the NBEZ brake zone setting from a grid of buttons, where a button's position in
 * nbezBrakeZoneGrid.Children is the stored value. AssignValues and the click handler both paint
 * the chosen button green with light text and every other button grey with dark text. They record
 * the index in the static dzcNBEZBrakeZone and the button's name in buttonName. Save casts the
 * index to Classes.Enable_Type_e and stores it in the live configuration object, which is then
 * written to the zone, or in the offline object. The mouse enter and leave handlers find the
 * selected button by comparing brush colour strings and switch its text between dark and light.
 */
using System;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.DZCSettings
{
    /// <summary>
    /// Interaction logic for NBEZBrakeZoneScreen.xaml
    /// </summary>
    public partial class NBEZBrakeZoneScreen : Page
    {
        /// <summary>
        /// Static, so every instance of this page shares it; it holds the child index that Save
        /// writes. The constructor overwrites it through AssignValues unless reading the stored
        /// value throws first.
        /// </summary>
        static int dzcNBEZBrakeZone;
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Name of the highlighted button, matched by the hover handlers; it stays empty if no
        /// child index equals the loaded value.
        /// </summary>
        private string buttonName = string.Empty;

        public NBEZBrakeZoneScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;

                if (Classes.ZoneController.ControllerConnected)
                {
                    // The enum's numeric value, cast to byte, is the index of the child button to
                    // highlight.
                    AssignValues((byte)MainWindow.dualZoneController.Module_Configuration_Object.NBEZ_Brake_Zone);
                }
                else
                {
                    AssignValues((byte)MainWindow.dualZoneController.Offline_Module_Configuration_Object.NBEZ_Brake_Zone);
                }
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NBEZBrakeZoneScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// The parameter shadows the static field, hence the class-qualified assignment below. For
        /// example, a value of 1 with three buttons highlights the second. A value outside the
        /// child range leaves every button grey and buttonName unchanged.
        /// </summary>
        private void AssignValues(int dzcNBEZBrakeZone)
        {
            int i = 0;

            NBEZBrakeZoneScreen.dzcNBEZBrakeZone = dzcNBEZBrakeZone;

            // The explicit Button type in foreach casts each child, so a non-Button child throws
            // InvalidCastException, which the caller's catch logs.
            foreach (Button item in nbezBrakeZoneGrid.Children)
            {
                if (dzcNBEZBrakeZone == i)
                {
                    buttonName = item.Name;

                    // Light text #FFE9F0F0 on green #FF60C800 marks the selection; the hover
                    // handlers compare against these exact strings.
                    item.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    item.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    // Unselected look: #FF1C1C1C text on #FFDDDDDD background.
                    item.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    item.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }
                i++;
            }
        }

        /// <summary>
        /// A click changes the selection only in memory; nothing is stored until Save.
        /// </summary>
        private void NBEZBrakeZone_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                int i = 0;

                Button button = sender as Button;

                foreach (Button item in nbezBrakeZoneGrid.Children)
                {
                    if (button.Name == item.Name)
                    {
                        buttonName = button.Name;
                        dzcNBEZBrakeZone = i;
                        item.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        item.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        item.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        item.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                    i++;
                }

                // The loop has just painted the clicked button in the selected colours, so this
                // test is always true here and its text turns dark, the same look ButtonMouseEnter
                // gives while the pointer is over it.
                if (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NBEZBrakeZone_Click - NBEZBrakeZoneScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Cancel.IsEnabled = false;
                Mouse.OverrideCursor = Cursors.Wait;

                if (Classes.ZoneController.ControllerConnected)
                {
                    // Reloading the stored value throws away a clicked but unsaved selection.
                    AssignValues((byte)MainWindow.dualZoneController.Module_Configuration_Object.NBEZ_Brake_Zone);
                }
                else
                {
                    AssignValues((byte)MainWindow.dualZoneController.Offline_Module_Configuration_Object.NBEZ_Brake_Zone);
                }
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - NBEZBrakeZoneScreen", " ", ex.Message, DateTime.Now.ToString());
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

                if (Classes.ZoneController.ControllerConnected)
                {
                    // Both sides are compared as bytes; an equal value only shows a warning and
                    // nothing is written.
                    if ((byte)(MainWindow.dualZoneController.Module_Configuration_Object.NBEZ_Brake_Zone) != (byte)dzcNBEZBrakeZone)
                    {
                        // The live object is changed before the write, so a failed write leaves it
                        // wrong until the re-read below restores it from the zone.
                        MainWindow.dualZoneController.Module_Configuration_Object.NBEZ_Brake_Zone = (Classes.Enable_Type_e)dzcNBEZBrakeZone;

                        if (MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, 
                                                                                    ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId))
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                        }
                        else
                        {
                            System.Threading.Thread.Sleep(0);
                            MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, 
                                                                                     ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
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
                    // Offline, the value is stored without comparing, so success shows even when
                    // nothing changed.
                    MainWindow.dualZoneController.Offline_Module_Configuration_Object.NBEZ_Brake_Zone = (Classes.Enable_Type_e)dzcNBEZBrakeZone;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }             

                // Runs after both the connected and offline branches unless an exception occurs.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - NBEZBrakeZoneScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button button = sender as Button;
                // Only the selected button, still showing light text on green, gets dark text
                // while hovered; other buttons are left alone.
                if (buttonName == button.Name && button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                {
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - NBEZBrakeZoneScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Every child is checked whichever button the pointer left, and non-Button
                // children are skipped here.
                foreach (var item in nbezBrakeZoneGrid.Children)
                {
                    if (item is Button)
                    {
                        Button sectionButton = item as Button;

                        if (sectionButton.Name == buttonName)
                        {
                            // Dark text on green means the selected button is in its hover look,
                            // so its light text is restored.
                            if (sectionButton.Foreground.ToString() == "#FF1C1C1C" && sectionButton.Background.ToString() == "#FF60C800")
                            {
                                sectionButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            // Each unselected button is reset to dark text, with its grey
                            // background left as it is.
                            sectionButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
               MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - NBEZBrakeZoneScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
