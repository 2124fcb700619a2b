/*
 * Shows and edits four special-logic timer values for a zone controller, reading them from the
 * connected controller or, when none is connected, from the offline controller model. Each stored
 * timer value is a count of 5 ms steps, so the page shows value × 5 in its text boxes and divides
 * by 5 again on save. AssignValues fills the boxes and their logic labels from
 * MainWindow.loadedSplLogics; the plus and minus handlers step a box by 5 within 0 to 100000;
 * TimerTextBox_LostFocus flags typed values that are not multiples of 5. Save_Click rounds flagged
 * values, compares them with the stored ones and then writes them to the controller or the offline
 * model. Cancel_Click reloads the stored values, and Export_Click renders the page to an image
 * file.
 */
using Microsoft.Win32;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.IO;
using System.Diagnostics;
using PritaFen.Classes;
using PritaFen.Windows;

namespace PritaFen.Screens.Controller
{
    /// <summary>
    /// Interaction logic for TimersScreen.xaml
    /// </summary>
    public partial class TimersScreen : Page
    {   //Zone Controller parameters
        /// <summary>
        /// Working copy of the four timers in controller units (5 ms steps), indexed 0 to 3 to
        /// match block0 through block3.
        /// </summary>
        private int[] Timer = new int[4];
        /// <summary>
        /// Set when a typed value is not a multiple of 5. Save_Click uses it to decide whether to
        /// round the boxes, and clears it only after a successful write to a connected controller.
        /// </summary>
        private bool needRounding = false;
        
        /// <summary>
        /// The `as` cast leaves this null if the application's main window is not a MainWindow.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Result of IdentifyCurrentLogic. The value "Empty" means no special logic is loaded,
        /// which hides the timer grid here and blocks Export_Click.
        /// </summary>
        string currentLogic = string.Empty;

