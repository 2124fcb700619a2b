/*
 * Lists the chosen special logic functions, each with a description tooltip and a millisecond
 * timer box, and turns each entry into a logic-block setting on the dual zone controller's
 * parameter object. The constructor reads descriptions from XML files on disk, then builds one
 * label row and one TextBox per function in specialLogicGrid. Leaving a timer box encodes its
 * value into the matching block at once. Save checks every box, re-encodes four blocks and, when a
 * controller is connected, writes the parameters to the zone. The static encoders read
 * selectedSpecialLogicFunctions, so the constructor must set it before either path runs.
 */
using PritaFen.Classes;
using System;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Xml.Linq;

namespace PritaFen.Screens.Configuraion
{
    public partial class SpecialLogicFunctionDZCScreen2 : Page, IComponentConnector
    {
        /// <summary>
        /// The constructor assigns the caller's array itself, not a copy, so when the encoders
        /// strip " *" the caller's array changes too. Slot i belongs to timer box i and logic block
        /// i.
        /// </summary>
        public static string[] selectedSpecialLogicFunctions;

        /// <summary>
        /// Parallel arrays sized to the number of selections; slot i of labels and
        /// specialLogicTimer sits in grid row i + 1.
        /// </summary>
        Label[] labels;
        ComboBox[] timeMultipliers;
        TextBox[] specialLogicTimerValues;
        TextBox[] specialLogicTimer;
        int totalSpecialLogicFunctions = 0;
        int currentIndex;
        MainWindow mainWindow = (Application.Current.MainWindow as MainWindow);

        /// <summary>
        /// Holds one entry per description file matched in GetDescriptions;
        /// setupSpecialLogicLabelsAndInputs takes the first entry whose name matches each
        /// selection.
        /// </summary>
        List<SpecialLogicFunctionDetails> specialLogics = new List<SpecialLogicFunctionDetails>();

