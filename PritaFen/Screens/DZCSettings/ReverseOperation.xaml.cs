/*
 * Lets the user pick the Reverse_Operation parameter of the dual zone controller from a row of
 * buttons in buttonGrid, where a button's position among the grid's children is the stored value.
 * The selection lives in the static dzcReverseOperation field: the constructor and Cancel_Click
 * load it from the online or offline parameter object, ReverseOperation_Click changes it, and
 * Save_Click writes it back. AssignValues and the click handler paint the chosen button green with
 * light text and the rest grey with dark text. ButtonMouseEnter and ButtonMouseLeave darken and
 * restore the chosen button's text on hover, recognising those colours from their brush strings,
 * with buttonName naming the chosen button.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using PritaFen.Classes;

namespace PritaFen.Screens.DZCSettings
{
    /// <summary>
    /// Interaction logic for ReverseOperationScreen.xaml
    /// </summary>
    public partial class ReverseOperationScreen : Page
    {
        /// <summary>
        /// Static, so the value is shared by every instance of this page and kept between visits;
        /// the constructor overwrites it before anything is shown.
        /// </summary>
        private static int dzcReverseOperation;
        /// <summary>
        /// Name of the highlighted button; while it matches no button, ButtonMouseEnter changes
        /// nothing and ButtonMouseLeave darkens every button's text.
        /// </summary>
        private string buttonName = string.Empty;
        /// <summary>
        /// Used only by Save_Click to refresh UserControlFrame.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public ReverseOperationScreen()
        {
            try
            {
                //Initialize the component
                this.InitializeComponent();

                //Start spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                //Check if the zone controller is connected
                if (ZoneController.ControllerConnected)
                {
                    // The enum is cast to byte and kept as an int position, so a stored value of 1
                    // selects the second child of buttonGrid.
                    dzcReverseOperation = (byte)MainWindow.dualZoneController.Module_Parameter_Object.Reverse_Operation;
                }
                else
                {
                    dzcReverseOperation = (byte)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Reverse_Operation;
                }

                //Assign the values to the screen
                AssignValues(dzcReverseOperation);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReverseOperationScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                //Stop spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Method to assign default values to the current screen
        /// </summary>
        /// <param name="dzcSWDParameterProtect"></param>
        private void AssignValues(object dzcSWDParameterProtect)
        {
            // Walks buttonGrid.Children in order, counting from 0, and highlights the child whose
            // position equals the field dzcReverseOperation rather than the argument. Every child
            // is cast to Button and dereferenced, so a non-Button child makes the call throw and
            // the caller logs it. A value past the last child highlights nothing and leaves
            // buttonName as it was.
            int index = 0;
            foreach (var buttonElement in buttonGrid.Children)
            {
                //Get the dzc parameter value
                if (dzcReverseOperation == index)
                {
                    //Get button name
                    buttonName = (buttonElement as Button).Name;

                    (buttonElement as Button).Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    (buttonElement as Button).Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    (buttonElement as Button).Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    (buttonElement as Button).Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }
                index++;
            }
        }

        /// <summary>
        /// Event to handle the reverse operation option
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ReverseOperation_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The counter tracks each child's position so the clicked button's position
                // becomes the new dzcReverseOperation; nothing is saved until Save_Click.
                int index = 0;
                Button currentButton = sender as Button;
                //Enable current button
                foreach (var buttonElement in buttonGrid.Children)
                {
                    // Buttons are matched by Name, so each button in the grid needs a distinct
                    // name.
                    if (currentButton.Name == (buttonElement as Button).Name)
                    {
                        //Get button name
                        buttonName = currentButton.Name;

                        dzcReverseOperation = index;
                        (buttonElement as Button).Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        (buttonElement as Button).Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        (buttonElement as Button).Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        (buttonElement as Button).Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                    index++;
                }

                //Check if current button is clicked.
                if (currentButton.Foreground.ToString() == "#FFE9F0F0" && currentButton.Background.ToString() == "#FF60C800")
                {
                    // The loop has just painted the clicked button with the selected colours, so
                    // this check holds and its text is darkened, the same look ButtonMouseEnter
                    // gives while the pointer stays over it.
                    currentButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReverseOperation_Click - ReverseOperationScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Handles the Cancel button click event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            // Cancel reloads the stored value into the field and repaints the buttons, discarding
            // an unsaved click.
            try
            {
                //Disable the button
                Cancel.IsEnabled = false;

                //Start spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                //Check if the zone controller is connected
                if (ZoneController.ControllerConnected)
                {
                    dzcReverseOperation = (byte)MainWindow.dualZoneController.Module_Parameter_Object.Reverse_Operation;
                }
                else
                {
                    dzcReverseOperation = (byte)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Reverse_Operation;
                }

                //Assign the values to the screen
                AssignValues(dzcReverseOperation);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ReverseOperationScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                //Enable the button
                Cancel.IsEnabled = true;

                //Stop spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Handles the Save button click event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            // Online, the value is written to the zone only when it differs from the stored
            // parameter; otherwise a warning toast is shown and nothing is sent.
            try
            {
                //Start spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                //Disable button
                Save.IsEnabled = false;

                //Check if the zone controller is connected
                if (ZoneController.ControllerConnected)
                {
                    //Check if we need to save the selected value
                    if ((byte)MainWindow.dualZoneController.Module_Parameter_Object.Reverse_Operation != (byte)dzcReverseOperation)
                    {
                        //Save given selected value
                        MainWindow.dualZoneController.Module_Parameter_Object.Reverse_Operation = (Enable_Type_e)(byte)dzcReverseOperation;

                        //Write the configurations to the zone and show save success/failure notification
                        if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                        }
                        else
                        {
                            //Wait for some time for the hardware to re-configure the settings
                            System.Threading.Thread.Sleep(0);

                            //Read the updated configurations from the zone
                            MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                            // After a failed write, the parameters are read from the zone into the
                            // same object by ref, so the read can replace the Reverse_Operation
                            // value assigned above.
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
                    // Offline, the value is stored without comparison or device write; after
                    // either branch, the frame hosting this page is refreshed, including after a
                    // failed write or the already-saved warning.
                    MainWindow.dualZoneController.Offline_Module_Parameter_Object.Reverse_Operation = (Enable_Type_e)(byte)dzcReverseOperation;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }

                // Reload the current screen to reflect the toggle button changes.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                // An exception here skips the frame refresh, while finally still re-enables Save
                // and resets the cursor.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ReverseOperationScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                //Enable button
                Save.IsEnabled = true;

                //Stop spinner
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Mouse enter event for the current button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button currentButton = sender as Button;

                // Only the chosen button reacts, and only while it still shows the selected
                // colours, so its text turns dark on hover; every other button is left unchanged.
                if (buttonName == currentButton.Name && currentButton.Foreground.ToString() == "#FFE9F0F0" && currentButton.Background.ToString() == "#FF60C800")
                {
                    currentButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - SWDParameterProtectScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Mouse leave event for the current button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // On leave, every Button child is reset, whichever button the pointer left: the
                // chosen one gets its light text back if it was darkened on the green background,
                // and all others get dark text. The is check skips children that are not buttons.
                foreach (var buttonElement in buttonGrid.Children)
                {
                    if (buttonElement is Button)
                    {
                        Button currentButton = buttonElement as Button;
                        if (currentButton.Name == buttonName)
                        {
                            if (currentButton.Foreground.ToString() == "#FF1C1C1C" && currentButton.Background.ToString() == "#FF60C800")
                            {
                                currentButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            currentButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - SWDParameterProtectScreen", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }
    }
}
