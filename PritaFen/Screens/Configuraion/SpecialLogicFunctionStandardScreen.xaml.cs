/*
 * Lists the single-block special logic functions from MainWindow.splLogicList, shows which one the
 * controller holds now, and either passes a chosen function on to
 * SpecialLogicFunctionStandardScreen2 or removes the current one. The selection is kept in the
 * static selectedSplLogicFunction, which the next page reads when it is built, so a list selection
 * must be stored before Next_Click navigates. Checking the remove option swaps Next for Save and
 * enables the auxiliary-input reset option. Save_Click then either writes the removal to a
 * connected controller or clears the logic blocks of MainWindow.OfflineController. Exceptions
 * inside the handlers' try blocks are logged through MainWindow.logFile and not rethrown.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Navigation;
using PritaFen.Classes;
using PritaFen.Windows;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for SpecialLogicFunctionStandardScreen.xaml
    /// </summary>
    public partial class SpecialLogicFunctionStandardScreen : Page
    {
        /// <summary>
        /// Static, so it is shared across page instances: it is set on each list selection with the
        /// " *" marker removed, and SpecialLogicFunctionStandardScreen2 reads it to find the
        /// matching logic file.
        /// </summary>
        public static string selectedSplLogicFunction = "";
        /// <summary>
        /// SpecialLogicFunctionStandardScreen2 copies this value when its instance is created.
        /// </summary>
        public static int selectedSplLogicIndex = 0;
        /// <summary>
        /// Sized once, when the class is first used, to the count of MainWindow.splLogicList at
        /// that moment; later changes to the list do not resize it.
        /// </summary>
        public static int[] functionNumber = new int[MainWindow.splLogicList.Count];
        /// <summary>
        /// Null if the application's main window is not a MainWindow, because the as cast yields
        /// null instead of throwing.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public SpecialLogicFunctionStandardScreen()
        {
            // A failure while filling the list is logged and swallowed, so the page still appears,
            // possibly only partly filled.
            try
            {
                this.InitializeComponent();
                this.LoadSpecialLogicFunctions();
            }
            catch (Exception error)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SpecialLogicFunctionStandardScreen", " ", error.Message, DateTime.Now.ToString());
            }
        }

        private void LoadSpecialLogicFunctions()
        {
            // "Loading Zone" and "Empty" are handled as special cases below; any other result is
            // looked up among the list entries.
            String identifiedLogic = MainWindow.controllerInfo.IdentifyCurrentLogic();

            foreach(SpecialLogicFunctionDetails logEntry in MainWindow.splLogicList)
            {

                // Only functions that take one block are offered here; entries that need more
                // blocks are left out of the list.
                if(logEntry.NumOfBlocks == 1)
                {
                    // Required functions are shown with a " *" suffix, and every later comparison
                    // removes it with Replace before matching against entry names.
                    if (logEntry.IsRequired)
                    {
                        splLogicListBox.Items.Add(logEntry.Name + " *");
                    }
                    else
                    {
                        splLogicListBox.Items.Add(logEntry.Name);
                    }
                }
            }

            //Set the Warning Box to hide
            warningBox.Visibility = Visibility.Hidden;
            // When the Loading Zone function holds the memory, every control on the page is
            // disabled, so no special function can be chosen or removed.
            if (identifiedLogic == "Loading Zone")
            {
                warningBox.Visibility = Visibility.Visible;
                descriptionText.Text = "The memory used for the special function is currently being used by the Loading Zone function. If you wish to use a special function in this controller, disable the \"LOADING ZONE FUNCTION\" setting from the main screen.";
                Cancel.IsEnabled = false;
                Next.IsEnabled = false;
                removeSplLogicFunc.IsEnabled = false;
                splLogicListBox.IsEnabled = false;
            }else if (identifiedLogic == "Empty")
            {
                // Nothing is loaded, so there is nothing to remove.
                removeSplLogicFunc.IsEnabled = false;
                descriptionText.Text = "You currently do not have a logic function loaded.";
            }
            else
            {
                // index follows the list position of item so the match can be selected. For
                // example, with items "A" and "B *" and identified logic "B", the match is at
                // index 1. If the identified logic is not a listed single-block function, nothing
                // is selected.
                int index = 0;
                foreach (var item in splLogicListBox.Items)
                {
                    if(item.ToString().Replace(" *", "") == identifiedLogic)
                    {
                        foreach (SpecialLogicFunctionDetails logEntry in MainWindow.splLogicList)
                        {
                            if (logEntry.Name == identifiedLogic)
                            {
                                descriptionText.Text = logEntry.Description;
                                splLogicListBox.Focus();
                                // Setting SelectedIndex raises the list's SelectionChanged event,
                                // just as a user click would.
                                splLogicListBox.SelectedIndex = index;
                                // This leaves only the inner search over splLogicList; the outer
                                // loop over list items keeps going.
                                break;
                            }
                        }
                    }
                    index += 1;
                }
            }
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Nothing is written to the controller or the offline copy; the main window's
                // frame is only asked to refresh.
                this.mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception error)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - SpecialLogicFunctionStandardScreen", " ", error.Message, DateTime.Now.ToString());
            }
        }

        private void Next_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (splLogicListBox.SelectedIndex == -1)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a Special Logic Function");
                }
                else
                {
                    // When connected, EditController is reassigned to what CopyParameters returns
                    // for MyZoneController before the next page writes its logic blocks into
                    // EditController.
                    if (ZoneController.ControllerConnected)
                    {
                        MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);
                    }
                    // The new page reads selectedSplLogicFunction in its constructor, so the
                    // selection must already be stored.
                    this.NavigationService.Navigate(new SpecialLogicFunctionStandardScreen2());
                }
            }
            catch (Exception error)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Next_Click - SpecialLogicFunctionStandardScreen", " ", error.Message, DateTime.Now.ToString());
            }
        }

        private void RemoveSplLogicFunc_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Enabling resetAuxInputMode is what lets Save_Click consider the auxiliary-input
                // reset; the Unchecked handler disables it again.
                resetAuxInputMode.IsEnabled = true;
                descriptionText.Text = "This will remove the current Special Logic Function from the connected EZLogic controller.";
                // Save takes the place of Next, so the removal is committed from this page instead
                // of moving on to the configuration page.
                Save.Visibility = Visibility.Visible;
                Next.Visibility = Visibility.Hidden;
            }
            catch (Exception error)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RemoveSplLogicFunc_Checked - SpecialLogicFunctionStandardScreen", " ", error.Message, DateTime.Now.ToString());
            }
        }

        private void RemoveSplLogicFunc_UnChecked(object sender, RoutedEventArgs e)
        {
            // Disabling the option makes Save_Click ignore its checked state.
            resetAuxInputMode.IsEnabled = false;
            try
            {
                descriptionText.Text = "You currently do not have a logic function loaded.";
                Save.Visibility = Visibility.Hidden;
                Next.Visibility = Visibility.Visible;
            }
            catch (Exception error)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RemoveSplLogicFunc_UnChecked - SpecialLogicFunctionStandardScreen", " ", error.Message, DateTime.Now.ToString());
            }
        }

        private void SplLogicListBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            try
            {
                // Choosing a function cancels a pending removal; unchecking raises the option's
                // Unchecked event if it was checked.
                removeSplLogicFunc.IsChecked = false;
                // When the selection is cleared, SelectedValue is null, and the exception that
                // follows is caught and logged, leaving the previous name stored.
                SpecialLogicFunctionStandardScreen.selectedSplLogicFunction = (sender as ListBox).SelectedValue.ToString().Replace(" *", "");
                foreach (SpecialLogicFunctionDetails logEntry in MainWindow.splLogicList)
                {
                    if(logEntry.Name == selectedSplLogicFunction)
                    {
                        // Three functions show fixed descriptions; any other match shows the
                        // Description of its entry. The loop stops at the first name that matches.
                        if (selectedSplLogicFunction == "Zone Kill")
                        {
                            descriptionText.Text = "Enables the Zone Kill control signal independently over ride and shut down the zone.";
                        }
                        else if (selectedSplLogicFunction == "PE Off Delay")
                        {
                            descriptionText.Text = "Adds an off-delay timer to the photo-eye output when using the Auxiliary Output Port.";
                        }
                        else if (selectedSplLogicFunction == "PE On Delay")
                        {
                            descriptionText.Text = "Adds an on-delay timer to the photo-eye output when using the Auxiliary Output Port.";
                        }
                        else
                        {
                            descriptionText.Text = logEntry.Description;
                        }
                        break;
                    }
                }
            }
            catch (Exception error)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SplLogicListBox_SelectionChanged - SpecialLogicFunctionStandardScreen", " ", error.Message, DateTime.Now.ToString());
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The wait cursor and the disabled Save button are undone in finally, whichever
                // path is taken.
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    // The arrow cursor is shown while the confirmation dialog waits for the user,
                    // then the wait cursor comes back.
                    Mouse.OverrideCursor = Cursors.Arrow;
                    bool removeFunction = WindowDialogBox.ShowDialogBox("Do you want to remove any current function from the zone controller?");
                    Mouse.OverrideCursor = Cursors.Wait;
                    // Declining the dialog writes nothing and goes straight to the frame refresh.
                    if (removeFunction)
                    {
                        // The auxiliary-input reset below is attempted whether or not this removal
                        // succeeded.
                        if (MainWindow.writeToController.RemoveSpecialLogicFunction(0))
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Removed current special logic function from zone controller successfully");
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("Cannot remove current special Logic from zone controller");
                        }
                        // The reset applies only when the option is both enabled, which the remove
                        // checkbox controls, and checked.
                        if(resetAuxInputMode.IsEnabled)
                        {
                            if(resetAuxInputMode.IsChecked == true)
                            {
                                // Writes only when either value differs from 0, so a controller
                                // already at those values gets no write and no toast.
                                if (MainWindow.MyZoneController.Configuration.AuxInMode != 0
                                    || MainWindow.MyZoneController.Configuration.ZoneStopPolarity != 0)
                                {
                                    if (MainWindow.writeToController.WriteAuxiliaryInputMode(0, 0))
                                    {
                                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Reset Auxiliary Input Mode successfully");
                                    }
                                    else
                                    {
                                        MainWindow.TOAST_NOTIFICATION.ShowError("Cannot reset Auxiliary Input Mode");
                                    }
                                }

                            }
                        }

                    }
                }
                else
                {
                    // Offline, removal means returning blocks 0 to 2 of the offline parameters to
                    // the neutral values that SpecialLogicFunctionStandardScreen2 uses for unused
                    // blocks; no confirmation is asked.
                    for (int i=0; i<3; i++)
                    {
                        MainWindow.OfflineController.G3Parameters.SetMask[i] = 0;
                        MainWindow.OfflineController.G3Parameters.SetPattern[i] = 0;
                        MainWindow.OfflineController.G3Parameters.ClearMask[i] = 0;
                        MainWindow.OfflineController.G3Parameters.ClearPattern[i] = 0;
                        MainWindow.OfflineController.G3Parameters.StateMask[i] = 0;
                        MainWindow.OfflineController.G3Parameters.StatePattern[i] = 0;
                        MainWindow.OfflineController.G3Parameters.OutDelay[i] = 0;
                        MainWindow.OfflineController.G3Parameters.OutState[i] = 240;
                        MainWindow.OfflineController.G3Parameters.Flags[i] = 0;
                        MainWindow.OfflineController.G3Parameters.Timer[i] = 0;
                    }

                    // The offline values are reset whenever the option is enabled and checked,
                    // while the connected path first compares the current values.
                    if (resetAuxInputMode.IsEnabled == true)
                    {
                        if (resetAuxInputMode.IsChecked == true)
                        { 
                            MainWindow.OfflineController.Configuration.AuxInMode = 0;
                            MainWindow.OfflineController.Configuration.ZoneStopPolarity = 0;
                        }
                    }
                }
                // Runs after either path, including when the dialog was declined.
                this.mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception error)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - SpecialLogicFunctionStandardScreen", " ", error.Message, DateTime.Now.ToString());
            }
            finally
            {
                this.Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