        public TimersScreen()
        {
            // A failure anywhere in loading is logged rather than thrown, so the page still opens,
            // possibly with blank boxes. The finally block always restores the cursor.
            try
            {
                InitializeComponent(); //initialzes the whole screen
                Mouse.OverrideCursor = Cursors.Wait;
                //Zone Controller parameters load
                currentLogic = MainWindow.controllerInfo.IdentifyCurrentLogic();
                // With no special logic loaded, the warning replaces the whole timer grid. The
                // timer values are still read and assigned below.
                if (currentLogic == "Empty")
                {
                    warning.Visibility = Visibility.Visible;
                    warningText.Visibility = Visibility.Visible;
                    splLogicGrid.Visibility = Visibility.Hidden;
                }
                else
                {
                    // Timers 1 to 3 are hidden for a connected controller that is not enhanced, or
                    // when offline controller selection 1 is active. Only timer 0 stays usable in
                    // those cases.
                    if ((ZoneController.ControllerConnected && !MainWindow.IsEnhanced) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 1))
                    {
                        block1Lbl.Visibility = Visibility.Hidden;
                        block1Spl.Visibility = Visibility.Hidden;
                        block1Textbox.Visibility = Visibility.Hidden;
                        block1Minus.Visibility = Visibility.Hidden;
                        block1Plus.Visibility = Visibility.Hidden;

                        block2Lbl.Visibility = Visibility.Hidden;
                        block2Spl.Visibility = Visibility.Hidden;
                        block2Textbox.Visibility = Visibility.Hidden;
                        block2Minus.Visibility = Visibility.Hidden;
                        block2Plus.Visibility = Visibility.Hidden;

                        block3Lbl.Visibility = Visibility.Hidden;
                        block3Spl.Visibility = Visibility.Hidden;
                        block3Textbox.Visibility = Visibility.Hidden;
                        block3Minus.Visibility = Visibility.Hidden;
                        block3Plus.Visibility = Visibility.Hidden;
                    }
                    // This runs after the optional hiding above, so the grid itself is shown even
                    // when only timer 0 remains visible.
                    warning.Visibility = Visibility.Hidden;
                    warningText.Visibility = Visibility.Hidden;
                    splLogicGrid.Visibility = Visibility.Visible;
                }
                // The bound i <= 3 copies all four timers. Connection state is checked on each
                // pass, so the source matches whatever Save_Click will later compare against.
                for (int i = 0; i <= 3; i++)
                {
                    if (ZoneController.ControllerConnected)
                        Timer[i] = MainWindow.MyZoneController.G3Parameters.Timer[i];
                    else
                        Timer[i] = MainWindow.OfflineController.G3Parameters.Timer[i];
                }
                // Converts the units to milliseconds for display and labels each slot.
                AssignValues(Timer);
            }

            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "TimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        #region LOAD G3 PARAMETERS
        /// <summary>
        /// Shows each timer in milliseconds (for example, a stored 40 becomes "200") and labels its
        /// slot from MainWindow.loadedSplLogics by position. A slot with no list entry, or an
        /// empty-string entry, is labelled "Empty". The method only disables controls and never
        /// re-enables them, so a slot disabled once stays disabled for the life of the page.
        /// </summary>
        private void AssignValues(int[] timer)
        {
            block0.Text = (timer[0] * 5).ToString();
            // The Count check guards the index, because the list may be shorter than four entries.
            if (MainWindow.loadedSplLogics.Count >= 1)
            {
                if(MainWindow.loadedSplLogics[0] != "")
                {
                    block0Logic.Content = MainWindow.loadedSplLogics[0];
                }
                else if(MainWindow.loadedSplLogics[0] == "" && MainWindow.loadedSplLogics.Count >= 2 && MainWindow.loadedSplLogics[1] == "Loading Zone")
                {
                    block0Logic.Content = "Loading Zone [0]";
                }
                else
                {
                    block0Logic.Content = "Empty";
                }
            }
            else
            {
                block0Logic.Content = "Empty";
            }
            // The decision reads back the label text just set, so any of the three "Empty"
            // branches disables the box and both step buttons.
            if (block0Logic.Content.ToString() == "Empty")
            {
                block0.IsEnabled = false;
                block0Minus.IsEnabled = false;
                block0Plus.IsEnabled = false;
            }
            block1.Text = (timer[1] * 5).ToString();
            if(MainWindow.loadedSplLogics.Count >= 2)
            {
                // Unlike slots 0, 2 and 3, slot 1 checks for "Loading Zone" before the
                // empty-string case, so that entry gets the "[1]" suffix instead of the raw name.
                if (MainWindow.loadedSplLogics[1] == "Loading Zone")
                {
                    block1Logic.Content = "Loading Zone [1]";
                }
                else if (MainWindow.loadedSplLogics[1] != "")
                {
                    block1Logic.Content = MainWindow.loadedSplLogics[1];
                }
                else
                {
                    block1Logic.Content = "Empty";
                }
            }
            else
            {
                block1Logic.Content = "Empty";
            }
            if (block1Logic.Content.ToString() == "Empty")
            {
                block1.IsEnabled = false;
                block1Minus.IsEnabled = false;
                block1Plus.IsEnabled = false;
            }
            block2.Text = (timer[2] * 5).ToString();
            // Slots 2 and 3 have no loading-zone handling; they show the list entry as is or
            // "Empty".
            if (MainWindow.loadedSplLogics.Count >= 3)
            {
                if (MainWindow.loadedSplLogics[2] != "")
                {
                    block2Logic.Content = MainWindow.loadedSplLogics[2];
                }
                else
                {
                    block2Logic.Content = "Empty";
                }
            }
            else
            {
                block2Logic.Content = "Empty";
            }
            if (block2Logic.Content.ToString() == "Empty")
            {
                block2.IsEnabled = false;
                block2Minus.IsEnabled = false;
                block2Plus.IsEnabled = false;
            }
            block3.Text = (timer[3] * 5).ToString();
            if (MainWindow.loadedSplLogics.Count >= 4)
            {
                if (MainWindow.loadedSplLogics[3] != "")
                {
                    block3Logic.Content = MainWindow.loadedSplLogics[3];
                }
                else
                {
                    block3Logic.Content = "Empty";
                }
            }
            else
            {
                block3Logic.Content = "Empty";
            }
            if (block3Logic.Content.ToString() == "Empty")
            {
                block3.IsEnabled = false;
                block3Minus.IsEnabled = false;
                block3Plus.IsEnabled = false;
            }
        }
        #endregion
        #region TIMER 0
        /// <summary>
        /// Each minus handler lowers its box by 5 ms and clamps at 0. For example, "3" would give
        /// -2, so the box is set to "0". Non-numeric text makes Convert.ToInt32 throw; the
        /// exception is logged and the box is left unchanged.
        /// </summary>
        private void block0Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if ((Convert.ToInt32(block0.Text) - 5) < 0)
                {
                    block0.Text = "0";
                }
                else
                {
                    block0.Text = (Convert.ToInt32(block0.Text) - 5).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "block0Minus_Click - TimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Each plus handler raises its box by 5 ms and clamps at 100000. For example, "99998"
        /// would give 100003, so the box becomes "100000". Stepping keeps a multiple of 5 only if
        /// the starting value was one.
        /// </summary>
        private void block0Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if ((Convert.ToInt32(block0.Text) + 5) > 100000)
                {
                    block0.Text = "100000";
                }
                else
                {
                    block0.Text = (Convert.ToInt32(block0.Text) + 5).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "block0Plus_Click - TimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region TIMER 1
        private void block1Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if ((Convert.ToInt32(block1.Text) - 5) < 0)
                {
                    block1.Text = "0";
                }
                else
                {
                    block1.Text = (Convert.ToInt32(block1.Text) - 5).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "block1Minus_Click - TimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        private void block1Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if ((Convert.ToInt32(block1.Text) + 5) > 100000)
                {
                    block1.Text = "100000";
                }
                else
                {
                    block1.Text = (Convert.ToInt32(block1.Text) + 5).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "block1Plus_Click - TimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region TIMER 2
        private void block2Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if ((Convert.ToInt32(block2.Text) - 5) < 0)
                {
                    block2.Text = "0";
                }
                else
                {
                    block2.Text = (Convert.ToInt32(block2.Text) - 5).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "block2Minus_Click - TimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        private void block2Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if ((Convert.ToInt32(block2.Text) + 5) > 100000)
                {
                    block2.Text = "100000";
                }
                else
                {
                    block2.Text = (Convert.ToInt32(block2.Text) + 5).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "block2Plus_Click - TimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region TIMER 3
        private void block3Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if ((Convert.ToInt32(block3.Text) - 5) < 0)
                {
                    block3.Text = "0";
                }
                else
                {
                    block3.Text = (Convert.ToInt32(block3.Text) - 5).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "block3Minus_Click - TimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        private void block3Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if ((Convert.ToInt32(block3.Text) + 5) > 100000)
                {
                    block3.Text = "100000";
                }
                else
                {
                    block3.Text = (Convert.ToInt32(block3.Text) + 5).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "block3Plus_Click - TimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region CANCEL
        /// <summary>
        /// Discards edits by rereading the stored timers and redisplaying them, using the same
        /// source selection as the constructor.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // The button is disabled while reloading. There is no finally block, so the catch
                // below repeats the re-enable and cursor reset.
                Cancel.IsEnabled = false;
                for (int i = 0; i <= 3; i++)
                {
                    if (ZoneController.ControllerConnected)
                        Timer[i] = MainWindow.MyZoneController.G3Parameters.Timer[i];
                    else
                        Timer[i] = MainWindow.OfflineController.G3Parameters.Timer[i];
                }
                AssignValues(Timer);
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - TimersScreen", " ", err.Message, DateTime.Now.ToString());
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion
        #region SAVE 
        /// <summary>
        /// Rounds flagged values, converts milliseconds back to 5 ms units with integer division,
        /// and saves only when at least one timer differs from the stored value. When connected,
        /// the values are written to the device, and the boxes are redisplayed from the new values
        /// on success or from the device's stored copy on failure. When offline, the offline model
        /// is updated directly.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                if (needRounding)
                {
                    string plural = "Timer values";
                    // The singular wording is used for a connected, non-enhanced controller that
                    // is not a DZC, or for offline selection 1.
                    if((ZoneController.ControllerConnected && !MainWindow.IsEnhanced && !MainWindow.controllerIsDZC) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 1))
                    {
                        plural = "Timer value";
                    }
                    MainWindow.TOAST_NOTIFICATION.ShowWarning(plural + " rounded to nearest increment of 5 ms");
                    // Math.Round(value / 5) * 5 moves each box to the nearest multiple of 5. For
                    // example, 12 gives 2.4, which rounds to 2 and becomes "10"; 13 gives 2.6,
                    // which rounds to 3 and becomes "15". An integer divided by 5 never ends in
                    // .5, so no midpoint rule applies. Non-numeric text throws here and skips the
                    // save.
                    if (Convert.ToInt32(block0.Text) % 5 != 0)
                    {
                        block0.Text = Convert.ToString(Math.Round(Convert.ToDouble(block0.Text) / 5) * 5);
                    }
                    if (Convert.ToInt32(block1.Text) % 5 != 0)
                    {
                        block1.Text = Convert.ToString(Math.Round(Convert.ToDouble(block1.Text) / 5) * 5);
                    }
                    if (Convert.ToInt32(block2.Text) % 5 != 0)
                    {
                        block2.Text = Convert.ToString(Math.Round(Convert.ToDouble(block2.Text) / 5) * 5);
                    }
                    if (Convert.ToInt32(block3.Text) % 5 != 0)
                    {
                        block3.Text = Convert.ToString(Math.Round(Convert.ToDouble(block3.Text) / 5) * 5);
                    }
                }
                if (ZoneController.ControllerConnected)
                {
                    // The comparison uses converted units. Because of integer division, a value
                    // like 203 that was never flagged for rounding compares as 40, the same as
                    // 200.
                    if (Convert.ToInt32(block0.Text) / 5 != MainWindow.MyZoneController.G3Parameters.Timer[0]
                        || Convert.ToInt32(block1.Text) / 5 != MainWindow.MyZoneController.G3Parameters.Timer[1]
                        || Convert.ToInt32(block2.Text) / 5 != MainWindow.MyZoneController.G3Parameters.Timer[2]
                        || Convert.ToInt32(block3.Text) / 5 != MainWindow.MyZoneController.G3Parameters.Timer[3])
                    {
                        // The shared Timer array is overwritten before the write attempt. If the
                        // write fails, the boxes are redisplayed from the controller instead, but
                        // this array keeps the attempted values until Cancel or a later save.
                        Timer[0] = Convert.ToInt32(block0.Text) / 5;
                        Timer[1] = Convert.ToInt32(block1.Text) / 5;
                        Timer[2] = Convert.ToInt32(block2.Text) / 5;
                        Timer[3] = Convert.ToInt32(block3.Text) / 5;

                        // ChangeSpecialLogicTimers reports success as a bool. Only on success is
                        // needRounding cleared and the display rebuilt from the values just
                        // written.
                        if (MainWindow.writeToController.ChangeSpecialLogicTimers(Timer))
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Timer value changed successfully");
                            needRounding = false;
                            AssignValues(Timer);
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("Failed to save timer values");
                            AssignValues(MainWindow.MyZoneController.G3Parameters.Timer);
                        }
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                    }
                }
                else
                {
                    if (Convert.ToInt32(block0.Text) / 5 != MainWindow.OfflineController.G3Parameters.Timer[0]
                        || Convert.ToInt32(block1.Text) / 5 != MainWindow.OfflineController.G3Parameters.Timer[1]
                        || Convert.ToInt32(block2.Text) / 5 != MainWindow.OfflineController.G3Parameters.Timer[2]
                        || Convert.ToInt32(block3.Text) / 5 != MainWindow.OfflineController.G3Parameters.Timer[3])
                    {
                        // Offline saves go straight into the offline model's array, so there is no
                        // failure branch and needRounding is not cleared on this path.
                        MainWindow.OfflineController.G3Parameters.Timer[0] = Convert.ToInt32(block0.Text) / 5;
                        MainWindow.OfflineController.G3Parameters.Timer[1] = Convert.ToInt32(block1.Text) / 5;
                        MainWindow.OfflineController.G3Parameters.Timer[2] = Convert.ToInt32(block2.Text) / 5;
                        MainWindow.OfflineController.G3Parameters.Timer[3] = Convert.ToInt32(block3.Text) / 5;
                        AssignValues(MainWindow.OfflineController.G3Parameters.Timer);
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Timer value changed successfully");
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("OFFLINE: Current selected value is already saved to controller");
                    }
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - TimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Always re-enables Save and resets the cursor, even when parsing or the write
                // throws.
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        #endregion

        #region EXPORT
        /// <summary>
        /// Renders the page to a bitmap and writes it to a file the user picks. The export is
        /// refused with a warning when no special logic is loaded.
        /// </summary>
        private void Export_Click(object sender, RoutedEventArgs e)
        {
            if (currentLogic != "Empty")
            {
                string saveFileName = "";
                try
                {
                    // Set filter for file extension and default file extension
                    Microsoft.Win32.SaveFileDialog dlg = new Microsoft.Win32.SaveFileDialog();
                    dlg.FileName = "";
                    dlg.Filter = "JPeg Image|*.jpg";

                    // Display Save File Dialog and get results
                    Nullable<bool> result = dlg.ShowDialog();

                    // ShowDialog returns a nullable bool, so a null result counts as cancel, just
                    // like false.
                    if (result == true)
                    {
                        saveFileName = dlg.FileName;
                        string headerTitle = saveFileName.Substring(saveFileName.LastIndexOf("\\") + 1);
                    }
                    else
                    {
                        return;
                    }
                    if (!string.IsNullOrEmpty(dlg.FileName))
                    {
                        // The page is laid out again at 1000 by 400 before rendering, so the image
                        // has those dimensions whatever the window size.
                        this.Measure(new System.Windows.Size(1000, 1000 * 0.4));
                        this.Arrange(new System.Windows.Rect(new System.Windows.Size(1000, 1000 * 0.4)));
                        // The bitmap's pixel size must match the arranged size, so the same 1000
                        // by 400 figures are used here.
                        RenderTargetBitmap rtb = new RenderTargetBitmap(1000, (int)(1000 * 0.4), 0, 0, PixelFormats.Pbgra32);

                        rtb.Render(this);

                        // The rendered frame is encoded with PngBitmapEncoder and written to the
                        // chosen path. The using block closes the stream before the file is
                        // offered for opening.
                        PngBitmapEncoder png = new PngBitmapEncoder();
                        png.Frames.Add(BitmapFrame.Create(rtb));
                        using (Stream stm = System.IO.File.Create(saveFileName))
                        {
                            png.Save(stm);
                        }
                    }

                    // The cursor reset below only matters if it was set to Wait elsewhere, because
                    // this handler never sets it.
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("File saved successfully");
                    // Mouse normal
                    Mouse.OverrideCursor = Cursors.Arrow;

                    // The file is opened only if the user agrees and it still exists.
                    // Process.Start on a file path hands it to the shell's default program for
                    // that file type.
                    bool openFile = WindowDialogBox.ShowDialogBox("File saved successfully. Do you want to open it?");
                    if (openFile == true && System.IO.File.Exists(dlg.FileName))
                    {
                        Process.Start(dlg.FileName);
                    }
                }

                catch (Exception err)
                {
                    // Any failure from the dialog, rendering, file writing or launching is logged,
                    // and no error toast is shown.
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Export_Click - TimerScreen", " ", err.Message, DateTime.Now.ToString());
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("There are no loaded Special Logic Functions to export");
            }
        }
        #endregion

        /// <summary>
        /// Shared LostFocus handler for all four timer boxes. It only ever sets needRounding and
        /// never clears it, so correcting the value afterwards still leads to the rounding warning
        /// on the next save. Text that does not parse leaves the flag unchanged, and Save_Click's
        /// conversion will then throw.
        /// </summary>
        private void TimerTextBox_LostFocus(object sender, RoutedEventArgs e)
        {
            int value;
            if (int.TryParse((sender as TextBox).Text, out value) && value % 5 != 0)
            {
                needRounding = true;
            }
        }
    }
}
