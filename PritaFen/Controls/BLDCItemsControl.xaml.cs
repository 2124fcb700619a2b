/*
 * Shows a read-only summary of a BLDC motor profile beside a navigation pane whose buttons load
 * settings pages into a frame. The constructor fills the labels from the live profile when a
 * controller is connected and from the offline profile otherwise. It then reopens the page for the
 * button named in the shared MainWindow.Selected_Button. Clicks go through Configuration_Click to
 * NavPanelColor, which recolors the pane, stores the new selection and swaps the page. On the
 * monitoring page the settings column shrinks to a 35-pixel strip that PreviewMouseMove widens or
 * narrows as the pointer moves.
 */
using PritaFen.Classes;
using PritaFen.Classes.BLDCModels;
using PritaFen.Screens.BLDCSettings;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using static PritaFen.MainWindow;

namespace PritaFen.Controls
{
    /// <summary>
    /// Interaction logic for BLDCItemsControl.xaml
    /// </summary>
    public partial class BLDCItemsControl : UserControl
    {
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Page URIs are this prefix plus the button Name plus "Screen.xaml", so each nav button's
        /// Name must match a page file in this folder.
        /// </summary>
        string baseUri = "/PritaFen;component/Screens/BLDCSettings/";
        public BLDCItemsControl()
        {
            InitializeComponent();
            if (ZoneController.ControllerConnected)
            {
                LoadVariables(bldcController.BLDC_Profile_Object);
            }
            else
            {
                LoadVariables(bldcController.Offline_BLDC_Profile_Object);
            }
            // Reopens the selection kept in the static Selected_Button, so a new instance returns
            // to the last page. The loop stops at the first match; with no match, no button is
            // highlighted and no page is loaded.
            foreach (var child in NavigationPaneGrid.Children)
            {
                var btn = child as Button;

                if (btn != null && btn.Name == MainWindow.Selected_Button)
                {

                    btn.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    pageFrame.Source = new Uri(baseUri + btn.Name + "Screen.xaml", UriKind.RelativeOrAbsolute);
                    if (ZoneController.ControllerConnected)
                    {
                        mainWindow.comboBoxMain.Visibility = Visibility.Visible;
                    }
                    break;

                }
            }
            // The column width is set even when no button matched, so the monitoring page starts
            // as a 35-pixel strip that the mouse-move handler can reopen.
            if (MainWindow.Selected_Button == "BLDCMonitoring")
            {
                screenGrid.Width = new GridLength(35, GridUnitType.Pixel);

            }
            else
                screenGrid.Width = new GridLength(400, GridUnitType.Pixel);

        }
        /// <summary>
        /// Loads the variables using the configuration object.
        /// </summary>
        /// <param name="paramObj">The object.</param>
        void LoadVariables(EZPlus_BLDC_Profile_Object paramObj)
        {
            lblMotorModel.Content = configVal.GetMotorModelString(paramObj.Motor_Model_ID);
            // Current is stored in tenths of an amp, so 25 displays as "2.5A"; zero is shown as
            // "1.2A" rather than "0.0A".
            lblMotorSupplyCurrent.Content = paramObj.Max_Motor_Current== 0? "1.2A":((double)paramObj.Max_Motor_Current/10d).ToString("N1")+ "A";
            lblMotorRotation.Content = configVal.GetForwardRotationString(paramObj.Motor_Forward_Rotation);
            // Speed is the set point times ratios[spool] / sleeveDiameter_V1[roller] *
            // sleeveDiameter_V2[roller], rounded. For example, set point 100 with spool 0 and
            // roller 0 gives 100 * (1.713 / 1.707) * 0.497 ≈ 49.87, shown as "50 FPM".
            double[] ratios = { 1.713, 2.5, 2.813, 4 };
            double[] sleeveDiameter_V1 = { 1.707, 1.513, 1.707 };
            double[] sleeveDiameter_V2 = { .497, 0.497, 0.563 };
            // Conveyor_Spool_Type must index 0-3 and Roller_Diameter 0-2. A value outside those
            // ranges throws IndexOutOfRangeException, which the constructor does not catch.
            lblMotorSpeedSet.Content = ((int)Math.Round((double)paramObj.Speed_Set_Point * ((ratios[(int)paramObj.Conveyor_Spool_Type] / sleeveDiameter_V1[(int)paramObj.Roller_Diameter]) * sleeveDiameter_V2[(int)paramObj.Roller_Diameter]))).ToString() + " FPM";
            lblPointTolerance.Content = configVal.GetSetPointToleranceString(paramObj.Set_Point_Tolerance);
            lblAccelRamp.Content = configVal.GetAccelRampString(paramObj.Accel_Ramp);
            lblDecelRamp.Content = configVal.GetDecelRampString(paramObj.Decel_Ramp);
            lblBrakeMode.Content = configVal.GetBrakeModeString(paramObj.Brake_Mode);
            lblHoldMode.Content = configVal.GetHoldModeString(paramObj.Hold_Mode);
            lblRestartMode.Content = configVal.GetRestartModeString(paramObj.Restart_Mode);
        }
        /// <summary>
        /// Navigates to screen depending on screen pressed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Configuration_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                NavPanelColor(sender as Button);
            }
            catch (Exception err)
            {
                logFile.AddToXMLIfException(MainWindow.modelNum, "Configuration_Click - Gen3ConfigControl", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Changes colors of the nav panel after a screen switch
        /// </summary>
        /// <param name="selectedButton">Current selected button</param>
        private void NavPanelColor(Button selectedButton)
        {
            try
            {
                mainWindow.ResetBottomNavBarButtons();

                SolidColorBrush defaultColor = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                SolidColorBrush selectedColor = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));

                foreach (var child in NavigationPaneGrid.Children)
                {
                    var btn = child as Button;
                    if (btn != null)
                    {
                        // Buttons are matched by Name, not by reference, and every non-matching
                        // button gets the default background.
                        if (btn.Name != selectedButton.Name)
                        {
                            btn.Background = defaultColor;
                        }
                        else
                        {
                            if (selectedButton.Name == "BLDCMonitoring")
                            {
                                screenGrid.Width = new GridLength(35, GridUnitType.Pixel);

                            }
                            else
                                screenGrid.Width = new GridLength(400, GridUnitType.Pixel);

                            btn.Background = selectedColor;
                            // Writing the static selection lets a later instance of this control,
                            // or another items control, reopen the same page.
                            MainWindow.Selected_Button = btn.Name;
                            if (ZoneController.ControllerConnected)
                            {
                                mainWindow.comboBoxMain.Visibility = Visibility.Visible;
                            }
                            pageFrame.Source = new Uri(baseUri + btn.Name + "Screen.xaml", UriKind.RelativeOrAbsolute);
                        }

                    }
                }
            }
            catch (Exception err)
            {
                logFile.AddToXMLIfException(MainWindow.modelNum, "NavPanelColor - Gen3ConfigControl", " ", err.Message, DateTime.Now.ToString());
            }
        }

        private void NavigationPaneGrid_PreviewMouseMove(object sender, MouseEventArgs e)
        {
            if (MainWindow.Selected_Button == "BLDCMonitoring")
            {

                // The position is relative to the nav grid. With the column at 35 px, a pointer at
                // X=20 widens it to 400. Once widened, any X up to 400 keeps it open, and X=450
                // collapses it again.
                if (e.GetPosition((IInputElement)sender).X <= screenGrid.Width.Value)
                {
                    screenGrid.Width = new GridLength(400, GridUnitType.Pixel);
                }
                else
                    screenGrid.Width = new GridLength(35, GridUnitType.Pixel);

            }
        }
    }
}
