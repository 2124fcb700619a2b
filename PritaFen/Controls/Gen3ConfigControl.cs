/*
 * Shows a read-only summary of a zone controller's settings in labels, plus a navigation pane
 * whose buttons load matching configuration pages into a frame. The constructor picks one of two
 * paths from the connection state and controller type. The Gen3 path feeds G3Parameters and a
 * Configuration into LoadG3Paramters and LoadG3Configuration. The dual-zone path feeds an
 * EZPlus_Parameter_Object into LoadDZCParameters. It then re-highlights the button named in the
 * static MainWindow.Selected_Button. A click runs Configuration_Click, then NavPanelColor, then
 * GetPageSource, which sets pageFrame.Source. Each method catches and logs its own exceptions, so
 * a failure leaves the labels it had not yet reached unchanged rather than stopping the control.
 */
using CsvHelper;
using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;


namespace PritaFen.Controls
{
    /// <summary>
    /// Interaction logic for Gen3ConfigControl.xaml
    /// </summary>
    public partial class Gen3ConfigControl : UserControl
    {
        /// <summary>
        /// The main window for the application
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// Default constructor
        /// </summary>
        public Gen3ConfigControl()
        {
            // Becomes true only when a navigation button's Name equals MainWindow.Selected_Button.
            bool flag = false;
            try
            {
                

                // Must run before any named element (labels, rows, NavigationPaneGrid, pageFrame)
                // is touched, because those fields are created by it.
                this.InitializeComponent();

                // The wait cursor stays while the labels load. The finally block puts the arrow
                // back even if loading throws.
                Mouse.OverrideCursor = Cursors.Wait;
        
                // Takes the Gen3 path when connected to a controller that is neither DZC nor BLDC,
                // or when offline with a selection other than 3 or 4. Any other case takes the
                // dual-zone branch. Example: offline with offlineControllerSelected = 3 takes the
                // else branch.
                if ((ZoneController.ControllerConnected && !MainWindow.controllerIsDZC && !MainWindow.controllerIsBLDC) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4))
                {
                    // These three rows are only filled by LoadDZCParameters, so they are hidden on
                    // the Gen3 path.
                    CascadeReleaseTimer.Visibility = Visibility.Hidden;
                    ReflexOperation.Visibility = Visibility.Hidden;
                    SingulationMode.Visibility = Visibility.Hidden;

                    if (ZoneController.ControllerConnected)
                    {
                        // Live data comes from MyZoneController, and the offline branch below
                        // reads OfflineController. Parameters are loaded before configuration in
                        // both branches.
                        LoadG3Paramters(MainWindow.MyZoneController.G3Parameters);
                        LoadG3Configuration(MainWindow.MyZoneController.Configuration);
                    }
                    else
                    {
                        LoadG3Paramters(MainWindow.OfflineController.G3Parameters);
                        LoadG3Configuration(MainWindow.OfflineController.Configuration);
                    }
                  
                }
                else
                {
                    // Collapses the zone output row to zero height and hides the auxiliary modes,
                    // since LoadDZCParameters fills none of these labels.
                    zoneOutputRow.Height = new GridLength(0, GridUnitType.Pixel);
                    AuxiliaryInputMode.Visibility = Visibility.Hidden;
                    AuxiliaryOutputMode.Visibility = Visibility.Hidden;
                  
                    if (ZoneController.ControllerConnected)
                    {
                        // Both branches read from dualZoneController, using the live parameter
                        // object when connected and the offline one otherwise.
                        LoadDZCParameters(MainWindow.dualZoneController.Module_Parameter_Object);
                    }
                    else
                    {
                        LoadDZCParameters(MainWindow.dualZoneController.Offline_Module_Parameter_Object);
                    }
                }

                //set the color of the panel depending on match of button name
                foreach (var child in NavigationPaneGrid.Children)
                {
                    // Only Button children are compared, by Name. The first match gets the same
                    // yellow used by NavPanelColor and has its page loaded. The break stops the
                    // search there.
                    if (child is System.Windows.Controls.Button && ((System.Windows.Controls.Button)child).Name == MainWindow.Selected_Button)
                    {
                        flag = true;
                        ((System.Windows.Controls.Button)child).Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                        pageFrame.Source = GetPageSource(((System.Windows.Controls.Button)child).Name);
                        break;
                    }
                }
                // When no button matched, only the stored name changes to "SleepTimer". Nothing is
                // highlighted and no page is loaded in this constructor, but a later construction
                // will match a button with that name.
                if (flag == false)
                {
                    //set to sleep timer
                    MainWindow.Selected_Button = "SleepTimer";
                }


            }
            catch (Exception e)
            {
                // Logging replaces throwing, so the control still appears with whatever was filled
                // before the failure.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Gen3ConfigControl", " ", e.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// set the color of the panel
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Configuration_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Passes the clicked button. NavPanelColor catches and logs its own exceptions,
                // including when sender is not a Button and the cast gives null.
                NavPanelColor(sender as System.Windows.Controls.Button);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Configuration_Click - Gen3ConfigControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// used to set the color of the navigation panel based on which page the user is currently viewing.  Also sets the Selected_Button property.
        /// </summary>
        /// <param name="selectedButton"></param>
        private void NavPanelColor(System.Windows.Controls.Button selectedButton)
        {
            // Clears the bottom bar first so that only one highlight is visible across both
            // navigation areas.
            try
            {
                //make sure nothing else in bottom nav is highlighted
                mainWindow.ResetBottomNavBarButtons();
                // Fresh brushes are built on each call. Gray marks unselected buttons and yellow
                // marks the selected one.
                SolidColorBrush empty = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                SolidColorBrush selected = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                foreach (var child in NavigationPaneGrid.Children)
                {
                    if (child is System.Windows.Controls.Button)
                    {
                        // Matching is by Name. If two buttons shared a name, both would turn
                        // yellow, and the last one would set Selected_Button and the page.
                        if (((System.Windows.Controls.Button)child).Name != selectedButton.Name)
                        {
                            ((System.Windows.Controls.Button)child).Background = empty;
                        }
                        else
                        {
                            ((System.Windows.Controls.Button)child).Background = selected;
                            // Stored in a static field so that the next Gen3ConfigControl
                            // constructor can restore this highlight.
                            MainWindow.Selected_Button = ((System.Windows.Controls.Button)child).Name;
                            // GetPageSource already sets pageFrame.Source itself, so this assigns
                            // the same Uri a second time.
                            pageFrame.Source = GetPageSource(((System.Windows.Controls.Button)child).Name);
                        }
                    }
                }
            }
            catch (Exception e)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NavPanelColor - Gen3ConfigControl", " ", e.Message, DateTime.Now.ToString());
            }
        }
      
