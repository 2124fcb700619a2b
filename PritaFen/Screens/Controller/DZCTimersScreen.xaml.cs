/*
 * Shows and edits the timer values of a dual-zone controller's special logic functions. Slots 0-3
 * are its four standard logic blocks and slots 4-8 hold up to five custom logics from
 * MainWindow.loadedSplLogics. The constructor chooses the live or offline parameter objects once,
 * based on ZoneController.ControllerConnected. It fills the shared nine-slot arrays specialLogics
 * and timers through CheckForStandardSpecialLogics and the custom-logic loop, then calls
 * AssignValues to push them into XAML controls named "blockN", "blockNLogic", "blockNMinus" and so
 * on. The plus and minus handlers step each text box within fixed ranges. Save turns the text back
 * into a time base and multiplier for slots 0-3, and into g3Params.Timer values for slots 4-8,
 * then writes them to the zone or to the offline objects. Cancel rebuilds the arrays from
 * dzcParams and calls AssignValues again.
 */
using PritaFen.Classes;
using PritaFen.Screens.Configuraion;
using PritaFen.Windows;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Imaging;

namespace PritaFen.Screens.Controller
{
    // Interaction logic for DZCTimerScreen.xaml
    public partial class DZCTimerScreen : Page
    {
        /// <summary>
        /// The standard-block parameter object chosen in the constructor, either the live
        /// Module_Parameter_Object or the offline one. Cancel reads the standard blocks back from
        /// this reference.
        /// </summary>
        EZPlus_Parameter_Object dzcParams;
        /// <summary>
        /// Holds the custom-logic timers in Timer, where one stored unit shows as 5 in the text
        /// boxes. Save writes into it before the logic blocks are built from the same source.
        /// </summary>
        G3Parameters g3Params;
        /// <summary>
        /// Nine logic names indexed like the controls block0 to block8: 0-3 are standard blocks 1-4
        /// and 4-8 are custom logics. "Empty", or null for unfilled custom slots, marks an unused
        /// slot.
        /// </summary>
        string[] specialLogics = new string[9];
        /// <summary>
        /// Mixed units by slot: slots 0-3 hold the raw Time_Base read from the block, while slots
        /// 4-8 hold the displayed value, which is g3Params.Timer times 5.
        /// </summary>
        int[] timers = new int[9];
        /// <summary>
        /// Only slots 0-3 are ever written; each holds Time_Base × multiplier × 5, the value shown
        /// for a standard block.
        /// </summary>
        int[] timer5ms = new int[9];
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Set by CheckForSpecialLogicFunctions to "Empty", "Multiple" or a single logic name.
        /// AssignValues uses it to choose between the warning and the grid, and Export uses it to
        /// refuse an empty export.
        /// </summary>
        string currentLogic = string.Empty;
        /// <summary>
        /// Indexed directly by a block's Logic_ID, so ID 0 maps to "Empty" and an ID above 8 throws
        /// IndexOutOfRangeException.
        /// </summary>
        string[] stdLogic = new string[] { "Empty", "Delay Upstream Zone Release", "High Performance Brake Pulse", "High Speed Accumulation",
                "PE Off Delay", "PE On Delay", "Brake Pulse", "Slide Through Accumulation", "Smart Singulate" };
        /// <summary>
        /// The six multiplier values in the same index order that GetMultiplierValue maps, so index
        /// 3 here and case 3 there both give 20.
        /// </summary>
        int[] multipliers = new int[] { 2, 4, 8, 20, 40, 80 };
        /// <summary>
        /// The construction order matters: the parameter objects are chosen first, then the
        /// standard slots are filled, then the custom slots, and only then is everything rendered.
        /// Any exception is logged and swallowed, so the page can appear half-filled.
        /// </summary>
        public DZCTimerScreen()
        {
            try
            {
                InitializeComponent();
                // The wait cursor set here is always reset in the finally block, even when loading
                // throws.
                Mouse.OverrideCursor = Cursors.Wait;
                //Check if controller is connected
                if (ZoneController.ControllerConnected)
                {
                    // Connected mode reads from the live module object and from EditController's
                    // G3 parameters; offline mode uses the offline counterparts below. Every later
                    // write in this page follows the same connection flag.
                    dzcParams = MainWindow.dualZoneController.Module_Parameter_Object;
                    g3Params = MainWindow.EditController.G3Parameters;
                }
                else
                {
                    dzcParams = MainWindow.dualZoneController.Offline_Module_Parameter_Object;
                    g3Params = MainWindow.OfflineController.G3Parameters;
                }
                // This runs before the custom loop because it fills slots 0-3 of the shared
                // arrays, writes the standard text boxes and sets currentLogic, all of which
                // AssignValues relies on.
                CheckForSpecialLogicFunctions(dzcParams);
                // count tracks how many loaded logics remain and loadCount how many slots have
                // been filled, starting at slot 4.
                if(MainWindow.loadedSplLogics.Count > 0)
                {
                    int count = MainWindow.loadedSplLogics.Count;
                    int loadCount = 0;
                    splLogicGrid.Visibility = Visibility.Visible;
                    // Copies at most five loaded logics into slots 4-8 and stops as soon as count
                    // reaches zero. For example, with two loaded logics, slots 4 and 5 are filled,
                    // loadCount ends at 2 and the loop exits early.
                    for (int i = 4; i <= 8; i++)
                    {
                        specialLogics[i] = MainWindow.loadedSplLogics[loadCount];
                        // Each stored timer unit is 5 in the display, so a Timer value of 40 shows
                        // as 200.
                        timers[i] = g3Params.Timer[loadCount] * 5;
                        loadCount++;
                        count--;
                        if (count == 0)
                            break;
                    }
                    // Starts right after the last filled slot. With two loaded logics, slots 6, 7
                    // and 8 are marked "Empty", set to 0 and have all their controls disabled.
                    for (int i = 4 + loadCount; i <= 8; i++)
                    {
                        specialLogics[i] = "Empty";
                        timers[i] = 0;
                        // Controls are looked up by the "block" + index + suffix naming pattern. A
                        // missing control gives null, and the property sets below then throw and
                        // are caught by the outer handler.
                        Border blockLbl = splLogicGrid.FindName("block" + i.ToString() + "Lbl") as Border;
                        Border blockSpl = splLogicGrid.FindName("block" + i.ToString() + "Spl") as Border;
                        Label blockLogic = splLogicGrid.FindName("block" + i.ToString() + "Logic") as Label;
                        Border blockTextbox = splLogicGrid.FindName("block" + i.ToString() + "Textbox") as Border;
                        TextBox block = splLogicGrid.FindName("block" + i.ToString()) as TextBox;
                        Button blockMinus = splLogicGrid.FindName("block" + i.ToString() + "Minus") as Button;
                        Button blockPlus = splLogicGrid.FindName("block" + i.ToString() + "Plus") as Button;

                        blockLogic.Content = "Empty";
                        block.Text = "0";
                        blockLbl.IsEnabled = false;
                        blockSpl.IsEnabled = false;
                        blockTextbox.IsEnabled = false;
                        block.IsEnabled = false;
                        blockMinus.IsEnabled = false;
                        blockPlus.IsEnabled = false;
                    }
                }
                else
                {
                    // With no custom logics loaded, all five custom slots are disabled. Their
                    // specialLogics entries stay null, which AssignValues treats the same as
                    // "Empty".
                    for (int i = 4; i <= 8; i++)
                    {
                        Border blockLbl = splLogicGrid.FindName("block" + i.ToString() + "Lbl") as Border;
                        Border blockSpl = splLogicGrid.FindName("block" + i.ToString() + "Spl") as Border;
                        Label blockLogic = splLogicGrid.FindName("block" + i.ToString() + "Logic") as Label;
                        Border blockTextbox = splLogicGrid.FindName("block" + i.ToString() + "Textbox") as Border;
                        TextBox block = splLogicGrid.FindName("block" + i.ToString()) as TextBox;
                        Button blockMinus = splLogicGrid.FindName("block" + i.ToString() + "Minus") as Button;
                        Button blockPlus = splLogicGrid.FindName("block" + i.ToString() + "Plus") as Button;

                        blockLogic.Content = "Empty";
                        block.Text = "0";
                        blockLbl.IsEnabled = false;
                        blockSpl.IsEnabled = false;
                        blockTextbox.IsEnabled = false;
                        block.IsEnabled = false;
                        blockMinus.IsEnabled = false;
                        blockPlus.IsEnabled = false;
                    }
                }

                // Renders all nine slots from the arrays filled above. For slots 0-3 this also
                // recomputes the shown value from the parameter object.
                AssignValues(specialLogics, timers, dzcParams);
            }
            catch (Exception e)
            {
                // Failures are logged under the "TimersScreen" tag and not rethrown, so a bad
                // Logic_ID or a missing control leaves the page partly populated rather than
                // failing construction.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "TimersScreen", " ", e.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }


        /// <summary>
        /// Combines the standard-block result with the logic reported by
        /// controllerInfo.IdentifyCurrentLogic. The four branches cover every pairing of "Empty"
        /// and non-"Empty", so currentLogic is always assigned.
        /// </summary>
        private void CheckForSpecialLogicFunctions(EZPlus_Parameter_Object dzcParams)
        {
            // This may itself return "Multiple" when two or more standard blocks are in use; that
            // value then passes through as a non-"Empty" name.
            string stdLogics = CheckForStandardSpecialLogics(dzcParams);
            string customLogic = MainWindow.controllerInfo.IdentifyCurrentLogic();//Check if DLUZR or CRLSD is running

            if (stdLogics == "Empty" && customLogic == "Empty")
            {
                currentLogic = "Empty";
            }
            else if (stdLogics != "Empty" && customLogic != "Empty")
            {
                // A standard logic and a custom logic active together are reported as "Multiple",
                // regardless of which ones they are.
                currentLogic = "Multiple";
            }
            else if (stdLogics != "Empty" && customLogic == "Empty")
            {
                currentLogic = stdLogics;
            }
            else if (stdLogics == "Empty" && customLogic != "Empty")
            {
                currentLogic = customLogic;
            }
        }
        /// <summary>
        /// When currentLogic is "Empty", it hides the grid and shows the warning. Otherwise it
        /// renders each of the nine slots and then shows the grid, overriding the visibility the
        /// constructor set.
        /// </summary>
        private void AssignValues(string[] specialLogics, int[] timers, EZPlus_Parameter_Object dzcParams)
        {
            if (currentLogic == "Empty")
            {
                warning.Visibility = Visibility.Visible;
                warningText.Visibility = Visibility.Visible;
                splLogicGrid.Visibility = Visibility.Collapsed;
            }
            else
            {
                // Iterates over all nine slots, so every name from block0 to block8 must resolve
                // to a control of the expected type.
                for (int i = 0; i < specialLogics.Length; i++)
                {
                    Border blockLbl = splLogicGrid.FindName("block" + i.ToString() + "Lbl") as Border;
                    Border blockSpl = splLogicGrid.FindName("block" + i.ToString() + "Spl") as Border;
                    Label blockLogic = splLogicGrid.FindName("block" + i.ToString() + "Logic") as Label;
                    TextBox block = splLogicGrid.FindName("block" + i.ToString()) as TextBox;
                    Button blockMinus = splLogicGrid.FindName("block" + i.ToString() + "Minus") as Button;
                    Button blockPlus = splLogicGrid.FindName("block" + i.ToString() + "Plus") as Button;

                    // Only slots 0-3 get a Tag: the numeric multiplier decoded from their block's
                    // Multiplier index, stored on both the minus and plus buttons.
                    if (i == 0)
                    {
                        blockMinus.Tag = GetMultiplierValue(Convert.ToInt32(dzcParams.Standard_Logic_Block_1.Multiplier));
                        blockPlus.Tag = GetMultiplierValue(Convert.ToInt32(dzcParams.Standard_Logic_Block_1.Multiplier));
                    }
                    else if (i == 1)
                    {
                        blockMinus.Tag = GetMultiplierValue(Convert.ToInt32(dzcParams.Standard_Logic_Block_2.Multiplier));
                        blockPlus.Tag = GetMultiplierValue(Convert.ToInt32(dzcParams.Standard_Logic_Block_2.Multiplier));

                    }
                    else if (i == 2)
                    {
                        blockMinus.Tag = GetMultiplierValue(Convert.ToInt32(dzcParams.Standard_Logic_Block_3.Multiplier));
                        blockPlus.Tag = GetMultiplierValue(Convert.ToInt32(dzcParams.Standard_Logic_Block_3.Multiplier));

                    }
                    else if (i == 3)
                    {
                        blockMinus.Tag = GetMultiplierValue(Convert.ToInt32(dzcParams.Standard_Logic_Block_4.Multiplier));
                        blockPlus.Tag = GetMultiplierValue(Convert.ToInt32(dzcParams.Standard_Logic_Block_4.Multiplier));
                    }
                    // A null slot, as happens for custom slots when nothing is loaded, is treated
                    // the same as "Empty": the display is reset to 0 and its controls are
                    // disabled.
                    if (specialLogics[i] == "Empty" || string.IsNullOrEmpty(specialLogics[i])) //if empty
                    {
                        blockLogic.Content = "Empty";
                        block.Text = "0";
                        blockLbl.IsEnabled = false;
                        blockSpl.IsEnabled = false;
                        block.IsEnabled = false;
                        blockMinus.IsEnabled = false;
                        blockPlus.IsEnabled = false;
                    }
                    else
                    {
                        blockLogic.Content = specialLogics[i];
                        // For slots 0-3 this first writes the raw Time_Base from timers, which
                        // AssignTimerValues then overwrites with the scaled value. For slots 4-8
                        // the value written here stays, because AssignTimerValues ignores indexes
                        // above 3.
                        block.Text = timers[i].ToString();

                        //Assign value by the multiplier, since this is the proper way to set it for the controller's desired operation
                        if (ZoneController.ControllerConnected)
                        {
                            // Reads from MainWindow's shared object, chosen by the connection flag
                            // at call time, not from the dzcParams field.
                            AssignTimerValues(i, ref MainWindow.dualZoneController.Module_Parameter_Object);
                        }
                        else
                        {
                            AssignTimerValues(i, ref MainWindow.dualZoneController.Offline_Module_Parameter_Object);
                        }
                    }
                }

                warning.Visibility = Visibility.Hidden;
                warningText.Visibility = Visibility.Hidden;
                splLogicGrid.Visibility = Visibility.Visible;
            }
        }

        /// <summary>
        /// Sets the text of block0-block3 to Time_Base × multiplier × 5. For example, Time_Base 50
        /// with Multiplier index 2, which maps to 8, shows 50 × 8 × 5 = 2000. Any index outside 0-3
        /// changes nothing.
        /// </summary>
        private void AssignTimerValues(int index, ref EZPlus_Parameter_Object paramObj)
        {
            //Assign value by the multiplier, since this is the proper way to set it for the controller's desired operation
            if(index == 0)
            {
                block0.Text = Convert.ToString(Convert.ToInt32(paramObj.Standard_Logic_Block_1.Time_Base)
                               * (GetMultiplierValue(Convert.ToInt32(paramObj.Standard_Logic_Block_1.Multiplier)) * 5));
            }
            else if(index == 1)
            {
                block1.Text = Convert.ToString(Convert.ToInt32(paramObj.Standard_Logic_Block_2.Time_Base)
                                * (GetMultiplierValue(Convert.ToInt32(paramObj.Standard_Logic_Block_2.Multiplier)) * 5));
            }
            else if (index == 2)
            {
                block2.Text = Convert.ToString(Convert.ToInt32(paramObj.Standard_Logic_Block_3.Time_Base)
                                * (GetMultiplierValue(Convert.ToInt32(paramObj.Standard_Logic_Block_3.Multiplier)) * 5));
            }
            else if(index == 3)
            {
                block3.Text = Convert.ToString(Convert.ToInt32(paramObj.Standard_Logic_Block_4.Time_Base)
                                * (GetMultiplierValue(Convert.ToInt32(paramObj.Standard_Logic_Block_4.Multiplier)) * 5));
            }
        }

        /// <summary>
        /// Walks the four standard blocks in order and fills slots 0-3. logicNameCount advances in
        /// both branches, so block N always lands in slot N-1. The per-block logicName values are
        /// replaced by the recount at the end.
        /// </summary>
        private string CheckForStandardSpecialLogics(EZPlus_Parameter_Object dzcParams)
        {
            string logicName = string.Empty;
            int logicNameCount = 0;
            int multiplier = 0;

            //Logic Function Block#1
            if (dzcParams.Standard_Logic_Block_1.Logic_ID != 0)
            {
                // A nonzero Logic_ID selects the name, the raw time base goes into timers, the
                // scaled value goes into timer5ms, and the matching label and text box are written
                // right away.
                specialLogics[logicNameCount] = stdLogic[(int)dzcParams.Standard_Logic_Block_1.Logic_ID];
                multiplier = GetMultiplierValue((int)dzcParams.Standard_Logic_Block_1.Multiplier);
                timers[logicNameCount] = Convert.ToInt32(dzcParams.Standard_Logic_Block_1.Time_Base);
                // For example, Time_Base 100 with Multiplier index 1, which maps to 4, gives 100 ×
                // 4 × 5 = 2000.
                timer5ms[logicNameCount] = Convert.ToInt32(dzcParams.Standard_Logic_Block_1.Time_Base) * multiplier * 5;
                logicName = specialLogics[logicNameCount];
                block0Logic.Content = specialLogics[logicNameCount];
                block0.Text = timer5ms[logicNameCount].ToString();
                logicNameCount++;
            }
            else
            {
                // An unused block becomes "Empty" with zero timers, but its label and text box are
                // left untouched here; AssignValues resets them later.
                specialLogics[logicNameCount] = "Empty";
                timers[logicNameCount] = 0;
                timer5ms[logicNameCount] = 0;
                logicName = "Empty";
                logicNameCount++;
            }

            //Logic Function Block#2
            if (dzcParams.Standard_Logic_Block_2.Logic_ID != 0)
            {
                specialLogics[logicNameCount] = stdLogic[(int)dzcParams.Standard_Logic_Block_2.Logic_ID];
                multiplier = GetMultiplierValue((int)dzcParams.Standard_Logic_Block_2.Multiplier);
                timers[logicNameCount] = Convert.ToInt32(dzcParams.Standard_Logic_Block_2.Time_Base);
                timer5ms[logicNameCount] = Convert.ToInt32(dzcParams.Standard_Logic_Block_2.Time_Base) * multiplier * 5;
                logicName = specialLogics[logicNameCount];
                block1Logic.Content = specialLogics[logicNameCount];
                block1.Text = timer5ms[logicNameCount].ToString();
                logicNameCount++;
            }
            else
            {
                specialLogics[logicNameCount] = "Empty";
                timers[logicNameCount] = 0;
                timer5ms[logicNameCount] = 0;
                logicName = "Empty";
                logicNameCount++;
            }

            //Logic Function Block#3
            if (dzcParams.Standard_Logic_Block_3.Logic_ID != 0)
            {
                specialLogics[logicNameCount] = stdLogic[(int)dzcParams.Standard_Logic_Block_3.Logic_ID];
                multiplier = GetMultiplierValue((int)dzcParams.Standard_Logic_Block_3.Multiplier);
                timers[logicNameCount] = Convert.ToInt32(dzcParams.Standard_Logic_Block_3.Time_Base);
                timer5ms[logicNameCount] = Convert.ToInt32(dzcParams.Standard_Logic_Block_3.Time_Base) * multiplier * 5;
                logicName = specialLogics[logicNameCount];
                block2Logic.Content = specialLogics[logicNameCount];
                block2.Text = timer5ms[logicNameCount].ToString();
                logicNameCount++;
            }
            else
            {
                specialLogics[logicNameCount] = "Empty";
                timers[logicNameCount] = 0;
                timer5ms[logicNameCount] = 0;
                logicName = "Empty";
                logicNameCount++;
            }

            //Logic Function Block#4
            if (dzcParams.Standard_Logic_Block_4.Logic_ID != 0)
            {
                specialLogics[logicNameCount] = stdLogic[(int)dzcParams.Standard_Logic_Block_4.Logic_ID];
                multiplier = GetMultiplierValue((int)dzcParams.Standard_Logic_Block_4.Multiplier);
                timers[logicNameCount] = Convert.ToInt32(dzcParams.Standard_Logic_Block_4.Time_Base);
                timer5ms[logicNameCount] = Convert.ToInt32(dzcParams.Standard_Logic_Block_4.Time_Base) * multiplier * 5;
                logicName = specialLogics[logicNameCount];
                block3Logic.Content = specialLogics[logicNameCount];
                block3.Text = timer5ms[logicNameCount].ToString();
                logicNameCount++;
            }
            else
            {
                specialLogics[logicNameCount] = "Empty";
                timers[logicNameCount] = 0;
                timer5ms[logicNameCount] = 0;
                logicName = "Empty";
                logicNameCount++;

            }
            // Counts the non-"Empty" standard slots. Zero gives "Empty", one gives that logic's
            // name, and more than one gives "Multiple". For example, blocks 1 and 3 both in use
            // gives a usedCount of 2 and returns "Multiple".
            int usedCount = 0;
            logicName = "Empty";
            for (int i = 0; i < 4; i++)
            {
                if (specialLogics[i] != "Empty")
                {
                    logicName = specialLogics[i];
                    usedCount++;
                }
            }
            if (usedCount > 1)
            {
                logicName = "Multiple";
                // Shows the grid as soon as several standard logics are found, before AssignValues
                // decides the final visibility.
                splLogicGrid.Visibility = Visibility.Visible;
            }
            return logicName;
        }


        //Converts the selected multiplier index to its multiplier value
        private int GetMultiplierValue(int selectedIndex)
        {
            // Any index outside 0-5 falls back to 2, the same as index 0, so a bad Multiplier
            // value shows as ×2.
            switch (selectedIndex)
            {
                case 0: return 2;//"Multiplier X2":
                case 1: return 4;//"Multiplier X4":
                case 2: return 8;//"Multiplier X8":
                case 3: return 20;//"Multiplier X20":
                case 4: return 40;//"Multiplier X40":
                case 5: return 80;//"Multiplier X80":
                default:
                    return 2;
            }
        }

        #region EVENTS

        #region Minus_Plus_Buttons_Click
        //Zone 1 - Block 1
        private void Block0Minus_Click(object sender, RoutedEventArgs e)
        {
            // Steps block0 down by the step for the range its current value is in. A result of 0
            // or below clamps the value to 0 and disables minus. Non-numeric or empty text makes
            // Convert.ToInt32 throw, and the exception is logged.
            try
            {
                // For example, 2510 is in the ×4 range, so the step is 20 and the result is 2490.
                // At 2500 the value is still in the ×2 range, so the step is 10.
                int minusVal = GetMinusVal(Convert.ToInt32(block0.Text));
                // Because the test is "<= 0", landing exactly on 0 takes the clamp branch, which
                // also disables minus.
                if (Convert.ToInt32(block0.Text) - minusVal <= 0)
                {
                    block0.Text = "0";
                    block0Minus.IsEnabled = false;
                    block0Plus.IsEnabled = true;
                }
                else
                {
                    block0Minus.IsEnabled = true;
                    block0Plus.IsEnabled = true;
                    block0.Text = (Convert.ToInt32(block0.Text) - minusVal).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block0Minus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }
        private void Block0Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // GetPlusVal returns [step, upper limit of the current range]. A sum above the
                // limit clamps to the limit and disables plus; otherwise the step is added.
                List<int> plusList = GetPlusVal(Convert.ToInt32(block0.Text));
                // At 100000 or above, or below 0, GetPlusVal returns an empty list. Indexing it
                // throws ArgumentOutOfRangeException, which is logged, and the text is left
                // unchanged.
                int plusVal = plusList[0];
                // For example, 2490 gets a step of 10 and a limit of 2500; the sum 2500 is not
                // greater than the limit, so it is added and plus stays enabled. From 2500 the
                // step becomes 20, with a limit of 5000.
                if (Convert.ToInt32(block0.Text) + plusVal > plusList[1])
                {
                    block0.Text = plusList[1].ToString();
                    block0Plus.IsEnabled = false;
                    block0Minus.IsEnabled = true;
                }
                else
                {
                    block0Plus.IsEnabled = true;
                    block0Minus.IsEnabled = true;
                    block0.Text = (Convert.ToInt32(block0.Text) + plusVal).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block0Plus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }
        //Returns the decrement step for the multiplier range the current timer value falls in
        private int GetMinusVal(int timerVal)
        {
            int minus = 0;
            if (timerVal >= 0 && timerVal <= 2500) //1.served for x2 multiplier
            {
                minus = 10;//=> (5x4)/2
            }
            else if (timerVal > 2500 && timerVal <= 5000) //2.served for x4 multiplier
            {
                minus = 20;
            }
            else if (timerVal > 5000 && timerVal <= 10000) //3.served for x8 multiplier
            {
                minus = 40;
            }
            else if (timerVal > 10000 && timerVal <= 25000) //4.served for x20 multiplier
            {
                minus = 100;
            }
            else if (timerVal > 25000 && timerVal <= 50000) //5.served for x40 multiplier
            {
                minus = 200;
            }
            else if (timerVal > 50000 && timerVal <= 100000) //6.served for x80 multiplier
            {
                minus = 400;
            }
            return minus;
        }

        /// <summary>
        /// Uses the same step per range as GetMinusVal, but ranges here include their lower bound:
        /// 2500 steps up by 20 toward 5000. Each range's limit divided by its step is 250, the
        /// largest time base a range uses. Values outside 0-99999 give an empty list.
        /// </summary>
        private List<int> GetPlusVal(int timerVal)
        {
            List<int> plus = new List<int>();
            if (timerVal >= 0 && timerVal < 2500) //1.served for x2 multiplier
            {
                plus.Add(10);//=> (5x4)/2
                plus.Add(2500);//max upper limit for the range of x2 multiplier
            }
            else if (timerVal >= 2500 && timerVal < 5000) //2.served for x4 multiplier
            {
                plus.Add(20);
                plus.Add(5000);
            }
            else if (timerVal >= 5000 && timerVal < 10000) //3.served for x8 multiplier
            {
                plus.Add(40);
                plus.Add(10000);
            }
            else if (timerVal >= 10000 && timerVal < 25000) //4.served for x20 multiplier
            {
                plus.Add(100);
                plus.Add(25000);
            }
            else if (timerVal >= 25000 && timerVal < 50000) //5.served for x40 multiplier
            {
                plus.Add(200);
                plus.Add(50000);
            }
            else if (timerVal >= 50000 && timerVal < 100000) //6.served for x80 multiplier
            {
                plus.Add(400);
                plus.Add(100000);
            }
            return plus;

        }

        //Zone 1 - Block 2
        private void Block1Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This uses the same range-based step as block0.
                int minusVal = GetMinusVal(Convert.ToInt32(block1.Text));
                // Here the clamp applies only below 0, so a result of exactly 0 goes to the else
                // branch and leaves minus enabled. The next press at 0 subtracts 10, drops below 0
                // and clamps.
                if (Convert.ToInt32(block1.Text) - minusVal < 0)
                {
                    block1.Text = "0";
                    block1Minus.IsEnabled = false;
                    block1Plus.IsEnabled = true;
                }
                else
                {
                    block1Minus.IsEnabled = true;
                    block1Plus.IsEnabled = true;
                    block1.Text = (Convert.ToInt32(block1.Text) - minusVal).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block1Minus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        private void Block1Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This follows the same range, limit and clamp rule as block0's plus handler.
                List<int> plusList = GetPlusVal(Convert.ToInt32(block1.Text));
                int plusVal = plusList[0];
                if (Convert.ToInt32(block1.Text) + plusVal > plusList[1])
                {
                    block1.Text = plusList[1].ToString();
                    block1Plus.IsEnabled = false;
                    block1Minus.IsEnabled = true;
                }
                else
                {
                    block1Plus.IsEnabled = true;
                    block1Minus.IsEnabled = true;
                    block1.Text = (Convert.ToInt32(block1.Text) + plusVal).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block1Plus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }

        //Zone 2 - Block 1
        private void Block2Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This is the decrement for block2, using the range-based step and the below-zero
                // clamp.
                int minusVal = GetMinusVal(Convert.ToInt32(block2.Text));
                if (Convert.ToInt32(block2.Text) - minusVal < 0)
                {
                    block2.Text = "0";
                    block2Minus.IsEnabled = false;
                    block2Plus.IsEnabled = true;
                }
                else
                {
                    block2Minus.IsEnabled = true;
                    block2Plus.IsEnabled = true;
                    block2.Text = (Convert.ToInt32(block2.Text) - minusVal).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block2Minus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        private void Block2Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This is the increment for block2; at or above 100000 the empty step list throws
                // and the exception is logged.
                List<int> plusList = GetPlusVal(Convert.ToInt32(block2.Text));
                int plusVal = plusList[0];
                if (Convert.ToInt32(block2.Text) + plusVal > plusList[1])
                {
                    block2.Text = plusList[1].ToString();
                    block2Plus.IsEnabled = false;
                    block2Minus.IsEnabled = true;
                }
                else
                {
                    block2Plus.IsEnabled = true;
                    block2Minus.IsEnabled = true;
                    block2.Text = (Convert.ToInt32(block2.Text) + plusVal).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block2Plus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }

        //Zone 2 - Block 2
        private void Block3Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This is the decrement for block3, using the range-based step and the below-zero
                // clamp.
                int minusVal = GetMinusVal(Convert.ToInt32(block3.Text));
                if (Convert.ToInt32(block3.Text) - minusVal < 0)
                {
                    block3.Text = "0";
                    block3Minus.IsEnabled = false;
                    block3Plus.IsEnabled = true;
                }
                else
                {
                    block3Minus.IsEnabled = true;
                    block3Plus.IsEnabled = true;
                    block3.Text = (Convert.ToInt32(block3.Text) - minusVal).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block3Minus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        private void Block3Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This is the increment for block3, clamped to the upper limit of the current
                // range.
                List<int> plusList = GetPlusVal(Convert.ToInt32(block3.Text));
                int plusVal = plusList[0];
                if (Convert.ToInt32(block3.Text) + plusVal > plusList[1])
                {
                    block3.Text = plusList[1].ToString();
                    block3Plus.IsEnabled = false;
                    block3Minus.IsEnabled = true;
                }
                else
                {
                    block3Plus.IsEnabled = true;
                    block3Minus.IsEnabled = true;
                    block3.Text = (Convert.ToInt32(block3.Text) + plusVal).ToString();
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block3Plus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }

        //Block ID 5 Logics
        private void Block4Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Custom slots use a fixed step of 5, one stored Timer unit, because Save divides
                // the displayed value by 5. Below 0 the value clamps to 0 and this button is
                // disabled.
                if (Convert.ToInt32(block4.Text) - 5 < 0)
                {
                    block4.Text = "0";
                    block4Minus.IsEnabled = false;
                }
                else
                {
                    block4.Text = (Convert.ToInt32(block4.Text) - 5).ToString();
                    block4Minus.IsEnabled = true;
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block4Minus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }
        private void Block4Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Values above 100000 clamp to 100000 and disable plus. Unlike the standard-slot
                // handlers, only this button's own IsEnabled is changed here.
                if (Convert.ToInt32(block4.Text) + 5 > 100000)
                {
                    block4.Text = "100000";
                    block4Plus.IsEnabled = false;
                }
                else
                {
                    block4.Text = (Convert.ToInt32(block4.Text) + 5).ToString();
                    block4Plus.IsEnabled = true;
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block4Plus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }

        //Block ID 6 Logics
        private void Block5Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This decrements block5 by one Timer unit and clamps at 0.
                if (Convert.ToInt32(block5.Text) - 5 < 0)
                {
                    block5.Text = "0";
                    block5Minus.IsEnabled = false;
                }
                else
                {
                    block5.Text = (Convert.ToInt32(block5.Text) - 5).ToString();
                    block5Minus.IsEnabled = true;
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block5Minus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        private void Block5Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This increments block5 by 5 and clamps at 100000.
                if (Convert.ToInt32(block5.Text) + 5 > 100000)
                {
                    block5.Text = "100000";
                    block5Plus.IsEnabled = false;
                }
                else
                {
                    block5.Text = (Convert.ToInt32(block5.Text) + 5).ToString();
                    block5Plus.IsEnabled = true;
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block5Plus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }

        //Block ID 7 Logics
        private void Block6Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This decrements block6 by one Timer unit and clamps at 0.
                if (Convert.ToInt32(block6.Text) - 5 < 0)
                {
                    block6.Text = "0";
                    block6Minus.IsEnabled = false;
                }
                else
                {
                    block6.Text = (Convert.ToInt32(block6.Text) - 5).ToString();
                    block6Minus.IsEnabled = true;
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block6Minus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        private void Block6Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This increments block6 by 5 and clamps at 100000.
                if (Convert.ToInt32(block6.Text) + 5 > 100000)
                {
                    block6.Text = "100000";
                    block6Plus.IsEnabled = false;
                }
                else
                {
                    block6.Text = (Convert.ToInt32(block6.Text) + 5).ToString();
                    block6Plus.IsEnabled = true;
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block6Plus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }

        //Block ID 8 Logics
        private void Block7Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This decrements block7 by one Timer unit and clamps at 0.
                if (Convert.ToInt32(block7.Text) - 5 < 0)
                {
                    block7.Text = "0";
                    block7Minus.IsEnabled = false;
                }
                else
                {
                    block7.Text = (Convert.ToInt32(block7.Text) - 5).ToString();
                    block7Minus.IsEnabled = true;
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block7Minus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        private void Block7Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This increments block7 by 5 and clamps at 100000.
                if (Convert.ToInt32(block7.Text) + 5 > 100000)
                {
                    block7.Text = "100000";
                    block7Plus.IsEnabled = false;
                }
                else
                {
                    block7.Text = (Convert.ToInt32(block7.Text) + 5).ToString();
                    block7Plus.IsEnabled = true;
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block7Plus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }

        //Block ID 9 Logics
        private void Block8Minus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This decrements block8 by one Timer unit and clamps at 0.
                if (Convert.ToInt32(block8.Text) - 5 < 0)
                {
                    block8.Text = "0";
                    block8Minus.IsEnabled = false;
                }
                else
                {
                    block8.Text = (Convert.ToInt32(block8.Text) - 5).ToString();
                    block8Minus.IsEnabled = true;
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block8Minus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        private void Block8Plus_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // This increments block8 by 5 and clamps at 100000.
                if (Convert.ToInt32(block8.Text) + 5 > 100000)
                {
                    block8.Text = "100000";
                    block8Plus.IsEnabled = false;
                }
                else
                {
                    block8.Text = (Convert.ToInt32(block8.Text) + 5).ToString();
                    block8Plus.IsEnabled = true;
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Block8Plus_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());

            }
        }
        #endregion

        /// <summary>
        /// Drops unsaved edits by rebuilding the arrays from dzcParams and g3Params and
        /// re-rendering. On failure it logs the exception and restores the button and cursor.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Cancel.IsEnabled = false;

                // Here timers hold the raw Time_Base in slots 0-3 and milliseconds in slots 4-8,
                // as the constructor stores them. Logic_ID must again be 0-8 to index
                // stdLogic.
                specialLogics[0] = stdLogic[(int)dzcParams.Standard_Logic_Block_1.Logic_ID];
                // A block with Logic_ID 0 gets "Empty" through stdLogic[0], so unused blocks need
                // no separate branch.
                timers[0] = dzcParams.Standard_Logic_Block_1.Time_Base;
                specialLogics[1] = stdLogic[(int)dzcParams.Standard_Logic_Block_2.Logic_ID];
                timers[1] = dzcParams.Standard_Logic_Block_2.Time_Base;
                specialLogics[2] = stdLogic[(int)dzcParams.Standard_Logic_Block_3.Logic_ID];
                timers[2] = dzcParams.Standard_Logic_Block_3.Time_Base;
                specialLogics[3] = stdLogic[(int)dzcParams.Standard_Logic_Block_4.Logic_ID];
                timers[3] = dzcParams.Standard_Logic_Block_4.Time_Base;

                // Custom logics fill slots from 4 upward, one per loaded logic, each with its
                // Timer value × 5. Slots past the loaded count keep whatever they held before.
                int splLogCnt = 4;
                for (int i = 0; i < MainWindow.loadedSplLogics.Count; i++)
                {
                    specialLogics[splLogCnt] = MainWindow.loadedSplLogics[i];
                    timers[splLogCnt] = g3Params.Timer[i] * 5;
                    splLogCnt++;
                }
                // For slots 0-3 the shown value is recomputed from MainWindow's parameter object,
                // so it reflects the stored time base and multiplier rather than the edited text.
                AssignValues(specialLogics, timers, dzcParams);

                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - DZCTimersScreen", " ", err.Message, DateTime.Now.ToString());
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Runs in this order: check that no text box is empty, encode slots 0-3 into the standard
        /// blocks, copy slots 4-8 into g3Params.Timer, then write to the zone, or to the offline
        /// objects when not connected.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                bool noLogic = false;
                int count;

                //perform check if there's a logic selected but no timer value is provided
                for (int i = 0; i < specialLogics.Length; i++)
                {
                    TextBox block = splLogicGrid.FindName("block" + i.ToString()) as TextBox;
                    if(block.Text == "" || block.Text == null)
                    {
                        noLogic = true;
                        break;
                    }
                }
                if (noLogic)
                {
                    //show message and exit
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Enter timer values for all the loaded special logic functions");
                    Save.IsEnabled = true;
                    Mouse.OverrideCursor = Cursors.Arrow;
                    return;
                }

                // Each standard slot's text is converted to a time base and multiplier and written
                // into the block matching its index. Empty text would give 0, which also clears
                // the block's logic.
                for (int i = 0; i < 4; i++)
                {
                    if (i == 0 && block0.Text != "")
                    {
                        SetMultiplerTimerValues(Convert.ToInt32(block0.Text), i);
                    }
                    else if (i == 1 && block1.Text != "")
                    {
                        SetMultiplerTimerValues(Convert.ToInt32(block1.Text), i);

                    }
                    else if (i == 2 && block2.Text != "")
                    {
                        SetMultiplerTimerValues(Convert.ToInt32(block2.Text), i);

                    }
                    else if (i == 3 && block3.Text != "")
                    {
                        SetMultiplerTimerValues(Convert.ToInt32(block3.Text), i);
                    }
                    else
                    {
                        SetMultiplerTimerValues(0, i);
                    }
                }

                // Custom slot n (4-8) feeds g3Params.Timer[n - 4].
                count = 4;
                for (int i = 0; i < 5; i++) //assign timer values
                {
                    Label splLogic = splLogicGrid.FindName("block" + count.ToString() + "Logic") as Label;
                    TextBox splLogicTimerVal = splLogicGrid.FindName("block" + count.ToString()) as TextBox;
                    // A slot's value is read from its text box only while i is at most the loaded
                    // count and the slot's name matches its label. A later slot gets 0, and a
                    // mismatched slot keeps its previous timers value.
                    if (i <= MainWindow.loadedSplLogics.Count)
                    {
                        if (specialLogics[count] == splLogic.Content.ToString())
                        {
                            if (specialLogics[count] != "" && specialLogics[i] != null)
                            {
                                timers[count] = Convert.ToInt32(splLogicTimerVal.Text);
                            }
                            else
                            {
                                timers[count] = 0;
                            }
                        }
                    }
                    else
                        timers[count] = 0;

                    // Integer division converts back to Timer units, so a displayed 203 is stored
                    // as 40.
                    g3Params.Timer[i] = timers[count] / 5;
                    count++;
                }

                //ENHANCED - G3: connected vs offline implemenation
                if (ZoneController.ControllerConnected)
                {
                    bool isCustomSplFuncSaved = false;
                    bool isStdSplFuncSaved = false;
                    // The standard blocks are written first. If that write fails, they are read
                    // back from the zone to resync the local object before the error is shown.
                    isStdSplFuncSaved = MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                    if (!isStdSplFuncSaved)
                    {
                        MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Failed to saved Standard Special Logic Functions to the controller");
                    }

                    // Builds the logic blocks from EditController's G3 parameters, the same source
                    // g3Params was taken from in the constructor, so the timers set above are
                    // included.
                    SpecialLogicFunctionEnhancedScreen2.WriteSpecialLogicToDZC(ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.EditController.G3Parameters);

                    // Custom blocks are written only when logics are loaded. Otherwise
                    // isCustomSplFuncSaved stays false and, if the standard write succeeded, the
                    // standard-only success message is shown.
                    if(MainWindow.loadedSplLogics.Count > 0)
                    {
                        // If the custom write fails, the custom blocks are read back from the zone
                        // so the local object matches the controller again.
                        isCustomSplFuncSaved = MainWindow.dualZoneController.WriteLogicBlocksToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId);
                        if (!isCustomSplFuncSaved)
                        {
                            MainWindow.dualZoneController.ReadLogicBlocksFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId);
                            MainWindow.TOAST_NOTIFICATION.ShowError("Failed to saved Custom Special Logic Functions to the controller");
                        }
                    }

                    if (isStdSplFuncSaved & isCustomSplFuncSaved)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }
                    else if (isStdSplFuncSaved)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configurations saved successfully for Standard Special Logic Functions");
                    }
                    else if (isCustomSplFuncSaved)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configurations saved successfully for Custom Special Logic Functions");
                    }
                    // After any successful write, slots 0-3 are redisplayed from the live object.
                    // For example, an entered 2515 is stored as ×4 with time base 125 (2515 / 20 =
                    // 125.75, truncated) and then shows as 2500.
                    if(isStdSplFuncSaved | isCustomSplFuncSaved)
                    {
                        for (int i = 0; i < 4; i++)
                        {
                            AssignTimerValues(i, ref MainWindow.dualZoneController.Module_Parameter_Object);
                        }
                    }
                }
                else//OFFLINE
                {
                    // Offline, the standard blocks were already updated by
                    // SetMultiplerTimerValues. Only the offline logic blocks are rebuilt here;
                    // nothing is sent to a zone and nothing is redisplayed.
                    SpecialLogicFunctionEnhancedScreen2.WriteSpecialLogicToDZC(ref MainWindow.dualZoneController.Offline_Module_Logic_Block_Object, MainWindow.OfflineController.G3Parameters);
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Timer values changed successfully");
                }
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - DZCTimerScreen", " ", err.Message, DateTime.Now.ToString());
            }
            finally
            {
                // This finally block also runs after the early return for empty fields, so the
                // Save button and cursor are always restored.
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        //convert timer value and assign the corresponding(x2,x4,x8,x20,x40,x80) multipler to the corresponding timer
        private void SetMultiplerTimerValues(int timerVal, int index)
        {
            // These defaults stay in place when a nonzero value falls outside 1-100000: multiplier
            // 0 and time base 0 are then passed on.
            int multiplier = 0;
            byte timeBase = 0;
            Time_Base_Mulitplier_e timerMultiplier = Time_Base_Mulitplier_e.Multiplier_X2;
            Logic_Block_Function_e logicBlockFunc = Logic_Block_Function_e.No_Function;
            //If there's no logic selected, then there can't be any timer value
            if (timerVal != 0)
            {
                // Picks the smallest multiplier whose range contains the value and divides by
                // multiplier × 5, truncating. For example, 3000 falls in the ×4 range, and 3000 /
                // 20 gives a time base of 150. The top of each range works out to 250, so the
                // result fits in a byte.
                if (timerVal >= 0 && timerVal <= 2500) //1.served for x2 multiplier
                {
                    multiplier = 2;
                    timeBase = Convert.ToByte(timerVal / (multiplier * 5));

                }
                else if (timerVal > 2500 && timerVal <= 5000) //2.served for x4 multiplier
                {
                    multiplier = 4;
                    timeBase = Convert.ToByte(timerVal / (multiplier * 5));
                }
                else if (timerVal > 5000 && timerVal <= 10000) //3.served for x8 multiplier
                {
                    multiplier = 8;
                    timeBase = Convert.ToByte(timerVal / (multiplier * 5));
                }
                else if (timerVal > 10000 && timerVal <= 25000) //4.served for x20 multiplier
                {
                    multiplier = 20;
                    timeBase = Convert.ToByte(timerVal / (multiplier * 5));
                }
                else if (timerVal > 25000 && timerVal <= 50000) //5.served for x40 multiplier
                {
                    multiplier = 40;
                    timeBase = Convert.ToByte(timerVal / (multiplier * 5));
                }
                else if (timerVal > 50000 && timerVal <= 100000) //6.served for x80 multiplier
                {
                    multiplier = 80;
                    timeBase = Convert.ToByte(timerVal / (multiplier * 5));
                }
                // The four cases are identical. An index outside 0-3 leaves the function at
                // No_Function and the multiplier at ×2.
                switch (index) //no need for a 5th case to set the logic block of the custom upstream zone release function
                {
                    case 0:
                        // The block's logic function comes from the name shown in its slot, so a
                        // nonzero timer keeps, or re-applies, that slot's logic.
                        logicBlockFunc = SpecialLogicFunctionDZCScreen2.GetSpecialLogicFunction(specialLogics[index]);
                        timerMultiplier = SpecialLogicFunctionDZCScreen2.GetTimeBaseMultiplierType(multiplier);
                        break;
                    case 1:
                        logicBlockFunc = SpecialLogicFunctionDZCScreen2.GetSpecialLogicFunction(specialLogics[index]);
                        timerMultiplier = SpecialLogicFunctionDZCScreen2.GetTimeBaseMultiplierType(multiplier);
                        break;
                    case 2:
                        logicBlockFunc = SpecialLogicFunctionDZCScreen2.GetSpecialLogicFunction(specialLogics[index]);
                        timerMultiplier = SpecialLogicFunctionDZCScreen2.GetTimeBaseMultiplierType(multiplier);
                        break;
                    case 3:
                        logicBlockFunc = SpecialLogicFunctionDZCScreen2.GetSpecialLogicFunction(specialLogics[index]);
                        timerMultiplier = SpecialLogicFunctionDZCScreen2.GetTimeBaseMultiplierType(multiplier);
                        break;
                }
            }
            else //if no logic selected, set to: timer to zero and multiplier to X2.
            {
                // A zero timer also clears the block's logic function to No_Function, so entering
                // 0 for a standard block removes its logic when saved.
                timerMultiplier = Time_Base_Mulitplier_e.Multiplier_X2;
                logicBlockFunc = Logic_Block_Function_e.No_Function;
                timeBase = 0;
            }

            // The target object is chosen by the connection state at call time, matching the
            // object that Save later sends or leaves offline.
            if (ZoneController.ControllerConnected)
            {
                SpecialLogicFunctionDZCScreen2.WriteSpecialLogicToBlock(index, timerMultiplier, timeBase, ref MainWindow.dualZoneController.Module_Parameter_Object, logicBlockFunc);
            }
            else
            {
                SpecialLogicFunctionDZCScreen2.WriteSpecialLogicToBlock(index, timerMultiplier, timeBase, ref MainWindow.dualZoneController.Offline_Module_Parameter_Object, logicBlockFunc);
            }
        }

        /// <summary>
        /// Exports only when currentLogic is not "Empty". It lays the page out at 1000×1000,
        /// renders it to a bitmap, PNG-encodes it into the chosen file, then offers to open it.
        /// </summary>
        private void Export_Click(object sender, RoutedEventArgs e)
        {
            if (currentLogic != "Empty")
            {
                string filePath = "";
                try
                {
                    var saveFileDialog = new SaveFileDialog();
                    saveFileDialog.FileName = "SpecialLogicTimers";
                    saveFileDialog.Filter = "JPeg Image|*.jpg";
                    var fileOpenPath = saveFileDialog.ShowDialog();
                    // A cancelled or closed dialog returns false or null, and both end the export
                    // without a message.
                    if (fileOpenPath == true)
                    {
                        filePath = saveFileDialog.FileName;
                        filePath.Substring(filePath.LastIndexOf(@"\") + 1);
                    }
                    else
                    {
                        return;
                    }
                    if (!string.IsNullOrEmpty(saveFileDialog.FileName))
                    {
                        //Set the size of the screen
                        this.Measure(new Size(1000, 1000));
                        // The page is measured and arranged at a fixed 1000×1000 before rendering,
                        // so the image size does not depend on the window size.
                        this.Arrange(new Rect(new Size(1000, 1000)));
                        //Create a render bitmap and push the surface to it
                        RenderTargetBitmap renderBitmap = new RenderTargetBitmap(1000, 1000, 0, 0, System.Windows.Media.PixelFormats.Pbgra32);
                        renderBitmap.Render(this);

                        //Encode and save the file
                        var pngEncoder = new PngBitmapEncoder();
                        // The file is written with PngBitmapEncoder regardless of the extension
                        // the dialog filter suggests.
                        pngEncoder.Frames.Add(BitmapFrame.Create(renderBitmap));
                        using (var fileStream = System.IO.File.Create(filePath))
                        {
                            pngEncoder.Save(fileStream);
                        }
                    }
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("File saved successfully");
                    Mouse.OverrideCursor = Cursors.Arrow;
                    // The cursor is reset before the confirmation dialog opens, and the file is
                    // launched with Process.Start only if it exists.
                    if(WindowDialogBox.ShowDialogBox("File saved successfully. Do you want to open it?"))
                    {
                        if (System.IO.File.Exists(saveFileDialog.FileName))
                            System.Diagnostics.Process.Start(saveFileDialog.FileName);
                    }
                }
                catch (Exception err)
                {
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Export_Click - TimerScreen", " ", err.Message, DateTime.Now.ToString());
                }
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("There are no loaded Special Logic Functions to export");
            }
        }

        private void TextBox_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                // Rejects any typed text containing a non-digit, so minus signs and decimals
                // cannot be typed. A box can still be emptied by deleting, which Save's empty
                // check catches.
                e.Handled = new Regex("[^0-9]+").IsMatch(e.Text);
            }
            catch (Exception err)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "TextBox_PreviewTextInput - DZCTimerScreen", " ", err.Message, DateTime.Now.ToString());
            }
        }
        private void TextBox_LostFocus(object sender, RoutedEventArgs e)
        {
        }
        #endregion
    }
}
