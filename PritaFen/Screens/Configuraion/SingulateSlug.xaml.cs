/*
 * Shows one controller setting that has three exclusive options, coded 0, 1 and 2 and drawn as the
 * buttons followExternalSignal, singulateOnly and slugOnly, and lets the user change and save it.
 * The constructor and Cancel_Click read the stored value from the source that applies: a connected
 * single controller, a connected dual-zone controller, or an offline parameter object.
 * AssignValues then highlights the matching button. The click handlers only record a pending
 * choice: in EditController for a connected single controller, in the static dzcSelectedSlug for a
 * connected dual-zone controller, and in the static offlineValue when offline. Save_Click writes
 * that choice back, and the color helpers record buttonName, which the hover handlers use to
 * toggle the highlighted button's text color.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Threading;
using PritaFen.Classes;
using System.Windows.Media.Media3D;
using static PritaFen.MainWindow;
using System.Windows.Media.Effects;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for SingulateSlug.xaml
    /// </summary>
    public partial class SingulateSlug : Page
    {
        /// <summary>
        /// Used only by Save_Click to refresh UserControlFrame after a save; the as cast gives null
        /// if the application's main window is some other type.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// Name of the currently highlighted button, set by the three color helpers; the hover
        /// handlers compare it with each control's Name, so it must match the XAML names exactly.
        /// It stays empty until a helper runs, so no button reacts to hover if the loaded value is
        /// outside 0 to 2.
        /// </summary>
        string buttonName = string.Empty;
        /// <summary>
        /// Pending offline choice: loaded by the constructor and Cancel_Click, set by the click
        /// handlers, read by Save_Click.
        /// </summary>
        static int offlineValue;
        /// <summary>
        /// Pending choice for a connected dual-zone controller, read by Save_Click. Like
        /// offlineValue it is static, so every instance of the page shares it and it outlives
        /// navigation; the constructor reloads it only on the dual-zone paths, while the click
        /// handlers set it in every mode.
        /// </summary>
        static int dzcSelectedSlug;

        public SingulateSlug()
        {
            try
            {
                //initializing the components
                InitializeComponent();
                // Wait cursor while the values are read; the finally block restores the arrow even
                // when reading throws.
                Mouse.OverrideCursor = Cursors.Wait;

                //assigning values to all the button
                if (ZoneController.ControllerConnected)
                {
                    // A single controller exposes the value directly as an int, while a dual-zone
                    // controller exposes an enum whose underlying value is cast to the same 0, 1,
                    // 2 code.
                    if (!MainWindow.controllerIsDZC)
                        AssignValues(MainWindow.MyZoneController.G3Parameters.SingulateSlug);
                    else
                    {
                        dzcSelectedSlug = (int)MainWindow.dualZoneController.Module_Parameter_Object.Slug_Mode;
                        AssignValues(dzcSelectedSlug);
                    }
                }
                else
                {
                    // When offlineControllerSelected is 3 or 4 the value comes from the dual-zone
                    // offline parameter object, otherwise from OfflineController. Both paths also
                    // copy it into offlineValue, so an immediate Save writes back the unchanged
                    // value.
                    if (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                    {
                        dzcSelectedSlug = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Slug_Mode;
                        offlineValue = dzcSelectedSlug;
                        AssignValues(dzcSelectedSlug);
                    }
                    else
                        AssignValues(offlineValue = MainWindow.OfflineController.G3Parameters.SingulateSlug);
                }
            }
            catch (Exception ex)
            {
                // Errors are logged rather than rethrown, so the page still opens, possibly with
                // no button highlighted.
                logFile.AddToXMLIfException(modelNum, "SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        #region Button colors for Singulate Slug
        /// <summary>
        /// Highlights followExternalSignal and resets the other two. This button's text color is
        /// set on followLabel rather than on the button itself, which is why the hover handlers
        /// treat it separately.
        /// </summary>
        private void colorFollowExternal()
        {
            try
            {
                buttonName = "followExternalSignal";
                // Light text on green marks the selected option. The colors 233,240,240 and
                // 96,200,0 print as #FFE9F0F0 and #FF60C800, the strings the click and hover
                // handlers compare against.
                this.followLabel.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                followExternalSignal.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));

                // Unselected buttons get dark text on grey; 28,28,28 prints as #FF1C1C1C, the
                // string ButtonMouseLeave checks.
                this.singulateOnly.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                singulateOnly.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));

                this.slugOnly.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                slugOnly.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "colorFollowExternal - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Same pattern as colorFollowExternal with singulateOnly selected; for the follow button
        /// the dark text goes onto followLabel.
        /// </summary>
        private void colorSingulate()
        {
            try
            {
                buttonName = "singulateOnly";
                this.singulateOnly.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                singulateOnly.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));

                this.followLabel.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                followExternalSignal.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));

                this.slugOnly.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                slugOnly.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "colorSingulate - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Same pattern with slugOnly selected and the other two reset.
        /// </summary>
        private void colorSlug()
        {
            try
            {
                buttonName = "slugOnly";
                this.slugOnly.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                slugOnly.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));

                this.followLabel.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                followExternalSignal.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));

                this.singulateOnly.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                singulateOnly.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "colorSlug - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region Assigning Values Of singulateSlug
        /// <summary>
        /// Maps the code to a highlight: 0 selects followExternalSignal, 1 selects singulateOnly
        /// and 2 selects slugOnly. The checks are separate ifs, but only one can match. Any other
        /// value leaves all colors and buttonName as they were, so for example a stored 3 shows no
        /// selection.
        /// </summary>
        private void AssignValues(int singulateSlug)
        {
            try
            {
                if (singulateSlug == 0)
                {
                    colorFollowExternal();
                }
                if (singulateSlug == 1)
                {
                    colorSingulate();
                }
                if (singulateSlug == 2)
                {
                    colorSlug();
                }
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "AssignValues - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region Buttons Click
        /// <summary>
        /// Records code 0 as the pending choice without sending anything; nothing reaches the
        /// controller until Save_Click.
        /// </summary>
        private void FollowExternalSignal_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                colorFollowExternal();
                // The pointer is over the button when it is clicked, so the label goes straight to
                // the dark hover color that ButtonMouseEnter would apply; ButtonMouseLeave turns
                // it light again.
                this.followLabel.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));

                // When connected, the choice goes into EditController even for a dual-zone
                // controller, where Save_Click ignores it and uses dzcSelectedSlug instead; when
                // offline it goes into offlineValue.
                if (ZoneController.ControllerConnected)
                    MainWindow.EditController.G3Parameters.SingulateSlug = 0;
                else
                    offlineValue = 0;

                // Set in every mode so the dual-zone save path always sees the latest click.
                dzcSelectedSlug = 0;
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "FollowExternalSignal_Click - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void SingulateOnly_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                colorSingulate();

                Button btn = sender as Button;

                // colorSingulate has just painted exactly these colors, so the test is true right
                // after the click: foreground #FFE9F0F0 and background #FF60C800 match. The text
                // then becomes 28,28,28 to show the hover state while the pointer stays over the
                // button.
                if (btn.Foreground.ToString() == "#FFE9F0F0" && btn.Background.ToString() == "#FF60C800")
                {
                    btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }

                if (ZoneController.ControllerConnected)
                    MainWindow.EditController.G3Parameters.SingulateSlug = 1;
                else
                    offlineValue = 1;

                dzcSelectedSlug = 1;
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "SingulateOnly_Click - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void SlugOnly_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                colorSlug();

                Button btn = sender as Button;

                // Same hover adjustment as SingulateOnly_Click, applied to slugOnly.
                if (btn.Foreground.ToString() == "#FFE9F0F0" && btn.Background.ToString() == "#FF60C800")
                {
                    btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                }

                if (ZoneController.ControllerConnected)
                    MainWindow.EditController.G3Parameters.SingulateSlug = 2;
                else
                    offlineValue = 2;

                dzcSelectedSlug = 2;
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "SlugOnly_Click - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Discards the pending choice by rereading the stored value along the same paths the
        /// constructor uses.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;

                // Disabled during the reload so a second click cannot start another one; the
                // finally block re-enables it even after an error.
                Cancel.IsEnabled = false;

                //assigning values to all the buttons on cancelling by reading the values from the controller
                if (ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                    {
                        // Copying the controller value back into EditController undoes the pending
                        // edit, so a following Save finds the two equal and writes nothing.
                        MainWindow.EditController.G3Parameters.SingulateSlug = MainWindow.MyZoneController.G3Parameters.SingulateSlug;//set the current value to the edit zone obj
                        AssignValues(MainWindow.MyZoneController.G3Parameters.SingulateSlug);
                    }
                    else
                    {
                        // Resetting dzcSelectedSlug from the module parameters has the same effect
                        // on the dual-zone save comparison.
                        dzcSelectedSlug = (int)MainWindow.dualZoneController.Module_Parameter_Object.Slug_Mode;
                        AssignValues(dzcSelectedSlug);
                    }
                }
                else
                {
                    if (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                    {
                        dzcSelectedSlug = (int)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Slug_Mode;
                        offlineValue = dzcSelectedSlug;
                        AssignValues(dzcSelectedSlug);
                    }
                    else
                        AssignValues(offlineValue = MainWindow.OfflineController.G3Parameters.SingulateSlug);
                }
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "Cancel_Click - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Writes the pending choice to the target the current mode selects, shows a toast with the
        /// outcome, then refreshes the frame.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;

                Save.IsEnabled = false;
                bool result = false;

                if (ZoneController.ControllerConnected)
                {
                    if (!MainWindow.controllerIsDZC)
                    {
                        //write only if, edit object is not equal to the current value in the controller object
                        if (MainWindow.EditController.G3Parameters.SingulateSlug != MainWindow.MyZoneController.G3Parameters.SingulateSlug)
                        {
                            // The bool result decides the toast. On success the highlight is
                            // redrawn from MyZoneController, so it shows what that object holds
                            // after the write.
                            result = MainWindow.writeToController.WriteSingulateSlug(MainWindow.EditController.G3Parameters.SingulateSlug);

                            if (result)
                            {
                                AssignValues(MainWindow.MyZoneController.G3Parameters.SingulateSlug);
                                TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                    }
                    else
                    {
                        // For a dual-zone controller the pending value is dzcSelectedSlug,
                        // compared with the enum's underlying value; if they are equal, only a
                        // warning is shown.
                        if ((int)MainWindow.dualZoneController.Module_Parameter_Object.Slug_Mode != dzcSelectedSlug)
                        {
                            // The module parameter object is changed in place before the write, so
                            // it holds the new settings even if the write then fails.
                            MainWindow.dualZoneController.Module_Parameter_Object.Slug_Mode = (Slug_Mode_e)dzcSelectedSlug;

                            // The jam settings follow the mode: every code except 1 enables jam
                            // with Jam_Timer 60, and code 1 disables it with Jam_Timer 0. For
                            // example, choosing code 2 sends Slug_Mode 2, Jam_Enable Enabled and
                            // Jam_Timer 60 in one write.
                            if (dzcSelectedSlug != 1)
                            {
                                MainWindow.dualZoneController.Module_Parameter_Object.Jam_Enable = Enable_Type_e.Enabled;
                                MainWindow.dualZoneController.Module_Parameter_Object.Jam_Timer = 60;
                            }
                            else
                            {
                                MainWindow.dualZoneController.Module_Parameter_Object.Jam_Enable = Enable_Type_e.Disabled;
                                MainWindow.dualZoneController.Module_Parameter_Object.Jam_Timer = 0;
                            }

                            // The whole parameter object is written, by ref, to the connected zone
                            // address and dual-zone id over MainWindow.channel.
                            result = dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);

                            if (result)
                            {
                                TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                Thread.Sleep(0);
                                // After a failed write, the parameters are read back from the zone
                                // into the same object, replacing the locally changed slug mode
                                // and jam fields with what the zone reports.
                                dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress,
                                    ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                                TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                    }
                }
                else
                {
                    //for dzc
                    if (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                    {
                        // Offline saves skip the equality check and always report success; they
                        // only assign offlineValue to the offline parameter object.
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Slug_Mode = (Slug_Mode_e)offlineValue;
                    }
                    else
                        MainWindow.OfflineController.G3Parameters.SingulateSlug = offlineValue;

                    TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }

                // Reached only when nothing above threw; asks the hosting frame to refresh its
                // current content.
                this.mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "Save_Click - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Re-enabled in finally so a failed save does not leave the button disabled.
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        #endregion Buttons Click

        #region Mouse Over and Mouse Leave Focus
        //changing the color of the button when the mouse enters the button region
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button btn = sender as Button;

                // Only the highlighted button reacts to hover, and unselected buttons keep their
                // look. The selected follow button's text lives in followLabel, so the label is
                // darkened instead of the button.
                if (buttonName == btn.Name)
                {
                    if (buttonName == "followExternalSignal")
                    {
                        this.followLabel.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                    else
                    {
                        // The string test checks that the button still shows the selected colors
                        // before darkening its text, so entering a button whose text is already
                        // dark changes nothing.
                        if (btn.Foreground.ToString() == "#FFE9F0F0" && btn.Background.ToString() == "#FF60C800")
                        {
                            btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "ButtonMouseEnter - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
        }

        //go back to original color when the is not in the button region
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Walks every Button in buttonGrid rather than only the sender, so all buttons
                // return to their resting colors when the pointer leaves any one of them.
                foreach (var btns in buttonGrid.Children)
                {
                    if (btns is Button)
                    {
                        Button btn = btns as Button;

                        if (btn.Name == buttonName)
                        {
                            if (buttonName == "followExternalSignal")
                            {
                                this.followLabel.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                            else
                            {
                                // The selected button turns light again only if it shows dark
                                // #FF1C1C1C text on the green #FF60C800 background, the state left
                                // by ButtonMouseEnter or a click handler.
                                if (btn.Foreground.ToString() == "#FF1C1C1C" && btn.Background.ToString() == "#FF60C800")
                                {
                                    btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                                }
                            }
                        }
                        else
                        {
                            // Every other button gets dark text, the same color the helpers give
                            // unselected buttons.
                            btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                logFile.AddToXMLIfException(modelNum, "ButtonMouseLeave - SingulateSlug",
                                            " ", ex.Message, DateTime.Now.ToString());
            }
        }
        #endregion Mouse Over and Mouse Leave Focus
    }
}
