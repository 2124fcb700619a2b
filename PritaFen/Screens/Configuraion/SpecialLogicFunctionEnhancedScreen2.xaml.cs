/*
 * Walks the user through each special logic function chosen on the previous screen, one view per
 * function, and writes each function's logic blocks into the controller's parameter arrays. The
 * constructor builds the list of chosen names and lays out the first one from its XML file. Each
 * Save writes the shown function from the next free block, advances the shared loopIndex, and then
 * either lays out the next function or finishes. Finishing clears leftover registers, applies
 * per-function side settings, and sends the result to a connected controller or keeps it offline.
 * blocksUsed and currentLogic carry state from CreateLayout through Save_Click into WriteNewLogic,
 * so a function must be shown before it is written; for dual zone targets the byte registers are
 * also unpacked into per-bit Logic_Block records.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Navigation;
using System.Windows.Shapes;
using System.Xml.Linq;
using System.Text.RegularExpressions;
using PritaFen.Classes;
using System.Windows.Threading;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for SpecialLogicFunctionEnhancedScreen2.xaml
    /// </summary>
    public partial class SpecialLogicFunctionEnhancedScreen2 : Page
    {
        /// <summary>
        /// Set to 2 when a loading zone is loaded and advanced by one on each save.
        /// </summary>
        private int startIndex = 0;
        /// <summary>
        /// Static, so every instance of this page shares it; the constructor resets it to 0 and
        /// Save_Click advances it after each function is written.
        /// </summary>
        public static int loopIndex = 0; //Used to iterate through all selected special logic
        /// <summary>
        /// Index of the next free logic block. WriteNewLogic starts writing here and adds one per
        /// block it writes, so with a loading zone loaded blocks 0 and 1 are left as they are and
        /// the first function begins at block 2.
        /// </summary>
        private int blocksUsed = 0;
        /// <summary>
        /// True when the shown function's textbox was seeded from a timer value; Save_Click then
        /// requires an integer in it, and the one-block timer write takes its value from it.
        /// </summary>
        private bool isTextboxPresent = false;
        /// <summary>
        /// Null if the application's main window is not a MainWindow; used here only to refresh the
        /// hosting frame.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Names of the chosen functions in list order, without the loading zone; loopIndex indexes
        /// into it.
        /// </summary>
        List<string> selectedFunctions = new List<string>();
        /// <summary>
        /// Name of the function last laid out by CreateLayout; WriteNewLogic looks up its file by
        /// this name, so it must be set before a save.
        /// </summary>
        string currentLogic = string.Empty;
        /// <summary>
        /// Prepares the page for the first chosen function. Any exception is logged rather than
        /// thrown, and the finally block restores the cursor either way.
        /// </summary>
        public SpecialLogicFunctionEnhancedScreen2()
        {

            try
            {
                InitializeComponent();

                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait; //Sets Cursor To Hour Glass

                // Starts from the first chosen function each time the page is created, since the
                // static index may still hold a count from an earlier visit.
                loopIndex = 0;

                //Account For Loading Zone
                if (MainWindow.loadingZoneLoaded)
                {
                    // A loaded loading zone occupies two blocks, so writing begins at block 2.
                    startIndex = 2;
                    blocksUsed = 2;
                }

                // Must run first, because LoadSelectedSpecialLogic reads the list this fills.
                GetSelectedFunctionsIndex();
                LoadSelectedSpecialLogic();
            }
            catch (Exception ex)
            {

                // Failures are only written to the log with the model number and the method name;
                // the page keeps whatever was laid out before the exception.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SpecialLogicFunctionEnhancedScreen2", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow; //Resets Cursor To Pointer
            }
        }

        /// <summary>
        /// Matches each item of the previous screen's selected list against
        /// MainWindow.splLogicList. Items appear as the name followed by the block count in
        /// parentheses, so an item "Zone Kill (1)" matches an entry named Zone Kill with
        /// NumOfBlocks 1 and adds "Zone Kill". An item with no match is skipped, and an item listed
        /// twice is added twice.
        /// </summary>
        private void GetSelectedFunctionsIndex()
        {
            try
            {
                for (int i = 0; i < SpecialLogicFunctionEnhancedScreen.selectedListBox.Items.Count; i++)
                {
                    for (int j = 0; j < MainWindow.splLogicList.Count; j++)
                    {
                        // Items containing Loading Zone are never added; their blocks are
                        // accounted for by the offsets set in the constructor.
                        if (SpecialLogicFunctionEnhancedScreen.selectedListBox.Items[i].ToString() == MainWindow.splLogicList[j].Name + " (" + MainWindow.splLogicList[j].NumOfBlocks.ToString() + ")" && !SpecialLogicFunctionEnhancedScreen.selectedListBox.Items[i].ToString().Contains("Loading Zone"))
                        {
                            selectedFunctions.Add(MainWindow.splLogicList[j].Name);
                            // Stops at the first matching entry, so each item adds at most one
                            // name.
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {

                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetSelectedFunctionsIndex - SpecialLogicFunctionEnhancedScreen2", " ", ex.Message, DateTime.Now.ToString());
            }
        }



        /// <summary>
        /// Blocks any typed input holding a character outside 0 to 9 by marking the event handled.
        /// Save_Click still parses the text, which catches an empty box.
        /// </summary>
        private void SplLogicTextbox_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                // For example "5" has no match and is accepted, while "a" or "5a" matches and is
                // rejected.
                e.Handled = new Regex("[^0-9]+").IsMatch(e.Text);
            }
            catch (Exception ex)
            {

                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SplLogicTextbox_PreviewTextInput - SpecialLogicFunctionEnhancedScreen2", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        //Loops through the selected logics and loads their screens
        private void LoadSelectedSpecialLogic()
        {
            try
            {
                // The break means only the function at loopIndex is laid out, despite the loop;
                // once loopIndex reaches the end of the list nothing is shown.
                for (int i = loopIndex; i < selectedFunctions.Count; i++)
                {
                    CreateLayout(selectedFunctions[i]);
                    break;
                }
            }
            catch (Exception ex)
            {

                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadSelectedSpecialLogic - SpecialLogicFunctionEnhancedScreen2", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        //Creates the layouts for a Special Logic Function
        private void CreateLayout(String logic)
        {
            // Stored before the file search, so a later save writes this name even when no file
            // matches it here.
            currentLogic = logic;
            // The layout text is read from the Gen3 folder; WriteNewLogic chooses between this
            // folder and the DZC folder when writing.
            var specialLogics = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory + @"logic\Gen3_SpecialLogic");

            foreach (var specialLogic in specialLogics)
            {
                // Cleared for each file examined, so it ends true only when the matching file
                // seeds a timer.
                isTextboxPresent = false;

                // Strips a four-character extension and then the directory, comparing only the
                // bare name; a path ending in "Zone Kill.xml" yields "Zone Kill". The break below
                // ends the search at the first match.
                if (currentLogic == System.IO.Path.GetFileName(specialLogic.Substring(0, specialLogic.Length - 4)))
                {
                    XElement root = XElement.Load(specialLogic);

                    if (root.Element("elements") != null)
                    {
                        var elements = from el in root.Elements("elements")
                                       select (XElement)el;

                        // Each child of the elements node names its slot by position and type.
                        // Positions 1 to 3 must be labels and fill the title, subtitle and
                        // description, and position 4 must be a textbox. Other pairs are ignored;
                        // a child missing the position, type or name attribute throws, and the
                        // caller logs the exception.
                        foreach (var el in elements.Elements())
                        {
                            int position = Convert.ToInt32(el.Attribute("position").Value);

                            string type = el.Attribute("type").Value;

                            string name = el.Attribute("name").Value;

                            if (position == 1 && type == "label")
                            {
                                splLogicTitle.Content = el.Value.ToString();
                            }
                            else if (position == 2 && type == "label")
                            {
                                splLogicSubtitle.Content = el.Value.ToString();
                            }
                            else if (position == 3 && type == "label")
                            {
                                splLogicDescription.Text = el.Value.ToString();
                            }
                            else if (position == 4 && type == "textbox")
                            {
                                splLogicTextboxLbl.Text = el.Value.ToString();

                                // An empty text means the function takes no user value, so the
                                // textbox is hidden and isTextboxPresent stays false.
                                if (el.Value.ToString().Length > 0)
                                {
                                    splLogicTextbox.Visibility = Visibility.Visible;

                                    if (root.Element("blocks") != null)
                                    {
                                        var blocks = from block in root.Elements("blocks")
                                                     select (XElement)block;

                                        // Only the first block is examined. If it has a timer,
                                        // that value seeds the textbox and marks it present;
                                        // without one the textbox is shown but not marked.
                                        foreach (var block in blocks.Elements())
                                        {
                                            if (block.Element("timer") != null)
                                            {
                                                splLogicTextbox.Text = block.Element("timer").Value;
                                                isTextboxPresent = true;
                                            }
                                            break;
                                        }
                                    }
                                }
                                else
                                {
                                    // Hidden rather than collapsed, so the textbox keeps its space
                                    // in the layout.
                                    splLogicTextbox.Visibility = Visibility.Hidden;
                                }
                            }
                        }

                    }
                    break;
                }
            }
        }


        /// <summary>
        /// Writes the shown function, then either moves to the next one or finishes the whole
        /// sequence. On every path, including the early return and any logged exception, the
        /// finally block re-enables Save and resets the cursor.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait; //Sets Cursor To Hour Glass

                Save.IsEnabled = false;
                // An empty or non-numeric value stops the save before anything is written.
                // loopIndex is not advanced, so the same function stays on screen.
                if (isTextboxPresent && !int.TryParse(splLogicTextbox.Text, out _))
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    return;
                }
                // WriteNewLogic advances blocksUsed by the blocks it writes, so the next function
                // starts directly after this one.
                WriteNewLogic(blocksUsed);

                bool passed = false;
                // Advanced only after the write, so the later call to LoadSelectedSpecialLogic
                // picks the next name.
                loopIndex++;
                startIndex++;

                // True only once the last chosen function has been written.
                if (selectedFunctions.Count == loopIndex)
                {
                    // Gen3 targets use blocks 0 to 3; the dual zone cases use blocks 0 to 4.
                    int endIndexRegister = 3;

                    //Reset all unused registers
                    if (ZoneController.ControllerConnected && MainWindow.controllerIsDZC || !ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4))
                    {
                        endIndexRegister = 4;
                    }

                    // Clears each block from the previous screen's usedLocations up to the last
                    // block inclusive. The cleared values match the clearing overload of
                    // WriteToRegisters: all zero except OutState, which is 0xF0.
                    for (int i = SpecialLogicFunctionEnhancedScreen.usedLocations; i <= endIndexRegister; i++)
                    {
                        // Resets go to the edited copy when a controller is connected and to the
                        // offline copy otherwise.
                        if (ZoneController.ControllerConnected)
                        {
                            MainWindow.EditController.G3Parameters.SetMask[i] = 0;
                            MainWindow.EditController.G3Parameters.SetPattern[i] = 0;
                            MainWindow.EditController.G3Parameters.ClearMask[i] = 0;
                            MainWindow.EditController.G3Parameters.ClearPattern[i] = 0;
                            MainWindow.EditController.G3Parameters.StateMask[i] = 0;
                            MainWindow.EditController.G3Parameters.StatePattern[i] = 0;
                            MainWindow.EditController.G3Parameters.OutDelay[i] = 0;
                            MainWindow.EditController.G3Parameters.OutState[i] = 0xF0;
                            MainWindow.EditController.G3Parameters.Flags[i] = 0;
                            MainWindow.EditController.G3Parameters.Timer[i] = 0;

                        }
                        else
                        {
                            MainWindow.OfflineController.G3Parameters.SetMask[i] = 0;
                            MainWindow.OfflineController.G3Parameters.SetPattern[i] = 0;
                            MainWindow.OfflineController.G3Parameters.ClearMask[i] = 0;
                            MainWindow.OfflineController.G3Parameters.ClearPattern[i] = 0;
                            MainWindow.OfflineController.G3Parameters.StateMask[i] = 0;
                            MainWindow.OfflineController.G3Parameters.StatePattern[i] = 0;
                            MainWindow.OfflineController.G3Parameters.OutDelay[i] = 0;
                            MainWindow.OfflineController.G3Parameters.OutState[i] = 0xF0;
                            MainWindow.OfflineController.G3Parameters.Flags[i] = 0;
                            MainWindow.OfflineController.G3Parameters.Timer[i] = 0;
                        }
                    }

                    // Updates the previous screen's count of taken locations. A connected Gen3, or
                    // an offline type other than 0 and 3, takes the count from loadedSplLogics;
                    // every other case takes it from the DZC screen.
                    if (ZoneController.ControllerConnected && !MainWindow.controllerIsDZC || !ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 0))
                    {
                        SpecialLogicFunctionEnhancedScreen.usedLocations = MainWindow.loadedSplLogics.Count;
                    }
                    else
                    {
                        SpecialLogicFunctionEnhancedScreen.usedLocations = SpecialLogicFunctionDZCScreen.usedLocations;
                    }

                    // Some functions also need controller settings beyond their logic blocks.
                    // These are applied only for a connected Gen3 or offline types 1 and 2.
                    if (ZoneController.ControllerConnected && !MainWindow.controllerIsDZC || !ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 1 || MainWindow.offlineControllerSelected == 2))
                    {
                        // This loop variable hides the currentLogic field, and every chosen
                        // function is checked, not only the one last shown.
                        foreach (var currentLogic in selectedFunctions)
                        {
                            if (currentLogic == "High Speed Accumulation")
                            {
                                if (ZoneController.ControllerConnected)
                                {
                                    MainWindow.EditController.G3Parameters.ZoneOperatingMode = 0;
                                    MainWindow.EditController.G3Parameters.SingulateSlug = 2;
                                }
                                else
                                {
                                    MainWindow.OfflineController.G3Parameters.ZoneOperatingMode = 0;
                                    MainWindow.OfflineController.G3Parameters.SingulateSlug = 2;
                                }
                            }
                            else if (currentLogic == "PE Off Delay" || currentLogic == "PE On Delay")
                            {
                                // When connected, the aux output mode and polarity are written to
                                // the controller at once and the configuration is read back;
                                // offline they are only stored.
                                if (ZoneController.ControllerConnected)
                                {
                                    MainWindow.EditController.Configuration.AuxOutMode = 3;
                                    MainWindow.EditController.Configuration.LogicOutPolarity = 0;
                                    MainWindow.writeToController.WriteAuxOutModeInfo();
                                    MainWindow.writeToController.WriteLogicOutPolarityInfo();
                                    MainWindow.controllerInfo.GetConfigInfo();
                                }
                                else
                                {
                                    MainWindow.OfflineController.Configuration.AuxOutMode = 3;
                                    MainWindow.OfflineController.Configuration.LogicOutPolarity = 0;
                                }
                            }
                            else if (currentLogic == "Zone Kill" || currentLogic == "Zone Kill Active To Run")
                            {
                                // Same pattern for the aux input mode: written and read back when
                                // connected, only stored when offline.
                                if (ZoneController.ControllerConnected)
                                {
                                    MainWindow.EditController.Configuration.AuxInMode = 3;
                                    MainWindow.writeToController.WriteAuxInModeInfo();
                                    MainWindow.controllerInfo.GetConfigInfo();
                                }
                                else
                                {
                                    MainWindow.OfflineController.Configuration.AuxInMode = 3;
                                }
                            }
                        }
                    }

                    if (ZoneController.ControllerConnected)
                    {
                        if (!MainWindow.controllerIsDZC)
                        {
                            // Compares every element of EditController's WriteParameters with
                            // MyZoneController's and writes once, at the first difference. passed
                            // is set only by that write, so when nothing differs it stays false
                            // and the failure message is shown.
                            for (int i = 0; i <= MainWindow.MyZoneController.G3Parameters.WriteParameters.GetUpperBound(0); i++)
                            {
                                if (MainWindow.MyZoneController.G3Parameters.WriteParameters[i] != MainWindow.EditController.G3Parameters.WriteParameters[i])
                                {
                                    passed = MainWindow.writeToController.WriteParameterInfo();
                                    break;
                                }
                            }

                            if (passed)
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }

                            // Reads the parameters back after the attempt, whatever its result.
                            MainWindow.controllerInfo.GetParameterInfo();
                        }
                        else
                        {
                            // Unpacks the edited byte registers into the five block records, then
                            // sends the records to the connected zone address and DZC id.
                            WriteSpecialLogicToDZC(ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.EditController.G3Parameters);


                            //Write to the DZC
                            passed = MainWindow.dualZoneController.WriteLogicBlocksToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId);

                            if (passed)
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }

                            mainWindow.UserControlFrame.Refresh();
                        }
                    }
                    else
                    {
                        // Offline, only types 3 and 4 get per-bit block records. Every offline
                        // save reports success, since nothing is sent.
                        if (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
                        {
                            WriteSpecialLogicToDZC(ref MainWindow.dualZoneController.Offline_Module_Logic_Block_Object, MainWindow.OfflineController.G3Parameters);
                        }

                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                    }

                    // Refreshes the hosting frame once the sequence is complete.
                    mainWindow.UserControlFrame.Refresh();
                }
                else
                {
                    // Functions remain, so the one now at loopIndex is laid out on this same page.
                    LoadSelectedSpecialLogic();
                }
            }
            catch (Exception ex)
            {

                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - SpecialLogicFunctionEnhancedScreen2", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow; //Resets Cursor To Pointer
            }
        }

        /// <summary>
        /// Refreshes the frame and navigates to a new instance of the selection screen. loopIndex
        /// is reset the next time this page is created, so progress through the list starts over.
        /// </summary>
        private void Back_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                mainWindow.UserControlFrame.Refresh();
                NavigationService.Navigate(new SpecialLogicFunctionEnhancedScreen());
            }
            catch (Exception ex)
            {

                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Back_Click - SpecialLogicFunctionEnhancedScreen2", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /*  System stores for each Special Logic Function the number of logic blocks it uses and their
         *  logic values. Based on its number of blocks the correct logic is chosen and writen to the
         *  first free logic block location.
         *  
         *  Example
         *  Photo eye combine function uses 2 logic blocks. Direction Change uses 1 logic block. System 
         *  has Photo eye combine function selected first. Photo eye combine is writen to Logic Block 0 & 1.
         *  Direction Change is writen to Logic Block 2.
         */
        public void WriteNewLogic(int startBlock)
        {
            XElement loadedFunction = null; //This stores the .XML of the loaded selected special logic function

            // loadedFunction stays null when no file matches currentLogic. numOfBlocks then stays
            // 0, every pass below clears its block, and the null is never read.
            int numOfBlocks = 0;

            G3Parameters g3Params;

            // Writes go to the edited copy when connected and to the offline copy otherwise.
            if (ZoneController.ControllerConnected)
            {
                 g3Params = MainWindow.EditController.G3Parameters;
            }
            else
            {
                g3Params = MainWindow.OfflineController.G3Parameters;
            }

            var specialLogics = new string[] { };

            // DZC targets read block values from a separate folder, so the same function name can
            // map to different register contents.
            if (ZoneController.ControllerConnected && MainWindow.controllerIsDZC || !ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4))
            {
                specialLogics = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory + @"logic\DZC_SpecialLogic");
            }
            else
            {
                specialLogics = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory + @"logic\Gen3_SpecialLogic");
            }

            foreach (var specialLogic in specialLogics)
            {
                if (currentLogic == System.IO.Path.GetFileName(specialLogic.Substring(0, specialLogic.Length - 4)))
                {
                    loadedFunction = XElement.Load(specialLogic);
                    // Gives how many of the file's block elements are written; a missing
                    // blocksRequired element throws, and Save_Click's handler logs it.
                    numOfBlocks = Convert.ToInt32(loadedFunction.Element("blocksRequired").Value);
                    break; //Exit FOR loop
                }
            }

            // Last block index that is written or cleared.
            int endIndexLogicBlock = 3;

            //Isn't a Gen3
            if (ZoneController.ControllerConnected && MainWindow.controllerIsDZC || !ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4))
            {
                endIndexLogicBlock = 4;
            }

            // The number of passes is fixed on entry, so blocks startBlock to endIndexLogicBlock
            // are each visited once: the first numOfBlocks get the file's blocks in order and the
            // rest are cleared. Example on a controller whose last block is 3, with blocksUsed 0
            // and a one-block function: block 0 is written, blocks 1 to 3 are cleared, and the
            // loop ends with blocksUsed 1.
            int lastPass = endIndexLogicBlock - startBlock;
            // When startBlock is already past the last block, lastPass is negative and nothing is
            // written or cleared.
            for (int i = 0; i <= lastPass; i++)
            {
                //Only the first logic must use 1 or 2 logic block(s)
                if (i < numOfBlocks)
                {
                    // A file without a blocks node writes nothing on these passes and does not
                    // advance blocksUsed.
                    if (loadedFunction.Element("blocks") != null)
                    {
                        var blocks = from block in loadedFunction.Elements("blocks")
                                     select (XElement)block;

                        // Only the i-th <block> element of the file is written to the startBlock
                        // index on this pass, and blocksUsed counts it.
                        foreach (var block in blocks.Elements().Skip(i).Take(1))
                        {
                            // Each child of a block is one register, named by its element name,
                            // which WriteToRegisters maps to an array.
                            var registers = block.Elements();

                            foreach (var register in registers)
                            {
                                // numOfBlocks is passed so the timer branch can choose between the
                                // file value and the textbox value.
                                WriteToRegisters(g3Params, register, startBlock, numOfBlocks);
                            }
                            blocksUsed++;//Keeps track of the number of logic blocks used by the selected special logic functions
                        }
                    }
                }
                else
                {
                    //Don't load anything and clear what is there
                    WriteToRegisters(g3Params, startBlock);
                }
                // startBlock advances on every pass, written or cleared, while blocksUsed advances
                // only for written blocks.
                startBlock++;
            }
        }

        /// <summary>
        /// Returns one block to its empty state: every register 0 except OutState, which is set to
        /// 0xF0, matching the reset in Save_Click.
        /// </summary>
        private void WriteToRegisters(G3Parameters g3Params, int index)
        {
            g3Params.SetMask[index] = 0;
            g3Params.SetPattern[index] = 0;
            g3Params.ClearMask[index] = 0;
            g3Params.ClearPattern[index] = 0;
            g3Params.StateMask[index] = 0;
            g3Params.StatePattern[index] = 0;
            g3Params.OutDelay[index] = 0;
            g3Params.OutState[index] = 0xF0;
            g3Params.Flags[index] = 0;
            g3Params.Timer[index] = 0;
        }

        /// <summary>
        /// Stores one register element at block index. Every register except timer holds an
        /// eight-character bit string; timer holds a plain number.
        /// </summary>
        private void WriteToRegisters(G3Parameters g3Params, XElement register, int index, int numOfBlocks)
        {
            string regName = register.Name.ToString();

            Byte bitTestResult = 0;

            //Timer is not a bit register
            if (regName != "timer")
            {
                string formattedValue = register.Value;

                string[] bits = new string[formattedValue.Length];

                for (int i = 0; i < formattedValue.Length; i++)
                {
                    bits[i] = formattedValue[i].ToString();
                }

                // The first character is bit 0 and the eighth is bit 7, so "10000001" gives 1 +
                // 128 = 129 and "11000000" gives 1 + 2 = 3. Characters past the eighth are
                // ignored. A shorter value throws IndexOutOfRangeException, and a non-digit
                // character makes Convert.ToInt32 throw.
                bitTestResult = (byte)(Convert.ToInt32(bits[0]) +
                    Convert.ToInt32(bits[1]) * 2 +
                    Convert.ToInt32(bits[2]) * 4 +
                    Convert.ToInt32(bits[3]) * 8 +
                    Convert.ToInt32(bits[4]) * 16 +
                    Convert.ToInt32(bits[5]) * 32 +
                    Convert.ToInt32(bits[6]) * 64 +
                    Convert.ToInt32(bits[7]) * 128);
            }

            // A register name not listed below is computed but not stored.
            if (regName == "setMask")
            {
                g3Params.SetMask[index] = bitTestResult;
            }
            else if (regName == "setPattern")
            {
                g3Params.SetPattern[index] = bitTestResult;
            }
            else if (regName == "clearMask")
            {
                g3Params.ClearMask[index] = bitTestResult;
            }
            else if (regName == "clearPattern")
            {
                g3Params.ClearPattern[index] = bitTestResult;
            }
            else if (regName == "stateMask")
            {
                g3Params.StateMask[index] = bitTestResult;
            }
            else if (regName == "statePattern")
            {
                g3Params.StatePattern[index] = bitTestResult;
            }
            else if (regName == "outDelayPattern")
            {
                g3Params.OutDelay[index] = bitTestResult;
            }
            else if (regName == "outStatePattern")
            {
                g3Params.OutState[index] = bitTestResult;
            }
            else if (regName == "flags")
            {
                g3Params.Flags[index] = bitTestResult;
            }
            else if (regName == "timer")
            {
                //If the loaded functions uses 1 block then use register values
                if (numOfBlocks == 1)
                {
                    if (isTextboxPresent)
                    {
                        g3Params.Timer[index] = Convert.ToInt32(splLogicTextbox.Text) / 5;
                    }
                    else
                    {
                        g3Params.Timer[index] = (Int32)(Convert.ToInt32(register.Value) / 5);
                    }
                }
                else//Otherwise use the register values convert for first block and use selcted value from dynamic textbox for second block
                if (numOfBlocks > 1)
                {
                    //Block register for timer value
                    if (index < numOfBlocks)
                    {
                        g3Params.Timer[index] = (Int32)(Convert.ToInt32(register.Value) / 5);
                    }
                    else
                    {
                        g3Params.Timer[index] = (Int32)(Convert.ToInt32(splLogicTextbox.Text) / 5);
                    }
                }
            }
        }

        /// <summary>
        /// Copies blocks 0 to 4 from the byte registers into per-bit records, so each register
        /// array needs at least five entries. The destination is chosen inside WriteToDZCLogicBlock
        /// by ControllerConnected, not by logicObject.
        /// </summary>
        public static void WriteSpecialLogicToDZC(ref EZPLus_Logic_Block_Object logicObject, G3Parameters g3Params)
        {

            for (int i = 0; i < 5; i++)
            {
                Logic_Block logicBlock = CopyOneSpecialLogicBlock(ref logicObject, g3Params, i);
                WriteToDZCLogicBlock(ref logicBlock, i);
            }

        }

        /// <summary>
        /// Builds one record from block index by testing each register byte against masks 0x01 to
        /// 0x80 for bits D0 to D7; Convert.ToBoolean turns any nonzero result into true. SetMask
        /// 0x05 sets SetMask_D0 and SetMask_D2, and a cleared OutState of 0xF0 sets OutputState_D4
        /// to D7. Timer converts to a 16-bit unsigned value and throws OverflowException outside 0
        /// to 65535.
        /// </summary>
        public static Logic_Block CopyOneSpecialLogicBlock(ref EZPLus_Logic_Block_Object logicObject, G3Parameters g3Params, int index)
        {
            return new Logic_Block
            {
                SetMask_D0 = Convert.ToBoolean(g3Params.SetMask[index] & 0x01),
                SetMask_D1 = Convert.ToBoolean(g3Params.SetMask[index] & 0x02),
                SetMask_D2 = Convert.ToBoolean(g3Params.SetMask[index] & 0x04),
                SetMask_D3 = Convert.ToBoolean(g3Params.SetMask[index] & 0x08),
                SetMask_D4 = Convert.ToBoolean(g3Params.SetMask[index] & 0x10),
                SetMask_D5 = Convert.ToBoolean(g3Params.SetMask[index] & 0x20),
                SetMask_D6 = Convert.ToBoolean(g3Params.SetMask[index] & 0x40),
                SetMask_D7 = Convert.ToBoolean(g3Params.SetMask[index] & 0x80),
                SetPattern_D0 = Convert.ToBoolean(g3Params.SetPattern[index] & 0x01),
                SetPattern_D1 = Convert.ToBoolean(g3Params.SetPattern[index] & 0x02),
                SetPattern_D2 = Convert.ToBoolean(g3Params.SetPattern[index] & 0x04),
                SetPattern_D3 = Convert.ToBoolean(g3Params.SetPattern[index] & 0x08),
                SetPattern_D4 = Convert.ToBoolean(g3Params.SetPattern[index] & 0x10),
                SetPattern_D5 = Convert.ToBoolean(g3Params.SetPattern[index] & 0x20),
                SetPattern_D6 = Convert.ToBoolean(g3Params.SetPattern[index] & 0x40),
                SetPattern_D7 = Convert.ToBoolean(g3Params.SetPattern[index] & 0x80),
                ClearMask_D0 = Convert.ToBoolean(g3Params.ClearMask[index] & 0x01),
                ClearMask_D1 = Convert.ToBoolean(g3Params.ClearMask[index] & 0x02),
                ClearMask_D2 = Convert.ToBoolean(g3Params.ClearMask[index] & 0x04),
                ClearMask_D3 = Convert.ToBoolean(g3Params.ClearMask[index] & 0x08),
                ClearMask_D4 = Convert.ToBoolean(g3Params.ClearMask[index] & 0x10),
                ClearMask_D5 = Convert.ToBoolean(g3Params.ClearMask[index] & 0x20),
                ClearMask_D6 = Convert.ToBoolean(g3Params.ClearMask[index] & 0x40),
                ClearMask_D7 = Convert.ToBoolean(g3Params.ClearMask[index] & 0x80),
                ClearPattern_D0 = Convert.ToBoolean(g3Params.ClearPattern[index] & 0x01),
                ClearPattern_D1 = Convert.ToBoolean(g3Params.ClearPattern[index] & 0x02),
                ClearPattern_D2 = Convert.ToBoolean(g3Params.ClearPattern[index] & 0x04),
                ClearPattern_D3 = Convert.ToBoolean(g3Params.ClearPattern[index] & 0x08),
                ClearPattern_D4 = Convert.ToBoolean(g3Params.ClearPattern[index] & 0x10),
                ClearPattern_D5 = Convert.ToBoolean(g3Params.ClearPattern[index] & 0x20),
                ClearPattern_D6 = Convert.ToBoolean(g3Params.ClearPattern[index] & 0x40),
                ClearPattern_D7 = Convert.ToBoolean(g3Params.ClearPattern[index] & 0x80),
                StateMask_D0 = Convert.ToBoolean(g3Params.StateMask[index] & 0x01),
                StateMask_D1 = Convert.ToBoolean(g3Params.StateMask[index] & 0x02),
                StateMask_D2 = Convert.ToBoolean(g3Params.StateMask[index] & 0x04),
                StateMask_D3 = Convert.ToBoolean(g3Params.StateMask[index] & 0x08),
                StateMask_D4 = Convert.ToBoolean(g3Params.StateMask[index] & 0x10),
                StateMask_D5 = Convert.ToBoolean(g3Params.StateMask[index] & 0x20),
                StateMask_D6 = Convert.ToBoolean(g3Params.StateMask[index] & 0x40),
                StateMask_D7 = Convert.ToBoolean(g3Params.StateMask[index] & 0x80),
                StatePattern_D0 = Convert.ToBoolean(g3Params.StatePattern[index] & 0x01),
                StatePattern_D1 = Convert.ToBoolean(g3Params.StatePattern[index] & 0x02),
                StatePattern_D2 = Convert.ToBoolean(g3Params.StatePattern[index] & 0x04),
                StatePattern_D3 = Convert.ToBoolean(g3Params.StatePattern[index] & 0x08),
                StatePattern_D4 = Convert.ToBoolean(g3Params.StatePattern[index] & 0x10),
                StatePattern_D5 = Convert.ToBoolean(g3Params.StatePattern[index] & 0x20),
                StatePattern_D6 = Convert.ToBoolean(g3Params.StatePattern[index] & 0x40),
                StatePattern_D7 = Convert.ToBoolean(g3Params.StatePattern[index] & 0x80),
                OutputDelay_D0 = Convert.ToBoolean(g3Params.OutDelay[index] & 0x01),
                OutputDelay_D1 = Convert.ToBoolean(g3Params.OutDelay[index] & 0x02),
                OutputDelay_D2 = Convert.ToBoolean(g3Params.OutDelay[index] & 0x04),
                OutputDelay_D3 = Convert.ToBoolean(g3Params.OutDelay[index] & 0x08),
                OutputDelay_D4 = Convert.ToBoolean(g3Params.OutDelay[index] & 0x10),
                OutputDelay_D5 = Convert.ToBoolean(g3Params.OutDelay[index] & 0x20),
                OutputDelay_D6 = Convert.ToBoolean(g3Params.OutDelay[index] & 0x40),
                OutputDelay_D7 = Convert.ToBoolean(g3Params.OutDelay[index] & 0x80),
                OutputState_D0 = Convert.ToBoolean(g3Params.OutState[index] & 0x01),
                OutputState_D1 = Convert.ToBoolean(g3Params.OutState[index] & 0x02),
                OutputState_D2 = Convert.ToBoolean(g3Params.OutState[index] & 0x04),
                OutputState_D3 = Convert.ToBoolean(g3Params.OutState[index] & 0x08),
                OutputState_D4 = Convert.ToBoolean(g3Params.OutState[index] & 0x10),
                OutputState_D5 = Convert.ToBoolean(g3Params.OutState[index] & 0x20),
                OutputState_D6 = Convert.ToBoolean(g3Params.OutState[index] & 0x40),
                OutputState_D7 = Convert.ToBoolean(g3Params.OutState[index] & 0x80),
                Flags_D0 = Convert.ToBoolean(g3Params.Flags[index] & 0x01),
                Flags_D1 = Convert.ToBoolean(g3Params.Flags[index] & 0x02),
                Flags_D2 = Convert.ToBoolean(g3Params.Flags[index] & 0x04),
                Flags_D3 = Convert.ToBoolean(g3Params.Flags[index] & 0x08),
                Flags_D4 = Convert.ToBoolean(g3Params.Flags[index] & 0x10),
                Flags_D5 = Convert.ToBoolean(g3Params.Flags[index] & 0x20),
                Flags_D6 = Convert.ToBoolean(g3Params.Flags[index] & 0x40),
                Flags_D7 = Convert.ToBoolean(g3Params.Flags[index] & 0x80),
                Timer = Convert.ToUInt16(g3Params.Timer[index])
            };
        }

        //Write to DZC logic block
        public static void WriteToDZCLogicBlock(ref Logic_Block block, int index)
        {
            // Indexes 0 to 4 go to the matching named field, and any other index lands on
            // Logic_Block_4. Each case writes to the online object when a controller is connected
            // and to the offline one otherwise.
            switch (index)
            {
                case 0:

                    if (ZoneController.ControllerConnected)
                    {
                        MainWindow.dualZoneController.Module_Logic_Block_Object.Logic_Block_0 = block;
                    }
                    else
                    {
                        MainWindow.dualZoneController.Offline_Module_Logic_Block_Object.Logic_Block_0 = block;
                    }
                    break;
                case 1:

                    if (ZoneController.ControllerConnected)
                    {
                        MainWindow.dualZoneController.Module_Logic_Block_Object.Logic_Block_1 = block;
                    }
                    else
                    {
                        MainWindow.dualZoneController.Offline_Module_Logic_Block_Object.Logic_Block_1 = block;
                    }
                    break;
                case 2:

                    if (ZoneController.ControllerConnected)
                    {
                        MainWindow.dualZoneController.Module_Logic_Block_Object.Logic_Block_2 = block;
                    }
                    else
                    {
                        MainWindow.dualZoneController.Offline_Module_Logic_Block_Object.Logic_Block_2 = block;
                    }
                    break;
                case 3:

                    if (ZoneController.ControllerConnected)
                    {
                        MainWindow.dualZoneController.Module_Logic_Block_Object.Logic_Block_3 = block;
                    }
                    else
                    {
                        MainWindow.dualZoneController.Offline_Module_Logic_Block_Object.Logic_Block_3 = block;
                    }
                    break;
                case 4:

                    if (ZoneController.ControllerConnected)
                    {
                        MainWindow.dualZoneController.Module_Logic_Block_Object.Logic_Block_4 = block;
                    }
                    else
                    {
                        MainWindow.dualZoneController.Offline_Module_Logic_Block_Object.Logic_Block_4 = block;
                    }
                    break;
                default:

                    if (ZoneController.ControllerConnected)
                    {
                        MainWindow.dualZoneController.Module_Logic_Block_Object.Logic_Block_4 = block;
                    }
                    else
                    {
                        MainWindow.dualZoneController.Offline_Module_Logic_Block_Object.Logic_Block_4 = block;
                    }

                    break;
            }
        }
    }
}
