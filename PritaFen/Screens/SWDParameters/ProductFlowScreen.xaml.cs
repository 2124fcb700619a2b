/*
 * Lets the user pick one of the buttons in productFlowGrid as the product flow and store that
 * choice in the dual zone controller's module configuration, or in its offline copy when no
 * controller is connected. The constructor loads the stored value into the shared dzcProductFlow
 * field and AssignValues paints the matching button. ProductFlow_Click changes only that field and
 * the colours, Save_Click writes it out, and Cancel_Click reloads it. While SWD Parameter Protect
 * is on, selecting and saving are refused with a warning. The two mouse handlers swap the selected
 * button's text colour on hover, keyed by buttonName and the current brush colours.
 */
using PritaFen.Classes;

using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.SWDParameters
{
    public partial class ProductFlowScreen : Page
    {
        /// <summary>
        /// Main window instance, used only to refresh its frame after a save.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Pending product-flow value, held as a button index. Being static, it is shared by every
        /// instance of this page and is overwritten by each constructor and by Cancel_Click.
        /// </summary>
        static int dzcProductFlow = 0;
        /// <summary>
        /// Set only in the constructor; when true, ProductFlow_Click and Save_Click do nothing but
        /// show the protect warning.
        /// </summary>
        bool isParameterProtect = false;
        /// <summary>
        /// Name of the button currently painted as selected; the hover handlers compare against it
        /// to decide which button keeps the selected colours.
        /// </summary>
        string buttonName = string.Empty;

        public ProductFlowScreen()
        {
            try
            {
                InitializeComponent();

                // Wait cursor while the configuration is read; the finally block restores the
                // arrow even when an exception is logged.
                Mouse.OverrideCursor = Cursors.Wait;

                if (ZoneController.ControllerConnected)
                {
                    // The enum's numeric value is used directly as the index of the button to
                    // highlight, so the grid's child order must follow the enum's order.
                    dzcProductFlow = (int)MainWindow.dualZoneController.Module_Configuration_Object.Product_Flow;

                    // When connected, protection blocks editing only on non-base controllers; a
                    // base controller stays editable even with the flag Enabled.
                    if (MainWindow.dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled && !MainWindow.isBaseController)
                    {
                        isParameterProtect = true;
                    }
                }
                else
                {
                    // Offline, the value comes from the offline configuration copy, and the
                    // protect flag is honoured without any base-controller check.
                    dzcProductFlow = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Product_Flow;

                    if (MainWindow.dualZoneController.Offline_Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled)
                    {
                        isParameterProtect = true;
                    }
                }

                AssignValues(dzcProductFlow);

                if (isParameterProtect)
                {
                    // Warns on opening; the buttons remain clickable, but their handlers refuse
                    // changes and repeat this warning.
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
                }
            }
            catch (Exception ex)
            {
                // A failure while loading is logged with the model number, class name and message,
                // and the page keeps whatever state it had reached.
                MainWindow.logFile.AddToXMLIfException(
                    MainWindow.modelNum,
                    System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                    " ",
                    ex.Message,
                    DateTime.Now.ToString()
                    );
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Assign values to the product flow controls
        /// </summary>
        /// <param name="productFlow"></param>
        void AssignValues(int productFlow)
        {
            int rowCount = 0;

            // Casts each grid child to Button in order, so the grid must hold only buttons. The
            // child whose position equals productFlow is selected. For example, productFlow 1
            // paints the second child light-on-green and the rest dark-on-gray. A value with no
            // matching position leaves every button unselected and buttonName unchanged.
            foreach (Button button in productFlowGrid.Children)
            {
                if (productFlow == rowCount)
                {
                    buttonName = button.Name;

                    // Selected style is #FFE9F0F0 text on #FF60C800; the hover handlers detect
                    // selection by comparing these exact brush strings.
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                }
                else
                {
                    // Unselected style is #FF1C1C1C text on #FFDDDDDD.
                    button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                }

                rowCount++;
            }
        }

        /// <summary>
        /// Product flow click event handler -> Select the product flow
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void ProductFlow_Click(object sender, RoutedEventArgs e)
        {
            // Only the pending field and the colours change here; nothing reaches the controller
            // until Save_Click.
            if (!isParameterProtect)
            {
                int cnt = 0;
                // Buttons are matched by Name, so each name in the grid must be unique for a
                // single button to be selected.
                Button selected_button = sender as Button;

                foreach (Button button in this.productFlowGrid.Children)
                {
                    if (selected_button.Name == button.Name)
                    {
                        buttonName = selected_button.Name;

                        // Positions collapse to two values: the first button gives 0 and any later
                        // one gives 1. For example, a third button (cnt 2) would also give 1.
                        if (cnt == 0)
                        {
                            dzcProductFlow = 0;
                        }
                        else
                        {
                            dzcProductFlow = 1;
                        }

                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    }
                    else
                    {
                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        button.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
                    }
                    cnt++;
                }

                // The clicked button is under the pointer, so its text is switched straight to the
                // dark hover colour, as ButtonMouseEnter would do; ButtonMouseLeave later restores
                // the light text.
                if (selected_button.Foreground.ToString() == "#FFE9F0F0" && selected_button.Background.ToString() == "#FF60C800")
                {
                    selected_button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }

        /// <summary>
        /// Cancel button event handler
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;

                // Disabled during the reload so a second click cannot start another pass; it is
                // re-enabled in finally.
                Cancel.IsEnabled = false;

                // Discards the unsaved choice by reloading the stored value from the same source
                // the constructor used.
                if (ZoneController.ControllerConnected)
                {
                    dzcProductFlow = (int)MainWindow.dualZoneController.Module_Configuration_Object.Product_Flow;
                }
                else
                {
                    dzcProductFlow = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Product_Flow;
                }

                AssignValues(dzcProductFlow);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(
                    MainWindow.modelNum,
                    System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                    " ",
                    ex.Message,
                    DateTime.Now.ToString()
                    );
            }
            finally
            {
                Cancel.IsEnabled = true;

                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Save button event handler
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Save_Click(object sender, RoutedEventArgs e)
        {
            if (!isParameterProtect)
            {
                try
                {
                    Mouse.OverrideCursor = Cursors.Wait;

                    Save.IsEnabled = false;

                    if (ZoneController.ControllerConnected)
                    {
                        // Writes only when the pending value differs from the cached controller
                        // value; an equal value just raises a warning. For example, cached 1 and
                        // pending 0 lead to a write.
                        if (MainWindow.dualZoneController.Module_Configuration_Object.Product_Flow != (Inverted_Type_e)dzcProductFlow)
                        {
                            // The cached object is updated first and passed by ref, so the write
                            // sends the whole configuration with the new flow in it.
                            MainWindow.dualZoneController.Module_Configuration_Object.Product_Flow = (Inverted_Type_e)dzcProductFlow;

                            if (MainWindow.dualZoneController.WriteConfigurationsToZone(
                                    MainWindow.channel,
                                    MainWindow.systemMap.ConnectedZoneAddress,
                                    ref MainWindow.dualZoneController.Module_Configuration_Object,
                                    MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // After a failed write, the cached object still holds the unsaved
                                // value, so it is read back from the zone to match the device
                                // before the error is shown.
                                MainWindow.dualZoneController.ReadConfigurationsFromZone(
                                                                MainWindow.channel,
                                                                MainWindow.systemMap.ConnectedZoneAddress,
                                                                ref MainWindow.dualZoneController.Module_Configuration_Object,
                                                                MainWindow.systemMap.ConnectedDZCId);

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
                        // Offline saves always report success: the value goes into the offline
                        // copy with no comparison.
                        MainWindow.dualZoneController.Offline_Module_Configuration_Object.Product_Flow = (Inverted_Type_e)dzcProductFlow;

                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }

                    // Runs after the connected and offline paths alike, including the failed and
                    // already-saved cases.
                    mainWindow.UserControlFrame.Refresh();
                }
                catch (Exception ex)
                {
                    MainWindow.logFile.AddToXMLIfException(
                        MainWindow.modelNum,
                        "Save_Click - " + System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                        " ",
                        ex.Message,
                        DateTime.Now.ToString()
                        );
                }
                finally
                {
                    Save.IsEnabled = true;

                    Mouse.OverrideCursor = Cursors.Arrow;
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("SWD Parameter Protect should be disabled to enable this feature");
            }
        }

        /// <summary>
        /// Mouse enter event -> Change the foreground to selected color for menu item
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                // Only the button named in buttonName reacts, and only while it shows the selected
                // colours; its text turns dark to mark the hover.
                Button button_menu = sender as Button;

                if (buttonName == button_menu.Name)
                {
                    if ((button_menu.Foreground.ToString() == "#FFE9F0F0") && (button_menu.Background.ToString() == "#FF60C800"))//Selected
                    {
                        button_menu.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(
                    MainWindow.modelNum,
                    "ButtonMouseEnter - " + System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                    " ",
                    ex.Message,
                    DateTime.Now.ToString()
                    );
            }
        }

        /// <summary>
        /// Mouse leave event -> Change the foreground to default color for menu item
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Repaints every button, not just the sender. Unselected buttons get dark text,
                // and the selected one gets its light text back if hover had darkened it.
                foreach (var child in productFlowGrid.Children)
                {
                    if (child is Button)
                    {
                        Button button_menu = child as Button;

                        if (button_menu.Name != buttonName)
                        {
                            button_menu.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                        else
                        {
                            if ((button_menu.Foreground.ToString() == "#FF1C1C1C") && (button_menu.Background.ToString() == "#FF60C800"))//Selected row
                            {
                                button_menu.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(
                    MainWindow.modelNum,
                    "ButtonMouseLeave - " + System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                    " ",
                    ex.Message,
                    DateTime.Now.ToString()
                    );
            }
        }
    }
}