        public SpecialLogicFunctionDZCScreen2(string[] specialLogicFunctions)
        {
            try
            {
                InitializeComponent();
                // The wait cursor covers file reading and control building; the finally block
                // resets it to Arrow even if a step throws.
                Mouse.OverrideCursor = Cursors.Wait;

                totalSpecialLogicFunctions = specialLogicFunctions.Length;

                labels = new Label[specialLogicFunctions.Length];
                timeMultipliers = new ComboBox[specialLogicFunctions.Length];
                specialLogicTimerValues = new TextBox[specialLogicFunctions.Length];
                specialLogicTimer = new TextBox[specialLogicFunctions.Length];
                selectedSpecialLogicFunctions = specialLogicFunctions;
                // GetDescriptions must run before the setup, because the setup reads specialLogics
                // to fill the tooltips; with an empty list every tooltip is blank.
                GetDescriptions(selectedSpecialLogicFunctions);
                setupSpecialLogicLabelsAndInputs(specialLogicFunctions);
            }
            catch (Exception ex)
            {
                // Any exception, such as Directory.GetFiles failing on a missing folder, is
                // logged, and the page keeps whatever rows were built before it.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SpecialLogicFunctionDZCScreen2", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// For each selection, scans every file in logic\Gen3_SpecialLogic under the application
        /// base directory and records the name and description of each file that matches. A file
        /// matches when its name, with the last four characters cut off and hyphens turned into
        /// spaces, contains the selection with " *" removed. A file can match several selections
        /// and a selection several files; each match adds its own entry. A file with no description
        /// element gives an entry whose Description stays unset.
        /// </summary>
        private void GetDescriptions(string[] selectedSpecialLogicFunctions)
        {
            var specialLogicFiles = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory + "logic\\" + "Gen3_SpecialLogic");
            for (int x = 0; x < selectedSpecialLogicFunctions.Length; x++)
            {
                foreach (string function in specialLogicFiles)
                {
                    var specialLogic = new SpecialLogicFunctionDetails();
                    // Because this is containment and not equality, a selection that appears
                    // inside a longer file name also matches that file.
                    if (Path.GetFileName(function.Substring(0, function.Length - 4)).Replace("-", " ").Contains(selectedSpecialLogicFunctions[x].Replace(" *", "")))
                    {
                        specialLogic.Name = Path.GetFileName(function.Substring(0, function.Length - 4));
                        // Only matching files are loaded; XML that fails to parse throws, and the
                        // constructor's catch logs it.
                        XElement specialLogicSpecificationValue = XElement.Load(function);
                        if (specialLogicSpecificationValue.Element("description") != null)
                        {
                            specialLogic.Description = specialLogicSpecificationValue.Element("description").Value.ToString();
                        }
                        specialLogics.Add(specialLogic);                        
                    }
                }
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Checks every TextBox in the grid first. An empty box or a value over 100000
                // stops the save with a warning before anything is encoded. Text that
                // Convert.ToUInt32 cannot parse throws, and the catch logs it without saving.
                foreach (var item in specialLogicGrid.Children)
                {
                    TextBox textBox = item as TextBox;

                    if (textBox != null)
                    {

                        if (textBox.Text == "" || textBox.Text == null)
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Enter timer values for all the special logic functions");
                            // The return still runs the finally block, which re-enables Save and
                            // resets the cursor.
                            return;
                        }

                        if (Convert.ToUInt32(textBox.Text) > 100000)
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer Value cannot be greater than 100,000 ms");
                            return;
                        }
                    }
                }


                Mouse.OverrideCursor = Cursors.Wait;
                // Save stays disabled until the finally block, so a second click cannot start
                // another write while this one runs.
                Save.IsEnabled = false;
                
                // Exactly four blocks are written. Slots that have a box use its value. Slots past
                // the number of selections get 0, which SetMultiplerTimerValues turns into
                // No_Function, clearing that block. Selections past the fourth are not written
                // here.
                for(int i =0; i<4; i++)
                {
                    if(i < specialLogicTimer.Length)
                    {
                        SetMultiplerTimerValues(Convert.ToInt32(specialLogicTimer[i].Text), i);
                    }
                    else
                    {
                        SetMultiplerTimerValues(0, i);
                    }
                }              

                // When connected, the encoders wrote into Module_Parameter_Object, which is sent
                // to the zone. When offline they wrote into Offline_Module_Parameter_Object, and
                // nothing is sent.
                if (ZoneController.ControllerConnected)
                {
                    if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                    }

                    else
                    {
                        // When the write fails, the parameters are read back from the zone into
                        // the same object before the error is shown.
                        MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                        MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }

                // The frame is refreshed after every outcome of the write, online or offline.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - SpecialLogicFunctionDZCScreen2", " ", ex.Message, System.DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Encodes a millisecond value as a multiplier plus a one-byte count, where count ×
        /// multiplier × 5 gives the time, then writes it to block index. The band picks the
        /// multiplier: 2 up to 2500, 4 up to 5000, 8 up to 10000, 20 up to 25000, 40 up to 50000,
        /// 80 up to 100000. Integer division truncates: 1234 ms gives 1234 / 10 = 123 with X2,
        /// which stands for 1230 ms. The top of every band gives exactly 250, so the count fits in
        /// a byte. Zero clears the block to No_Function, X2, count 0.
        /// </summary>
        public static void SetMultiplerTimerValues(int timerVal, int index)
        {
            int multipler = 0;
            byte timerValue = 0;
            var timeBaseMultiplierType = Time_Base_Mulitplier_e.Multiplier_X2;
            Logic_Block_Function_e specialLogicFunction = Logic_Block_Function_e.No_Function;
            if (timerVal != 0)
            {
                if (timerVal >= 0 && timerVal <= 2500)
                {
                    multipler = 2;
                    timerValue = Convert.ToByte(timerVal / (multipler * 5));
                }
                else if (timerVal > 2500 && timerVal <= 5000)
                {
                    multipler = 4;
                    timerValue = Convert.ToByte(timerVal / (multipler * 5));
                }
                else if (timerVal > 5000 && timerVal <= 10000)
                {
                    multipler = 8;
                    timerValue = Convert.ToByte(timerVal / (multipler * 5));
                }
                else if (timerVal > 10000 && timerVal <= 25000)
                {
                    multipler = 20;
                    timerValue = Convert.ToByte(timerVal / (multipler * 5));
                }
                else if (timerVal > 25000 && timerVal <= 50000)
                {
                    multipler = 40;
                    timerValue = Convert.ToByte(timerVal / (multipler * 5));
                }
                else if (timerVal > 50000 && timerVal <= 100000)
                {
                    multipler = 80;
                    timerValue = Convert.ToByte(timerVal / (multipler * 5));
                }

                // The marker is removed in the shared array itself so that
                // GetSpecialLogicFunction's exact match sees the plain name.
                selectedSpecialLogicFunctions[index] = selectedSpecialLogicFunctions[index].Replace(" *", "");
                // All four cases do the same work; an index outside 0–3 keeps No_Function and
                // Multiplier_X2.
                switch (index)
                {

                    case 0:
                        specialLogicFunction = GetSpecialLogicFunction(selectedSpecialLogicFunctions[index]);
                        timeBaseMultiplierType = GetTimeBaseMultiplierType(multipler);
                        break;

                    case 1:
                        specialLogicFunction = GetSpecialLogicFunction(selectedSpecialLogicFunctions[index]);
                        timeBaseMultiplierType = GetTimeBaseMultiplierType(multipler);
                        break;

                    case 2:
                        specialLogicFunction = GetSpecialLogicFunction(selectedSpecialLogicFunctions[index]);
                        timeBaseMultiplierType = GetTimeBaseMultiplierType(multipler);
                        break;

                    case 3:
                        specialLogicFunction = GetSpecialLogicFunction(selectedSpecialLogicFunctions[index]);
                        timeBaseMultiplierType = GetTimeBaseMultiplierType(multipler);
                        break;

                    default:
                        break;
                }                
            }
            else
            {
                timeBaseMultiplierType = Time_Base_Mulitplier_e.Multiplier_X2;
                specialLogicFunction = Logic_Block_Function_e.No_Function;
                timerValue = 0;
            }            

            // The target object is chosen by the connection state at the time of the call.
            if (ZoneController.ControllerConnected)
            {
                WriteSpecialLogicToBlock(index, timeBaseMultiplierType, timerValue, ref MainWindow.dualZoneController.Module_Parameter_Object, specialLogicFunction);
            }
            else
            {
                WriteSpecialLogicToBlock(index, timeBaseMultiplierType, timerValue, ref MainWindow.dualZoneController.Offline_Module_Parameter_Object, specialLogicFunction);
            }
        }

        /// <summary>
        /// Only refreshes the frame. This handler does not touch the parameter objects, so values
        /// TimerValue_LostFocus has already written stay in them.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - SpecialLogicFunctionDZCScreen2", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Maps block numbers 0–3 to Standard_Logic_Block_1 through _4 and sets multiplier,
        /// function id and count together; any other number writes nothing. Because dzcParams is
        /// passed by ref, the assignments reach the caller's MainWindow field.
        /// </summary>
        public static void WriteSpecialLogicToBlock(int blockNumber, Time_Base_Mulitplier_e timeMultiplier, byte timerValue, ref EZPlus_Parameter_Object dzcParams, Logic_Block_Function_e newSpecialLogicFunction)
        {
            switch (blockNumber)
            {
                case 0:
                    dzcParams.Standard_Logic_Block_1.Multiplier = timeMultiplier;
                    dzcParams.Standard_Logic_Block_1.Logic_ID = newSpecialLogicFunction;
                    dzcParams.Standard_Logic_Block_1.Time_Base = timerValue;
                    break;
                case 1:
                    dzcParams.Standard_Logic_Block_2.Multiplier = timeMultiplier;
                    dzcParams.Standard_Logic_Block_2.Logic_ID = newSpecialLogicFunction;
                    dzcParams.Standard_Logic_Block_2.Time_Base = timerValue;
                    break;
                case 2:
                    dzcParams.Standard_Logic_Block_3.Multiplier = timeMultiplier;
                    dzcParams.Standard_Logic_Block_3.Logic_ID = newSpecialLogicFunction;
                    dzcParams.Standard_Logic_Block_3.Time_Base = timerValue;
                    break;
                case 3:
                    dzcParams.Standard_Logic_Block_4.Multiplier = timeMultiplier;
                    dzcParams.Standard_Logic_Block_4.Logic_ID = newSpecialLogicFunction;
                    dzcParams.Standard_Logic_Block_4.Time_Base = timerValue;
                    break;
            }
        }

        /// <summary>
        /// Matches the display name exactly and case-sensitively to the logic block enum. Any other
        /// text, including a name that still ends in " *", gives No_Function.
        /// </summary>
        public static Logic_Block_Function_e GetSpecialLogicFunction(string functionName)
        {
            Logic_Block_Function_e logicFunction;

            switch (functionName)
            {
                case "Delay Upstream Zone Release":
                    logicFunction = Logic_Block_Function_e.Delay_Upstream_Zone_Release;
                    break;

                case "High Performance Brake Pulse":
                    logicFunction = Logic_Block_Function_e.High_Performance_Brake_Pulse;
                    break;

                case "High Speed Accumulation":
                    logicFunction = Logic_Block_Function_e.High_Speed_Accumulation;
                    break;

                case "PE Off Delay":
                    logicFunction = Logic_Block_Function_e.PE_Off_Delay;
                    break;

                case "PE On Delay":
                    logicFunction = Logic_Block_Function_e.PE_On_Delay;
                    break;

                case "Brake Pulse":
                    logicFunction = Logic_Block_Function_e.Brake_Pulse;
                    break;

                case "Slide Through Accumulation":
                    logicFunction = Logic_Block_Function_e.Slide_Through_Accumulation;
                    break;

                case "Smart Singulate":
                    logicFunction = Logic_Block_Function_e.Smart_Singulate;
                    break;
                
                default:
                    logicFunction = Logic_Block_Function_e.No_Function;
                    break;
            }
            return logicFunction; 
        }

        /// <summary>
        /// Returns the multiplier for band index 0–5, in the same order as the encoders' bands (2,
        /// 4, 8, 20, 40, 80), and 0 for any other index.
        /// </summary>
        int GetMultiplerValue(int index)
        {
            if (index == 0)
            {
                return 2;
            }
            else if (index == 1)
            {
                return 4;
            }
            else if (index == 2)
            {
                return 8;
            }
            else if (index == 3)
            {
                return 20;
            }
            else if (index == 4)
            {
                return 40;
            }
            else if (index == 5)
            {
                return 80;
            }
            return 0;
        }
        /// <summary>
        /// Converts a numeric multiplier to the enum; any value outside the six listed, including
        /// 0, falls back to Multiplier_X2.
        /// </summary>
        public static Time_Base_Mulitplier_e GetTimeBaseMultiplierType(int multiplier)
        {
            switch (multiplier)
            {
                case 2:
                    return Time_Base_Mulitplier_e.Multiplier_X2;
                case 4:
                    return Time_Base_Mulitplier_e.Multiplier_X4;
                case 8:
                    return Time_Base_Mulitplier_e.Multiplier_X8;
                case 20:
                    return Time_Base_Mulitplier_e.Multiplier_X20;
                case 40:
                    return Time_Base_Mulitplier_e.Multiplier_X40;
                case 80:
                    return Time_Base_Mulitplier_e.Multiplier_X80;
                default:
                    return Time_Base_Mulitplier_e.Multiplier_X2;
            }
        }

        /// <summary>
        /// Builds one grid row per selection, starting at row 1. Column 0 holds the label and an
        /// information icon, and column 1 holds the timer box.
        /// </summary>
        void setupSpecialLogicLabelsAndInputs(String[] specialLogicFunctions)
        {
            for (int index = 0; index < specialLogicFunctions.Length; index++)
            {
                string description = string.Empty;
                // The first specialLogics entry whose name contains the selection wins; with no
                // match the tooltip text stays empty.
                foreach(var specialLogic in specialLogics)
                {
                    if(specialLogic.Name.Replace("-", " ").Contains(specialLogicFunctions[index].Replace(" *", "")))
                    {
                        description = specialLogic.Description;
                        break;
                    }
                }                

                currentIndex = index;

                TextBlock textTooltip = new TextBlock();
                textTooltip.Text = description;
                textTooltip.Width = 300;
                textTooltip.TextWrapping = System.Windows.TextWrapping.WrapWithOverflow;

                ToolTip tooltipDescription = new ToolTip();
                // Center placement with these offsets puts the tooltip relative to the icon's
                // centre, shifted 50 right and 30 down.
                tooltipDescription.Placement = System.Windows.Controls.Primitives.PlacementMode.Center;
                tooltipDescription.HorizontalOffset = 50;
                tooltipDescription.VerticalOffset = 30;
                tooltipDescription.Content = textTooltip;
                
                Image infoIcon = new Image();
                infoIcon.Source = new BitmapImage(new Uri("/PritaFen;component/Images/Other/InformationIcon.png", System.UriKind.Relative));
                infoIcon.Width = 15;
                infoIcon.Height = 15;
                infoIcon.Margin = new System.Windows.Thickness(5, 0, 0, 0);
                infoIcon.ToolTip = tooltipDescription;
                // While the pointer is over the icon, the cursor shows Help as a hint that the
                // tooltip holds a description.
                infoIcon.MouseEnter += new MouseEventHandler(ImageMouseEnter);
                infoIcon.MouseLeave += new MouseEventHandler(ImageMouseLeave);

                labels[index] = new Label();
                labels[index].Content = specialLogicFunctions[index].Replace(" *", "");
                labels[index].VerticalContentAlignment = System.Windows.VerticalAlignment.Center;
                labels[index].HorizontalContentAlignment = System.Windows.HorizontalAlignment.Right;
                labels[index].FontFamily = new System.Windows.Media.FontFamily("Arial Narrow");
                labels[index].FontSize = 14;
                labels[index].Tag = index;
                labels[index].Foreground = new SolidColorBrush(Color.FromArgb(255, 52, 52, 52));
                // Names follow the pattern label{index} and timer{index} and are registered in the
                // page's name scope. TimerValue_LostFocus parses the index back out of the "timer"
                // name, so the naming and that handler must change together.
                labels[index].Name = "label" + index.ToString();

                StackPanel stackPanel = new StackPanel();
                stackPanel.Orientation = Orientation.Horizontal;
                stackPanel.HorizontalAlignment = System.Windows.HorizontalAlignment.Right;
                stackPanel.Children.Add(labels[index]);
                stackPanel.Children.Add(infoIcon);
                
                Grid.SetRow(stackPanel, index + 1);
                Grid.SetColumn(stackPanel, 0);
                RegisterName(labels[index].Name, labels[index]);

                specialLogicTimer[index] = new TextBox();
                specialLogicTimer[index].Margin = new System.Windows.Thickness(35, 10, 25, 10);
                specialLogicTimer[index].VerticalContentAlignment = System.Windows.VerticalAlignment.Center;
                specialLogicTimer[index].Name = "timer" + index.ToString();
                // PreviewTextInput filters typed characters; LostFocus encodes the value into the
                // block at once.
                specialLogicTimer[index].PreviewTextInput += new TextCompositionEventHandler(TimerValue_PreviewTextInput);
                specialLogicTimer[index].LostFocus += new RoutedEventHandler(TimerValue_LostFocus);
                // A length of 6 allows values up to 999999, so the 100000 limit is enforced by
                // Save_Click and not by the box.
                specialLogicTimer[index].MaxLength = 6;
                specialLogicTimer[index].FontSize = 14;
                specialLogicTimer[index].Tag = index;
                Grid.SetRow(specialLogicTimer[index], index + 1);
                Grid.SetColumn(specialLogicTimer[index], 1);
                RegisterName(specialLogicTimer[index].Name, specialLogicTimer[index]);

                // The StackPanel carries the row and column, so it goes into the grid rather than
                // the label itself.
                specialLogicGrid.Children.Add(stackPanel);
                specialLogicGrid.Children.Add(specialLogicTimer[index]);
            }            
        }

        void ImageMouseLeave(object sender, MouseEventArgs e)
        {
            Mouse.OverrideCursor = Cursors.Arrow;
        }

        void ImageMouseEnter(object sender, MouseEventArgs e)
        {
            Mouse.OverrideCursor = Cursors.Help;
        }

        /// <summary>
        /// Handled is set when the typed text contains any non-digit, which keeps it out of the
        /// box; digits pass through.
        /// </summary>
        private void TimerValue_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                e.Handled = Regex.IsMatch(e.Text, "[^0-9]+");
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "TimerValue_PreviewTextInput - SpecialLogicFunctionDZCScreen2", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }        

