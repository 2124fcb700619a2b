/*
 * Runs a configuration page where the user picks special logic functions for a dual zone
 * controller in one of two modes. In standard mode the available list comes from the
 * Logic_Block_Function_e names and the selected list from the four standard logic blocks of the
 * live or offline parameter object, with room for 4 entries. In custom mode both lists come from
 * MainWindow's special logic data, with room for 5. The static fields usedLocations, isStandard
 * and buttonName outlive the page, so a new instance reopens in the last mode, and the list boxes
 * must stay in step with usedLocations. The user either moves on with Next to a second page that
 * receives the selection, or ticks the removal box and uses Save to clear every standard or custom
 * function, writing to the controller when one is connected.
 */
using PritaFen.Classes;
using PritaFen.Windows;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for SpecialLogicFunctionDZCScreen.xaml
    /// </summary>
    public partial class SpecialLogicFunctionDZCScreen : Page
    {
        /// <summary>
        /// Count of entries in the selected list; static, so every instance shares it, and the
        /// constructor and each mode button reset it before reloading. The add and remove handlers
        /// keep it equal to selectedSplLogicListbox.Items.Count, and it is checked against 4 in
        /// standard mode and 5 in custom mode.
        /// </summary>
        public static int usedLocations = 0;
        /// <summary>
        /// Current mode; static, so it survives navigation and decides which mode the next page
        /// instance opens in. Only StandardBtn_Click sets it true and only ResetElements, called
        /// from CustomBtn_Click, sets it false.
        /// </summary>
        public static bool isStandard = true;
        /// <summary>
        /// Names of the custom functions offered in custom mode, appended to by CustomBtn_Click
        /// each time it runs, with no clear in this page.
        /// </summary>
        public static List<string> splLogicList = new List<string>();
        /// <summary>
        /// Name of the highlighted mode button, matched against Button.Name by the mouse enter and
        /// leave handlers to decide which button keeps the highlight colors.
        /// </summary>
        private static string buttonName = "standardBtn";
        /// <summary>
        /// Custom selection count, kept equal to usedLocations while in custom mode and set to 0
        /// when all custom logic is removed; public static so other pages can read it.
        /// </summary>
        public static int customLogicCount = 0;
        /// <summary>
        /// Per-instance mirror of the standard selection count, updated wherever usedLocations
        /// changes in standard mode.
        /// </summary>
        private int stdLogicCount = 0;
        /// <summary>
        /// The application's main window cast to MainWindow, used here only to refresh its
        /// UserControlFrame; null if the main window is not a MainWindow.
        /// </summary>
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public SpecialLogicFunctionDZCScreen()
        {
            try
            {
                this.InitializeComponent();
                usedLocations = 0;
                // Wait cursor for the controller load; the finally block restores the arrow even
                // when the load throws.
                Mouse.OverrideCursor = Cursors.Wait;
                // In custom mode nothing is loaded here; raising customBtn's click runs
                // CustomBtn_Click, which fills both lists.
                if (isStandard)
                {
                    if (Classes.ZoneController.ControllerConnected)
                    {
                        // Live parameters are used when a controller is connected and the offline
                        // copy otherwise; StandardBtn_Click makes the same choice.
                        LoadStandardDZCFunctions(MainWindow.dualZoneController.Module_Parameter_Object);
                    }
                    else
                    {
                        LoadStandardDZCFunctions(MainWindow.dualZoneController.Offline_Module_Parameter_Object);
                    }
                    // Raising the click runs StandardBtn_Click with standardBtn as sender. That
                    // handler clears both lists, resets usedLocations and loads them again, so the
                    // lists shown come from that second load; it also sets the label, the
                    // description and the state of the removal box.
                    standardBtn.RaiseEvent(new RoutedEventArgs(Button.ClickEvent));
                    colorStandardBtn();
                }
                else
                { customBtn.RaiseEvent(new RoutedEventArgs(Button.ClickEvent)); }
            }
            catch (Exception err)
            {
                // The exception is logged, not rethrown, so the page still appears, possibly with
                // partly filled lists.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SpecialLogicFunctionEnhancedScreen", " ", err.Message, DateTime.Now.ToString());
            }
            finally
            { Mouse.OverrideCursor = Cursors.Arrow; }
        }

        private void StandardBtn_Click(object sender, RoutedEventArgs e)
        {
            Mouse.OverrideCursor = Cursors.Wait;
            description.Text = "This installer allows you to select special logic functions that will modify the behavior of your EZLogic® Zone Controller.";
            buttonName = "standardBtn";

            colorStandardBtn();

            // sender is the clicked button, or standardBtn when the constructor raises the event.
            Button click = sender as Button;

            // The brush strings are WPF's #AARRGGBB form of the colors colorStandardBtn has just
            // set (233,240,240 text on 96,200,0), so the test holds for standardBtn and its text
            // is darkened the same way ButtonMouseEnter darkens it; ButtonMouseLeave restores the
            // light text.
            if (click.Foreground.ToString() == "#FFE9F0F0" && click.Background.ToString() == "#FF60C800")
            { click.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28)); }

            isStandard = true;
            // Reset before loading because LoadSelectedList only increments the count.
            usedLocations = 0;

            splLogicListBox.Items.Clear();
            selectedSplLogicListbox.Items.Clear();

            splLogicListBox.Items.Refresh();
            selectedSplLogicListbox.Items.Refresh();

            if (Classes.ZoneController.ControllerConnected)
            { LoadStandardDZCFunctions(MainWindow.dualZoneController.Module_Parameter_Object); }
            else
            { LoadStandardDZCFunctions(MainWindow.dualZoneController.Offline_Module_Parameter_Object); }

            // Overwrites any label LoadSelectedList set and sets it even at 0, although
            // LoadSelectedList makes the label visible only when at least one block is in use.
            availabilityLbl.Content = usedLocations.ToString() + " of 4 locations currently used";

            // The removal box is offered only when something is loaded that could be removed.
            if (usedLocations > 0)
            { removeSplLogicFunc.IsEnabled = true; }
            else
            { removeSplLogicFunc.IsEnabled = false; }

            Mouse.OverrideCursor = Cursors.Arrow;
        }

        /// <summary>
        /// Fills the available list from the enum names, then the selected list from the given
        /// parameters. Callers must clear both lists and zero usedLocations first, since entries
        /// and the count only accumulate.
        /// </summary>
        private void LoadStandardDZCFunctions(Classes.EZPlus_Parameter_Object dzcParams)
        {
            // Enum.GetNames returns names in order of their values, so starting the loop at 1
            // skips the lowest-valued name. Each remaining name is shown with underscores as
            // spaces and " *" appended, so a name A_B becomes "A B *".
            string[] functions = Enum.GetNames(typeof(Logic_Block_Function_e));

            for (int i = 1; i < functions.Length; i++)
            {
                splLogicListBox.Items.Add(functions[i].Replace('_', ' ') + " *");
            }

            LoadSelectedList(dzcParams);
        }

        /// <summary>
        /// Each of the four standard blocks whose Logic_ID is not 0 adds its enum name, with
        /// underscores as spaces and no " *" suffix, and one used location. With blocks 1 and 3
        /// set, the list gets two entries and usedLocations rises by 2. A nonzero value with no
        /// enum name shows as its number, since enum ToString falls back to the numeric value.
        /// </summary>
        private void LoadSelectedList(EZPlus_Parameter_Object dzcParams)
        {
        if (dzcParams.Standard_Logic_Block_1.Logic_ID != 0)
        { selectedSplLogicListbox.Items.Add(dzcParams.Standard_Logic_Block_1.Logic_ID.ToString().Replace('_', ' ')); usedLocations++; }
        if (dzcParams.Standard_Logic_Block_2.Logic_ID != 0)
        { selectedSplLogicListbox.Items.Add(dzcParams.Standard_Logic_Block_2.Logic_ID.ToString().Replace('_', ' ')); usedLocations++; }
        if (dzcParams.Standard_Logic_Block_3.Logic_ID != 0)
        { selectedSplLogicListbox.Items.Add(dzcParams.Standard_Logic_Block_3.Logic_ID.ToString().Replace('_', ' ')); usedLocations++; }
        if (dzcParams.Standard_Logic_Block_4.Logic_ID != 0)
        { selectedSplLogicListbox.Items.Add(dzcParams.Standard_Logic_Block_4.Logic_ID.ToString().Replace('_', ' ')); usedLocations++; }

        // With no block in use, the label keeps its current visibility and content.
        if (usedLocations > 0)
        {
            availabilityLbl.Content = usedLocations.ToString() + " of 4 locations currently used";
            availabilityLbl.Visibility = Visibility.Visible;
        }

        stdLogicCount = usedLocations;
        }

        /// <summary>
        /// Marks standardBtn as the chosen mode with light text on green and resets customBtn to
        /// dark text on light grey; colorCustomBtn is its mirror.
        /// </summary>
        private void colorStandardBtn()
        {
            try
            {
                standardBtn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                standardBtn.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 00));

                customBtn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                customBtn.Background = new SolidColorBrush(Color.FromArgb(255, 234, 234, 234));
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorStandardBtn - SingulateSlug", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Clears the Logic_ID and Time_Base of all four standard blocks in memory only; Save_Click
        /// then writes the result to the controller when connected. The parameter is passed by ref
        /// so the change reaches the field passed in even if the type is a value type.
        /// </summary>
        private void RemoveAllStandardSpecialLogic(ref EZPlus_Parameter_Object paramObj)
        {
            paramObj.Standard_Logic_Block_1.Logic_ID = Logic_Block_Function_e.No_Function;
            paramObj.Standard_Logic_Block_1.Time_Base = 0;

            paramObj.Standard_Logic_Block_2.Logic_ID = Logic_Block_Function_e.No_Function;
            paramObj.Standard_Logic_Block_2.Time_Base = 0;

            paramObj.Standard_Logic_Block_3.Logic_ID = Logic_Block_Function_e.No_Function;
            paramObj.Standard_Logic_Block_3.Time_Base = 0;

            paramObj.Standard_Logic_Block_4.Logic_ID = Logic_Block_Function_e.No_Function;
            paramObj.Standard_Logic_Block_4.Time_Base = 0;

            stdLogicCount = 0;
        }

        /// <summary>
        /// Switches to custom mode. ResetElements empties both lists and sets isStandard false, the
        /// current logic blocks are read from the controller when one is connected, and both lists
        /// are rebuilt from MainWindow's special logic data.
        /// </summary>
        private void CustomBtn_Click(object sender, RoutedEventArgs e)
        {
            Mouse.OverrideCursor = Cursors.Wait;
            description.Text = "Please Contact Lorriria/Administrator for custom special logic functions.";
            buttonName = "customBtn";

            colorCustomBtn();

            Button click = sender as Button;

            if (click.Foreground.ToString() == "#FFE9F0F0" && click.Background.ToString() == "#FF60C800")
            { click.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28)); }
            
            ResetElements();
            
            if (ZoneController.ControllerConnected)
            { 
                // Reads the controller's logic blocks into the live block object before
                // IdentifyCurrentLogic runs; when offline, no read is made.
                MainWindow.dualZoneController.ReadLogicBlocksFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId);
                MainWindow.logicBlock = ChRp.RxMsg;
            }

            MainWindow.controllerInfo.IdentifyCurrentLogic();

            int i = 0;

            foreach (SpecialLogicFunctionDetails listItem in MainWindow.splLogicList)
            {
                // Only functions that need at most 4 blocks are offered, and the one named
                // "Loading Zone" is left out. Each shows as "Name (blocks)", for example "X (3)".
                if (listItem.NumOfBlocks <= 4 && listItem.Name != "Loading Zone")
                {
                    splLogicListBox.Items.Add(listItem.Name + " (" + listItem.NumOfBlocks + ")");
                    splLogicList.Add(listItem.Name);
                    i++;
                }
            }

            i = 0;
            // i indexes loadedNumOfBlocks in step with loadedSplLogics, so an empty name skipped
            // while loadingZoneLoaded is set still advances it. With loaded names "" and "X" and
            // block counts 2 and 3, only "X (3)" is added.
            foreach (string loadedSplLogicItem in MainWindow.loadedSplLogics)
            {
                if (MainWindow.loadingZoneLoaded && loadedSplLogicItem == "")
                { i++; }
                else
                {
                    selectedSplLogicListbox.Items.Add(loadedSplLogicItem + " (" + MainWindow.loadedNumOfBlocks[i] + ")");
                    i++;
                }
            }
            // Taken from the list count, not counted up, so it matches whatever the loop added.
            usedLocations = selectedSplLogicListbox.Items.Count;

            if (usedLocations > 0)
            { removeSplLogicFunc.IsEnabled = true; }
            else
            { removeSplLogicFunc.IsEnabled = false; }
            // Shares this page's list box with SpecialLogicFunctionEnhancedScreen through its
            // static field; Next_Click sets it again before navigating.
            SpecialLogicFunctionEnhancedScreen.selectedListBox = selectedSplLogicListbox;
            // Custom mode allows 5 locations against 4 in standard mode, the same limits
            // AddSplLogicFunction_Click enforces.
            availabilityLbl.Content = usedLocations.ToString() + " of 5 locations currently used";
            customLogicCount = usedLocations;

            Mouse.OverrideCursor = Cursors.Arrow;
        }

        /// <summary>
        /// Clears all five custom logic blocks of the given object, then the G3 parameter arrays of
        /// the edit controller when connected or of the offline controller otherwise. The
        /// controller is chosen by connection state, not by which block object was passed. The
        /// method returns the cleared object, which Save_Click does not use.
        /// </summary>
        private EZPLus_Logic_Block_Object RemoveAllCustomSpecialLogic(ref PritaFen.Classes.EZPLus_Logic_Block_Object newBlock)
        {
            RemoveCustomSpecialLogicFromBlock(ref newBlock.Logic_Block_0);
            RemoveCustomSpecialLogicFromBlock(ref newBlock.Logic_Block_1);
            RemoveCustomSpecialLogicFromBlock(ref newBlock.Logic_Block_2);
            RemoveCustomSpecialLogicFromBlock(ref newBlock.Logic_Block_3);
            RemoveCustomSpecialLogicFromBlock(ref newBlock.Logic_Block_4);

            PritaFen.Classes.G3Parameters currentController;

            if (ZoneController.ControllerConnected)
            { currentController = MainWindow.EditController.G3Parameters; }
            else
            { currentController = MainWindow.OfflineController.G3Parameters; }

            RemoveSpecialLogicFromGen3(currentController);

            customLogicCount = 0;

            return newBlock;
        }

        /// <summary>
        /// Zeroes the first five entries of each G3 parameter array and sets the OutState entries
        /// to 240, so every array must hold at least five elements or the exception reaches
        /// Save_Click's catch.
        /// </summary>
        private void RemoveSpecialLogicFromGen3(Classes.G3Parameters currentController)
        {
            for (int i = 0; i < 5; i++)
            {
                currentController.SetMask[i] = 0;
                currentController.SetPattern[i] = 0;
                currentController.ClearMask[i] = 0;
                currentController.ClearPattern[i] = 0;
                currentController.StateMask[i] = 0;
                currentController.SetPattern[i] = 0;
                currentController.OutDelay[i] = 0;
                currentController.OutState[i] = 240;
                currentController.Flags[i] = 0;
                currentController.Timer[i] = 0;
            }
            customLogicCount = 0;
        }

        /// <summary>
        /// Clears every D0–D7 flag of each mask, pattern, delay and flag group and zeroes the
        /// timer, but sets OutputState D4–D7 true and D0–D3 false. The block is passed by ref so
        /// the caller's field itself changes; RemoveAllCustomSpecialLogic ignores the returned
        /// copy.
        /// </summary>
        private Logic_Block RemoveCustomSpecialLogicFromBlock(ref Logic_Block currentBlock)
        {

            currentBlock.SetMask_D0 = false;
            currentBlock.SetMask_D1 = false;
            currentBlock.SetMask_D2 = false;
            currentBlock.SetMask_D3 = false;
            currentBlock.SetMask_D4 = false;
            currentBlock.SetMask_D5 = false;
            currentBlock.SetMask_D6 = false;
            currentBlock.SetMask_D7 = false;

            currentBlock.SetPattern_D0 = false;
            currentBlock.SetPattern_D1 = false;
            currentBlock.SetPattern_D2 = false;
            currentBlock.SetPattern_D3 = false;
            currentBlock.SetPattern_D4 = false;
            currentBlock.SetPattern_D5 = false;
            currentBlock.SetPattern_D6 = false;
            currentBlock.SetPattern_D7 = false;

            currentBlock.ClearMask_D0 = false;
            currentBlock.ClearMask_D1 = false;
            currentBlock.ClearMask_D2 = false;
            currentBlock.ClearMask_D3 = false;
            currentBlock.ClearMask_D4 = false;
            currentBlock.ClearMask_D5 = false;
            currentBlock.ClearMask_D6 = false;
            currentBlock.ClearMask_D7 = false;

            currentBlock.ClearPattern_D0 = false;
            currentBlock.ClearPattern_D1 = false;
            currentBlock.ClearPattern_D2 = false;
            currentBlock.ClearPattern_D3 = false;
            currentBlock.ClearPattern_D4 = false;
            currentBlock.ClearPattern_D5 = false;
            currentBlock.ClearPattern_D6 = false;
            currentBlock.ClearPattern_D7 = false;

            currentBlock.StateMask_D0 = false;
            currentBlock.StateMask_D1 = false;
            currentBlock.StateMask_D2 = false;
            currentBlock.StateMask_D3 = false;
            currentBlock.StateMask_D4 = false;
            currentBlock.StateMask_D5 = false;
            currentBlock.StateMask_D6 = false;
            currentBlock.StateMask_D7 = false;

            currentBlock.StatePattern_D0 = false;
            currentBlock.StatePattern_D1 = false;
            currentBlock.StatePattern_D2 = false;
            currentBlock.StatePattern_D3 = false;
            currentBlock.StatePattern_D4 = false;
            currentBlock.StatePattern_D5 = false;
            currentBlock.StatePattern_D6 = false;
            currentBlock.StatePattern_D7 = false;

            currentBlock.OutputDelay_D0 = false;
            currentBlock.OutputDelay_D1 = false;
            currentBlock.OutputDelay_D2 = false;
            currentBlock.OutputDelay_D3 = false;
            currentBlock.OutputDelay_D4 = false;
            currentBlock.OutputDelay_D5 = false;
            currentBlock.OutputDelay_D6 = false;
            currentBlock.OutputDelay_D7 = false;

            currentBlock.OutputState_D0 = false;
            currentBlock.OutputState_D1 = false;
            currentBlock.OutputState_D2 = false;
            currentBlock.OutputState_D3 = false;
            currentBlock.OutputState_D4 = true;
            currentBlock.OutputState_D5 = true;
            currentBlock.OutputState_D6 = true;
            currentBlock.OutputState_D7 = true;

            currentBlock.Flags_D0 = false;
            currentBlock.Flags_D1 = false;
            currentBlock.Flags_D2 = false;
            currentBlock.Flags_D3 = false;
            currentBlock.Flags_D4 = false;
            currentBlock.Flags_D5 = false;
            currentBlock.Flags_D6 = false;
            currentBlock.Flags_D7 = false;

            currentBlock.Timer = 0;

            return currentBlock;
        }

        /// <summary>
        /// Refreshes the main window's frame without saving; nothing in the controller or the
        /// parameter objects changes here.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - SpecialLogicFunctionEnhancedScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Acts only when the removal box is checked; otherwise the handler just disables Save and
        /// enables it again.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;

                if (removeSplLogicFunc.IsChecked == true)
                {
                    string standardCustom = isStandard ? "standard" : "custom";
                    // Arrow cursor while the confirmation dialog waits, and the wait cursor again
                    // only if the dialog returns true.
                    Mouse.OverrideCursor = Cursors.Arrow;
                    if (WindowDialogBox.ShowDialogBox("This will remove all " + standardCustom + " special logic functions in the connected DZC controller. Proceed?", "No", "Yes"))
                    {
                        Mouse.OverrideCursor = Cursors.Wait;
                        if (isStandard)
                        {
                            if (Classes.ZoneController.ControllerConnected)
                            {
                                // Clears in memory first, then writes the whole parameter object.
                                // The result of the write picks the toast, and the in-memory
                                // object stays cleared either way.
                                RemoveAllStandardSpecialLogic(ref MainWindow.dualZoneController.Module_Parameter_Object);
                                if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                }
                                else
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                                }
                            }
                            else
                            {
                                // Offline, only the offline copy is cleared and nothing is
                                // written, so the success toast refers to the offline data.
                                RemoveAllStandardSpecialLogic(ref MainWindow.dualZoneController.Offline_Module_Parameter_Object);
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                            }
                        }
                        else
                        {
                            if (ZoneController.ControllerConnected)
                            {
                                // Custom removal also clears the G3 arrays of the current
                                // controller before the block object is written.
                                RemoveAllCustomSpecialLogic(ref MainWindow.dualZoneController.Module_Logic_Block_Object);

                                if (MainWindow.dualZoneController.WriteLogicBlocksToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId))
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                                }
                                else
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                                }
                            }
                            else
                            {
                                RemoveAllCustomSpecialLogic(ref MainWindow.dualZoneController.Offline_Module_Logic_Block_Object);
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                            }
                        }
                    }
                    // The frame is refreshed whether the user confirmed or declined.
                    mainWindow.UserControlFrame.Refresh();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - SpecialLogicFunctionEnhancedScreen", " ", err.Message, DateTime.Now.ToString());
            }
            finally
            { Save.IsEnabled = true; Mouse.OverrideCursor = Cursors.Arrow; }
        }

        /// <summary>
        /// Requires at least one selected entry, then hands the selection to the second page of the
        /// current mode. Standard mode passes the entry strings; custom mode shares the list box
        /// and count through SpecialLogicFunctionEnhancedScreen's static fields.
        /// </summary>
        private void Next_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (usedLocations == 0)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a Special Logic Function");
                    return;
                }
                if (isStandard)
                {
                    // OfType<string> keeps only string items, which is what every add path in this
                    // page inserts, including entries with the " *" suffix and those loaded from
                    // the blocks without it.
                    string[] tempArray = selectedSplLogicListbox.Items.OfType<string>().ToArray();
                    stdLogicCount = tempArray.Length;
                    NavigationService.Navigate(new SpecialLogicFunctionDZCScreen2(tempArray));
                }
                else
                {
                    SpecialLogicFunctionEnhancedScreen.selectedListBox = selectedSplLogicListbox;
                    SpecialLogicFunctionEnhancedScreen.usedLocations = selectedSplLogicListbox.Items.Count;
                    customLogicCount = selectedSplLogicListbox.Items.Count;
                    NavigationService.Navigate(new SpecialLogicFunctionEnhancedScreen2());
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Next_Click - SpecialLogicFunctionEnhancedScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Removal mode shows Save in place of Next, so the page commits a removal instead of
        /// continuing; the Unchecked handler swaps them back.
        /// </summary>
        private void RemoveSplLogicFunc_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                description.Text = "This will remove the current Special Logic Function from the connected DZC controller.";
                Save.Visibility = Visibility.Visible;
                Next.Visibility = Visibility.Hidden;
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RemoveSplLogicFunc_Checked - SpecialLogicFunctionEnhancedScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        private void RemoveSplLogicFunc_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                Save.Visibility = Visibility.Hidden;
                Next.Visibility = Visibility.Visible;
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RemoveSplLogicFunc_Checked - SpecialLogicFunctionEnhancedScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Copies the highlighted available entry into the selected list while there is room: 4
        /// locations in standard mode, 5 in custom. With 4 of 5 used in custom mode, one more add
        /// gives "5 of 5" and the next attempt shows the warning. Nothing prevents the same entry
        /// from being added twice, and each copy takes a location.
        /// </summary>
        private void AddSplLogicFunction_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                int maxNumOfSplFunc = 4;
                if (!isStandard)
                { maxNumOfSplFunc = 5; }

                if (splLogicListBox.SelectedItem != null)
                {
                    string tempString = splLogicListBox.SelectedItem.ToString();
                    if (usedLocations < maxNumOfSplFunc)
                    {
                        usedLocations++;
                        selectedSplLogicListbox.Items.Add(tempString);

                        if (isStandard)
                        {
                            availabilityLbl.Content = usedLocations.ToString() + " of 4 locations currently used";
                            stdLogicCount = usedLocations;
                        }
                        else
                        {
                            availabilityLbl.Content = usedLocations.ToString() + " of 5 locations currently used";
                            customLogicCount = usedLocations;
                        }
                        
                        // After the increment this always holds; it switches the page back to Next
                        // and the standard description, while the removal box keeps whatever
                        // checked state it had.
                        if (usedLocations > 0)
                        {
                            Save.Visibility = Visibility.Hidden;
                            Next.Visibility = Visibility.Visible;
                            description.Text = "This installer allows you to select special logic functions that will modify the behavior of your EZLogic® Zone Controller.";
                        }
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("The maximum number of special logic functions has been reached");
                    }
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AddSplLogicFunction_Click - SpecialLogicFunctionEnhancedScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Removes the highlighted selected entry and frees one location. Items.Remove drops the
        /// first item equal to the string, so with two equal entries the first one is removed.
        /// </summary>
        private void RemoveSplLogicFunction_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (selectedSplLogicListbox.SelectedItem != null)
                {
                    string tempString = selectedSplLogicListbox.SelectedItem.ToString();

                    usedLocations--;
                    selectedSplLogicListbox.Items.Remove(tempString);

                    if (isStandard)
                    {
                        if (usedLocations < 4)
                        { addSplLogicFunction.IsEnabled = true; }
                        availabilityLbl.Content = usedLocations.ToString() + " of 4 locations currently used";
                        stdLogicCount = usedLocations;
                    }
                    else
                    {
                        if (usedLocations < 5)
                        { addSplLogicFunction.IsEnabled = true; }
                        availabilityLbl.Content = usedLocations.ToString() + " of 5 locations currently used";
                        customLogicCount = usedLocations;
                    }

                    // When the list empties, the page moves to removal mode: the box is checked
                    // and locked and Save is shown, so the only way forward is saving a removal of
                    // all functions. Setting IsChecked raises Checked when the value changes, and
                    // the handler is also called directly, so it may run twice, repeating the same
                    // assignments.
                    if (usedLocations == 0)
                    {
                        removeSplLogicFunc.IsChecked = true;
                        removeSplLogicFunc.IsEnabled = false;
                        RemoveSplLogicFunc_Checked(sender, e);

                        Save.Visibility = Visibility.Visible;
                        Next.Visibility = Visibility.Hidden;
                    }
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RemoveSplLogicFunction_Click - SpecialLogicFunctionEnhancedScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Mirror of colorStandardBtn, highlighting customBtn and resetting standardBtn.
        /// </summary>
        private void colorCustomBtn()
        {
            try
            {
                customBtn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                customBtn.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 00));

                standardBtn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                standardBtn.Background = new SolidColorBrush(Color.FromArgb(255, 234, 234, 234));
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "colorCustomBtn - SingulateSlug", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Prepares custom mode by emptying both lists and zeroing the count; it is the only place
        /// isStandard becomes false.
        /// </summary>
        private void ResetElements()
        {
            isStandard = false;
            splLogicListBox.Items.Clear();
            selectedSplLogicListbox.Items.Clear();
            usedLocations = 0;
            splLogicListBox.Items.Refresh();
            selectedSplLogicListbox.Items.Refresh();
        }

        /// <summary>
        /// When the pointer enters the highlighted mode button and it shows the highlight colors
        /// (#FFE9F0F0 is 233,240,240 and #FF60C800 is 96,200,0 in WPF brush notation), its text
        /// turns dark; any other button is left as it is.
        /// </summary>
        private void ButtonMouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button button = sender as Button;

                if (buttonName == button.Name)
                {
                    if (button.Foreground.ToString() == "#FFE9F0F0" && button.Background.ToString() == "#FF60C800")
                    {
                        button.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - ZoneOutputModeScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Restores the text color of each Button in buttonGrid. The highlighted one gets its light
        /// text back if it was darkened (#FF1C1C1C is 28,28,28) while its background is still the
        /// highlight green, and every other button gets dark text.
        /// </summary>
        private void ButtonMouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                foreach (object child in buttonGrid.Children)
                {
                    if (child is Button)
                    {
                        Button tempButton = child as Button;

                        if (tempButton.Name == buttonName)
                        {
                            if (tempButton.Foreground.ToString() == "#FF1C1C1C" && tempButton.Background.ToString() == "#FF60C800")
                            {
                                tempButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            tempButton.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - ZoneOutputModeScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
    }
}