        /// <summary>
        /// get the source page for the iFrame used to show the selected page
        /// </summary>
        /// <param name="name"></param>
        /// <returns>the Uri location of the iFrame page</returns>
        private Uri GetPageSource(string name)
        {
            // Pack path prefix. Other pages resolve as name + "Screen.xaml", e.g. "SleepTimer"
            // gives ".../Configuraion/SleepTimerScreen.xaml"; SingulateSlug's page has no suffix.
            var strURI = @"/PritaFen;component/Screens/Configuraion/";

            // Special logic is the only page with variants by controller type; every other name
            // maps directly to a file.
            if (name == "SpecialLogicFunction")
            {
                // Connected non-DZC controllers, or offline selections other than 3 and 4, get one
                // of the Gen3 pages. Everything else gets the DZC page.
                if ((ZoneController.ControllerConnected && !MainWindow.controllerIsDZC) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4))
                {

                    // Enhanced applies when connected with IsEnhanced, or offline with selection
                    // 2. Example: the name "SpecialLogicFunction" becomes
                    // ".../Configuraion/SpecialLogicFunctionEnhancedScreen.xaml".
                    if ((ZoneController.ControllerConnected && MainWindow.IsEnhanced) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 2))
                    {
                        pageFrame.Source = new Uri(strURI + name + @"EnhancedScreen.xaml", UriKind.RelativeOrAbsolute);
                    }
                    else if ((ZoneController.ControllerConnected && !MainWindow.IsEnhanced) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 1))
                    {
                        // Standard applies when connected without IsEnhanced, or offline with
                        // selection 1. An offline selection outside 1 to 4 matches neither test,
                        // so the frame keeps its previous Source and that is what gets returned.
                        pageFrame.Source = new Uri(strURI + name + @"StandardScreen.xaml", UriKind.RelativeOrAbsolute);
                    }
                }
                else
                {
                    // Dual-zone controllers, connected or offline with selection 3 or 4, share one
                    // special logic page.
                    pageFrame.Source = new Uri(strURI + name + @"DZCScreen.xaml", UriKind.RelativeOrAbsolute);
                }
            }
            else if (name == "SingulateSlug")
            {
                // This page's file name has no "Screen" suffix, e.g.
                // ".../Configuraion/SingulateSlug.xaml".
                pageFrame.Source = new Uri(strURI + name + @".xaml", UriKind.RelativeOrAbsolute);
            }
            else
            {
                pageFrame.Source = new Uri(strURI + name + @"Screen.xaml", UriKind.RelativeOrAbsolute);
            }

            // Returns whatever the frame now holds, so callers assigning the result back leave it
            // unchanged.
            return pageFrame.Source;
        }

        /// <summary>
        /// Fills the summary from a dual-zone parameter object. Most fields pass through
        /// Convert.ToInt32 before reaching a configVal formatter, while the last three are passed
        /// as they are. The special logic label is built separately by calculateSpecialLogicLabel.
        /// </summary>
        private void LoadDZCParameters(EZPlus_Parameter_Object dzcParams)
        {
            // An exception at any step skips every later label, which then keep their previous
            // content.
            try
            {
                //sleep timer
                lblSleepTimer.Content = MainWindow.configVal.GetSleepTimerString(Convert.ToInt32(dzcParams.Sleep_Timer));

                //sungulate slug
                lblSingulateSlug.Content = MainWindow.configVal.GetSingulateSlugString(Convert.ToInt32(dzcParams.Slug_Mode));

                //jam protection
                lblJamProtectionStatus.Content = MainWindow.configVal.GetStatusString(Convert.ToInt32(dzcParams.Jam_Enable));

                //diffuse sensitivity                                              
                lblDiffuseSensitivity.Content = dzcParams.Diffuse_Attenuation + 1;

                // The seven rectangles form a bar, with the shown value = Diffuse_Attenuation + 1.
                // A value n paints rect1..rect(n-1) gray and rectn..rect7 red. Example:
                // attenuation 2 shows 3, giving rect1 and rect2 gray and rect3 to rect7 red. Each
                // test re-converts the label's Content.
                if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 1)
                {
                    // A chained assignment gives all these rectangles one shared brush instance.
                    rect1.Fill = rect2.Fill = rect3.Fill = rect4.Fill = rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 2)
                {
                    rect1.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect2.Fill = rect3.Fill = rect4.Fill = rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 3)
                {
                    rect1.Fill = rect2.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect3.Fill = rect4.Fill = rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 4)
                {
                    rect1.Fill = rect2.Fill = rect3.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect4.Fill = rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 5)
                {
                    rect1.Fill = rect2.Fill = rect3.Fill = rect4.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 6)
                {
                    rect1.Fill = rect2.Fill = rect3.Fill = rect4.Fill = rect5.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 7)
                {
                    rect1.Fill = rect2.Fill = rect3.Fill = rect4.Fill = rect5.Fill = rect6.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else
                {
                    // Values outside 1 to 7 leave the whole bar gray.
                    rect1.Fill = rect2.Fill = rect3.Fill = rect4.Fill = rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                }

                //zone operating mode
                lblZoneOperatingMode.Content = MainWindow.configVal.GetZoneOperatingModeString(Convert.ToInt32(dzcParams.Zone_Length_Mode));

                //sensor configuration
                lblSensorConfig.Content = MainWindow.configVal.GetSensorConfigurationString(Convert.ToInt32(dzcParams.Transducer_Mode));

                //zone stop mode
                lblZoneStopMode.Content = MainWindow.configVal.GetZoneStopModeString(Convert.ToInt32(dzcParams.Zone_Stop_Mode));

                //accumulation delay
                lblAccumulationDelay.Content = MainWindow.configVal.GetAccumulationDelayString(Convert.ToInt32(dzcParams.Transport_Mode));

                //loading zone function
                lblLoadingZoneFunc.Content = MainWindow.configVal.GetTimerString(Convert.ToInt32(dzcParams.Loading_Zone_Timer));

                //unloading zone function
                lblUnloadingZoneFunc.Content = MainWindow.configVal.GetTimerString(Convert.ToInt32(dzcParams.Transport_Delay_Timer));

                //special logic function
                lblSpecialLogicFunc.Content = calculateSpecialLogicLabel();

                //cascade release timer
                lblCascadeReleaseDelayTimer.Content = MainWindow.configVal.GetCascadeReleaseTimerString(dzcParams.Cascaded_Release_Timer);

                //reflex operation
                lblReflexOperation.Content = MainWindow.configVal.GetReflexOperationString(dzcParams.Smart_PR_Mode);

                //singulation mode
                lblSingulationMode.Content = MainWindow.configVal.GetSingulationModeString(dzcParams.Singulation_Mode);

            }
            catch (Exception e)
            {
                // The message only names the method, so the failing field cannot be told from the
                // log.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadDZCParameters - Gen3ConfigControl", " ", e.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Fills the summary from Gen3 parameters. Unlike the dual-zone path, it also sets the zone
        /// output mode. Its special logic label comes straight from
        /// controllerInfo.IdentifyCurrentLogic.
        /// </summary>
        private void LoadG3Paramters(G3Parameters g3Params)
        {
            // Any exception stops at the failing label, and the labels after it keep their
            // previous content.
            try
            {
                //sleep timer
                lblSleepTimer.Content = MainWindow.configVal.GetSleepTimerString(g3Params.SleepTimer);

                //sungulate slug
                lblSingulateSlug.Content = MainWindow.configVal.GetSingulateSlugString(g3Params.SingulateSlug);

                //zone output mode 
                lblZoneOutputMode.Content = MainWindow.configVal.GetZoneOutputModeString(g3Params.ZoneOutputMode);

                //jam protection
                lblJamProtectionStatus.Content = MainWindow.configVal.GetStatusString(g3Params.JamProtection);

                //diffuse sensitivity
                lblDiffuseSensitivity.Content = Convert.ToString(g3Params.DiffuseSensitivity + 1);

                // Same seven-rectangle bar as in LoadDZCParameters. Here the label holds a string,
                // e.g. DiffuseSensitivity 0 is stored as "1" and parsed back to 1, which paints
                // all seven rectangles red.
                if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 1)
                {
                    rect1.Fill = rect2.Fill = rect3.Fill = rect4.Fill = rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 2)
                {
                    rect1.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect2.Fill = rect3.Fill = rect4.Fill = rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 3)
                {
                    rect1.Fill = rect2.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect3.Fill = rect4.Fill = rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 4)
                {
                    rect1.Fill = rect2.Fill = rect3.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect4.Fill = rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 5)
                {
                    rect1.Fill = rect2.Fill = rect3.Fill = rect4.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 6)
                {
                    rect1.Fill = rect2.Fill = rect3.Fill = rect4.Fill = rect5.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else if (Convert.ToInt32(lblDiffuseSensitivity.Content) == 7)
                {
                    rect1.Fill = rect2.Fill = rect3.Fill = rect4.Fill = rect5.Fill = rect6.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                    rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Red);
                }
                else
                {
                    // Any value outside 1 to 7 leaves every rectangle gray.
                    rect1.Fill = rect2.Fill = rect3.Fill = rect4.Fill = rect5.Fill = rect6.Fill = rect7.Fill = new SolidColorBrush(System.Windows.Media.Colors.Gainsboro);
                }

                //zone operating mode
                lblZoneOperatingMode.Content = MainWindow.configVal.GetZoneOperatingModeString(g3Params.ZoneOperatingMode);

                //sensor configuration
                lblSensorConfig.Content = MainWindow.configVal.GetSensorConfigurationString(g3Params.SensorConfiguration);

                //zone stop mode
                lblZoneStopMode.Content = MainWindow.configVal.GetZoneStopModeString(g3Params.ZoneStopMode);

                //accumulation delay
                lblAccumulationDelay.Content = MainWindow.configVal.GetAccumulationDelayString(g3Params.AccumulationDelay);

                //loading zone function
                lblLoadingZoneFunc.Content = MainWindow.configVal.GetTimerString(g3Params.LoadingTimer);

                //unloading zone function
                lblUnloadingZoneFunc.Content = MainWindow.configVal.GetTimerString(g3Params.UnloadingTimer);

                //special logic function
                lblSpecialLogicFunc.Content = MainWindow.controllerInfo.IdentifyCurrentLogic();

            }
            catch (Exception e)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadG3Paramters - Gen3ConfigControl", " ", e.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Fills the auxiliary input and output labels from the given configuration, and can copy
        /// its device address into MainWindow.LocalAddress.
        /// </summary>
        private void LoadG3Configuration(Configuration config)
        {
            // Declared outside the try with a starting value of 0, then set from the
            // configuration.
            long deviceAddress = 0;
            try
            {


                Configuration configObj;
                if(ZoneController.ControllerConnected)
                {
                    configObj = MainWindow.EditController.Configuration;
                }
                else
                {
                    configObj = MainWindow.OfflineController.Configuration;
                }
                
                // The input label combines AuxInMode with ZoneStopPolarity. The output label
                // combines AuxOutMode with the three output polarity flags.
                deviceAddress = config.DeviceAddress;
                //auxillary input mode
                lblAuxInputMode.Content = MainWindow.configVal.GetAuxInModeString(config.AuxInMode, config.ZoneStopPolarity);

                //auxillary output mode
                lblAuxOutputMode.Content = MainWindow.configVal.GetAuxOutModeString(config.AuxOutMode, config.TransOutPolarity, config.BlockedStoppedPolarity, config.LogicOutPolarity);

                // The address is copied only while EZLogicFirstLoad is true. Convert.ToInt32 on a
                // long throws OverflowException above int range, and that is caught below and
                // logged.
                if (MainWindow.EZLogicFirstLoad == true)
                {
                    MainWindow.LocalAddress = Convert.ToInt32(deviceAddress);
                }
            }
            catch (Exception e)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadG3Configuration - Gen3ConfigControl", " ", e.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Counts which of the four standard logic blocks hold a function, turns the count into a
        /// label, then merges in the result of controllerInfo.IdentifyCurrentLogic.
        /// </summary>
        private string calculateSpecialLogicLabel()
        {
            int numberExtended = 0;
            string ret = "";

            // The object is chosen by connection state, in the same way the constructor chooses
            // what it passes to LoadDZCParameters.
            EZPlus_Parameter_Object paramObject;
            if (ZoneController.ControllerConnected)
            {
                paramObject = MainWindow.dualZoneController.Module_Parameter_Object;
            }
            else
            {
                paramObject = MainWindow.dualZoneController.Offline_Module_Parameter_Object;
            }

            // Each block counts once when its Logic_ID is anything but No_Function, so the count
            // ranges from 0 to 4.
            if (paramObject.Standard_Logic_Block_1.Logic_ID != Logic_Block_Function_e.No_Function)
            {
                numberExtended += 1;
            }
            if (paramObject.Standard_Logic_Block_2.Logic_ID != Logic_Block_Function_e.No_Function)
            {
                numberExtended += 1;
            }
            if (paramObject.Standard_Logic_Block_3.Logic_ID != Logic_Block_Function_e.No_Function)
            {
                numberExtended += 1;
            }
            if (paramObject.Standard_Logic_Block_4.Logic_ID != Logic_Block_Function_e.No_Function)
            {
                numberExtended += 1;
            }
            // 0 blocks set gives "Empty" and 2 or more give "Multiple...". With exactly one set,
            // that block's Logic_ID is shown with underscores as spaces, e.g. A_B shows as "A B".
            if (numberExtended == 0)
            {
                ret = "Empty";
            }
            else if (numberExtended == 1)
            {
                // Only reached with exactly one block set, so the chain of conditionals lands on
                // that block. ToString gives the enum member's name.
                ret = (paramObject.Standard_Logic_Block_1.Logic_ID != Logic_Block_Function_e.No_Function ? paramObject.Standard_Logic_Block_1.Logic_ID
                    : paramObject.Standard_Logic_Block_2.Logic_ID != Logic_Block_Function_e.No_Function ? paramObject.Standard_Logic_Block_2.Logic_ID
                    : paramObject.Standard_Logic_Block_3.Logic_ID != Logic_Block_Function_e.No_Function ? paramObject.Standard_Logic_Block_3.Logic_ID
                    : paramObject.Standard_Logic_Block_4.Logic_ID).ToString().Replace('_', ' ');
            }
            else if (numberExtended > 1)
            {
                ret = "Multiple...";
            }

            // A non-"Empty" result here takes priority over an empty block summary, and combines
            // with a non-empty one into "Multiple...". Example: no blocks set and cTLogic "X"
            // gives "X". One block set plus "X" gives "Multiple...".
            string cTLogic = MainWindow.controllerInfo.IdentifyCurrentLogic();
            if(cTLogic != "Empty")
            {
                if(ret != "Empty")
                {
                    ret = "Multiple...";
                }else
                {
                    ret = cTLogic;
                }
            }
            
            return ret;
        }
    }
}