        /// <summary>
        /// Encodes the box's value into its block as soon as focus leaves, using the same bands as
        /// SetMultiplerTimerValues, and rewrites the box to the value that will actually be stored.
        /// Empty text, or text that Int32.TryParse rejects, returns without writing anything.
        /// </summary>
        void TimerValue_LostFocus(object sender, RoutedEventArgs e)
        {
            int multipler = 0;
            byte timerValue = 0;
            var timeBaseMultiplierType = Time_Base_Mulitplier_e.Multiplier_X2;
            Logic_Block_Function_e specialLogicFunction = Logic_Block_Function_e.No_Function;
            TextBox text = sender as TextBox;
            if (!String.IsNullOrEmpty(text.Text))
            {
                int timer;
                if (!Int32.TryParse(text.Text, out timer))
                {
                    return;
                }
                // The index comes from the Name set during setup, so "timer2" gives 2, which is
                // also the block number.
                int index = Convert.ToInt32(text.Name.Replace("timer", ""));

                if (timer != 0)
                {
                    if (timer >= 0 && timer <= 2500)
                    {                    
                        multipler = 2;
                        timerValue = Convert.ToByte(timer / (multipler * 5));
                    }
                    else if (timer > 2500 && timer <= 5000)
                    {
                        multipler = 4;
                        timerValue = Convert.ToByte(timer / (multipler * 5));
                    }
                    else if (timer > 5000 && timer <= 10000)
                    {
                        multipler = 8;
                        timerValue = Convert.ToByte(timer / (multipler * 5));
                    }
                    else if (timer > 10000  && timer <= 25000)
                    {
                        multipler = 20;
                        timerValue = Convert.ToByte(timer / (multipler * 5));
                    }
                    else if (timer > 25000 && timer <= 50000)
                    {
                        multipler = 40;
                        timerValue = Convert.ToByte(timer / (multipler * 5));
                    }
                    else if (timer > 50000 && timer <= 100000)
                    {
                        multipler = 80;
                        timerValue = Convert.ToByte(timer / (multipler * 5));
                    }
                    
                    selectedSpecialLogicFunctions[index] = selectedSpecialLogicFunctions[index].Replace(" *", "");
                    switch (index)
                    {                        
                        case 0:
                            specialLogicFunction = GetSpecialLogicFunction(selectedSpecialLogicFunctions[index]);
                            timeBaseMultiplierType = GetTimeBaseMultiplierType(multipler);
                            break;
                        case 1:
                            specialLogicFunction = GetSpecialLogicFunction(selectedSpecialLogicFunctions[index]);
                            timeBaseMultiplierType = GetTimeBaseMultiplierType(multipler);
                            break;
                        case 2:
                            specialLogicFunction = GetSpecialLogicFunction(selectedSpecialLogicFunctions[index]);
                            timeBaseMultiplierType = GetTimeBaseMultiplierType(multipler);
                            break;
                        case 3:
                            specialLogicFunction = GetSpecialLogicFunction(selectedSpecialLogicFunctions[index]);
                            timeBaseMultiplierType = GetTimeBaseMultiplierType(multipler);
                            break;
                    }

                    // Shows the rounding: 2503 falls in the multiplier-4 band, 2503 / 20 = 125,
                    // and 125 × 20 = 2500, so the box is rewritten to 2500. An exact multiple such
                    // as 2500 is left unchanged.
                    if(timerValue * multipler * 5 != timer)
                    {
                        text.Text = Convert.ToString(timerValue * multipler * 5);
                    }

                }
                else
                {
                    // Zero clears the block, as in SetMultiplerTimerValues.
                    timeBaseMultiplierType = Time_Base_Mulitplier_e.Multiplier_X2;
                    specialLogicFunction = Logic_Block_Function_e.No_Function;
                    timerValue = 0;
                }

                if (ZoneController.ControllerConnected)
                {
                    WriteSpecialLogicToBlock(index, timeBaseMultiplierType, timerValue, ref MainWindow.dualZoneController.Module_Parameter_Object, specialLogicFunction);
                }
                else
                {
                    WriteSpecialLogicToBlock(index, timeBaseMultiplierType, timerValue, ref MainWindow.dualZoneController.Offline_Module_Parameter_Object, specialLogicFunction);
                }
            }           
        }
    }
}
