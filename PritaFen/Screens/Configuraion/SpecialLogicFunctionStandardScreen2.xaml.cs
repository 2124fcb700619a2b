/*
 * Builds the configuration page for the special logic function chosen on
 * SpecialLogicFunctionStandardScreen and writes that function's logic blocks into the controller
 * parameters. CreateLayout and WriteNewLogic both search the logic\Gen3_SpecialLogic folder for
 * the XML file whose name, minus its last four characters, equals the static
 * selectedSplLogicFunction. CreateLayout fills the titles, description and optional timer textbox
 * from the file's elements section, and WriteNewLogic turns its blocks section into register
 * bytes. Save_Click checks the timer text and writes the blocks into EditController when a
 * controller is connected, or into OfflineController otherwise. It then applies extra
 * configuration for some named functions and sends changed parameters to the device.
 */
using System;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Navigation;
using System.Windows.Shapes;
using System.Xml.Linq;
using PritaFen.Classes;

namespace PritaFen.Screens.Configuraion
{
    /// <summary>
    /// Interaction logic for SpecialLogicFunctionStandardScreen2.xaml
    /// </summary>
    public partial class SpecialLogicFunctionStandardScreen2 : Page
    {

        /// <summary>
        /// Copied once, when the page is created, from the static field on the first screen.
        /// </summary>
        private int selectedIndex = SpecialLogicFunctionStandardScreen.selectedSplLogicIndex;
        private int blocksUsed;
        /// <summary>
        /// Set by CreateLayout when the layout has a timer textbox filled from the file; Save_Click
        /// then requires numeric text, and the timer register takes the textbox value instead of
        /// the file's.
        /// </summary>
        private bool isTextboxPresent;
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        
        public SpecialLogicFunctionStandardScreen2()
        {
            try
            {
                InitializeComponent();
                // The cursor is reset in finally even if the layout build throws; the exception is
                // only logged, so the page may show without its texts.
                Mouse.OverrideCursor = Cursors.Wait;
                this.CreateLayout(SpecialLogicFunctionStandardScreen.selectedSplLogicFunction);   
            }
            catch (Exception error)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SpecialLogicFunctionStandardScreen2", " ", error.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }

        }

        private void CreateLayout(string selectedLogic)
        {
            // Files are matched by name with the last four characters removed, so "PE On
            // Delay.xml" matches the selection "PE On Delay"; the first match ends the scan.
            foreach (string path in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory + "logic\\Gen3_SpecialLogic"))
            {
                if(selectedLogic == System.IO.Path.GetFileName(path.Substring(0, path.Length - 4)))
                {
                    XElement stdLogic = XElement.Load(path);
                    // Without an elements section, the labels keep their XAML content.
                    if (stdLogic.Element("elements") == null)
                        break;
                    else
                    {
                        foreach (var el in (from el in stdLogic.Elements("elements")
                                            select el).Elements())
                        {
                            // Convert.ToInt32 throws on a non-numeric position, and a missing
                            // attribute throws on .Value; either one ends the layout build and is
                            // logged by the constructor.
                            var position = Convert.ToInt32(el.Attribute("position").Value);
                            var type = el.Attribute("type").Value;
                            var name = el.Attribute("name").Value;
                            // Position and type together choose the target: positions 1, 2 and 3
                            // with type label fill the title, subtitle and description, and
                            // position 4 with type textbox fills the textbox caption; other pairs
                            // are ignored.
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
                                // An empty caption hides the textbox, and isTextboxPresent stays
                                // false, so the timer comes from the file.
                                if (el.Value.ToString().Length > 0)
                                {
                                    splLogicTextbox.Visibility = Visibility.Visible;
                                    if (stdLogic.Element("blocks") != null)
                                    {
                                        var blocks = (from block in stdLogic.Elements("blocks")
                                                      select block).Elements();
                                        // Only the first block is examined, because both branches
                                        // break, so the default timer comes from the first child
                                        // of blocks.
                                        foreach (var block in blocks)
                                        {
                                            if (block.Elements("timer") == null)
                                                break;
                                            else
                                            {
                                                splLogicTextbox.Text = block.Element("timer").Value;
                                                // From here on, Save_Click checks the textbox and
                                                // the timer register takes its value.
                                                isTextboxPresent = true;
                                                break;
                                            }
                                        }
                                    }

                                }
                                else
                                {
                                    splLogicTextbox.Visibility = Visibility.Hidden;
                                }
                            }
                        }
                        // Leaves the file scan after the matching file, whether or not it had
                        // elements.
                        break;
                    }
                }
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                // Typed input is limited to digits, but empty or too-large text still fails
                // TryParse. The return still runs the finally block, so the frame refreshes and
                // Save is enabled again.
                if (isTextboxPresent && !int.TryParse(splLogicTextbox.Text, out _))
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                    return;
                }
                // Writes the block registers into EditController or OfflineController first; the
                // named cases below only add configuration settings.
                this.WriteNewLogic(blocksUsed);
                // Selections not named here get only the block write.
                if (SpecialLogicFunctionStandardScreen.selectedSplLogicFunction == "High Speed Accumulation")
                {
                    if (ZoneController.ControllerConnected)
                    {
                        // Nothing is written to the device at this point; only EditController
                        // changes.
                        MainWindow.EditController.G3Parameters.ZoneOperatingMode = 0;
                        MainWindow.EditController.G3Parameters.SingulateSlug = 2;
                    }
                    else
                    {
                        MainWindow.OfflineController.G3Parameters.ZoneOperatingMode = 0;
                        MainWindow.OfflineController.G3Parameters.SingulateSlug = 2;
                    }
                } else if(SpecialLogicFunctionStandardScreen.selectedSplLogicFunction == "PE Off Delay"
                    || SpecialLogicFunctionStandardScreen.selectedSplLogicFunction == "PE On Delay")
                {
                    if (ZoneController.ControllerConnected)
                    {
                        MainWindow.EditController.Configuration.AuxOutMode = 3;
                        MainWindow.EditController.Configuration.LogicOutPolarity = 0;

                        // When connected, the configuration is written at once and read back with
                        // GetConfigInfo, apart from the parameter write below.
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
                else if (SpecialLogicFunctionStandardScreen.selectedSplLogicFunction == "Zone Kill"
                    || SpecialLogicFunctionStandardScreen.selectedSplLogicFunction == "Zone Kill Active To Run")
                {
                    if(ZoneController.ControllerConnected)
                    {
                        MainWindow.EditController.Configuration.AuxInMode = 3;
                        MainWindow.writeToController.WriteAuxInModeInfo();
                        MainWindow.controllerInfo.GetConfigInfo();
                    }
                    else
                    {
                        // Offline, the value stays in OfflineController with no device write.
                        MainWindow.OfflineController.Configuration.AuxInMode = 3;
                    }
                }

                if(ZoneController.ControllerConnected)
                {
                    // Compares the device and edited WriteParameters element by element, indexing
                    // EditController up to the upper bound of MyZoneController's array. The first
                    // difference triggers one WriteParameterInfo call and ends the loop; if
                    // nothing differs, nothing is written and no toast shows.
                    for (int i = 0; i <= MainWindow.MyZoneController.G3Parameters.WriteParameters.GetUpperBound(0); i++)
                    {
                        if (MainWindow.MyZoneController.G3Parameters.WriteParameters[i] != MainWindow.EditController.G3Parameters.WriteParameters[i])
                        {
                            // On success, the frame is refreshed here and again in finally.
                            if (MainWindow.writeToController.WriteParameterInfo())
                            {
                                mainWindow.UserControlFrame.Refresh();
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                            break;
                        }
                    }
                    // Reads the parameters back from the device whether or not a write happened or
                    // succeeded.
                    MainWindow.controllerInfo.GetParameterInfo();
                }
                else
                {
                    // Offline changes stay in OfflineController; nothing else is saved here.
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }
            }
            catch (Exception error)
            {
                // Any exception, including from WriteNewLogic or the device writes, is logged and
                // reported as a failed save; values already changed in memory before it stay
                // changed.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - SpecialLogicFunctionStandardScreen2", " ", error.Message, DateTime.Now.ToString());
                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
            }
            finally
            {
                this.mainWindow.UserControlFrame.Refresh();
                this.Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        private void Back_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // A new first screen reloads its list and selects the logic the controller reports
                // now, not the selection made before.
                this.NavigationService.Navigate(new SpecialLogicFunctionStandardScreen());
            }
            catch (Exception error)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Back_Click - SpecialLogicFunctionStandardScreen2", " ", error.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Fills blocks 0 to 3 of the target parameters: each block i below blocksRequired gets the
        /// registers of the i-th child of the file's blocks section, and each later block is
        /// cleared. For example, blocksRequired 1 writes block 0 from the file and clears blocks 1
        /// to 3.
        /// </summary>
        public void WriteNewLogic(int StartBlock)
        {
            XElement stdLogic = null;
            int blocksUsed = 0;
            Classes.G3Parameters g3Params;
            // Connected edits go to EditController, which Save_Click later compares with
            // MyZoneController; offline edits go straight to OfflineController.
            if(ZoneController.ControllerConnected)
            {
                g3Params = MainWindow.EditController.G3Parameters;
            }
            else
            {
                g3Params = MainWindow.OfflineController.G3Parameters;
            }

            foreach (string path in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory + "logic\\Gen3_SpecialLogic"))
            {
                if (SpecialLogicFunctionStandardScreen.selectedSplLogicFunction == System.IO.Path.GetFileName(path.Substring(0, path.Length - 4)))
                {
                    stdLogic = XElement.Load(path);
                    // If no file matches, stdLogic stays null and blocksUsed stays 0, so all four
                    // blocks are cleared; a file without blocksRequired throws here.
                    blocksUsed = Convert.ToInt32(stdLogic.Element("blocksRequired").Value);
                    break;
                }
            }

            for (int i = 0; i <= 3; i++)
            {
                if (i < blocksUsed)
                {
                    // With no blocks section, a block below blocksRequired is left unchanged
                    // rather than cleared.
                    if (stdLogic.Element("blocks") != null)
                    {
                        var blocks = (from block in stdLogic.Elements("blocks")
                                      select block).Elements();
                        // block_i counts the children of blocks to find the i-th one; if the file
                        // has fewer children than blocksRequired, the missing blocks are left
                        // unchanged.
                        int block_i = 0;
                        foreach (var block in blocks)
                        {
                            if (block_i == i)
                            {
                                // Each child element of the block names one register, and
                                // WriteToRegisters maps it by that name.
                                foreach (var register in block.Elements())
                                {
                                    this.WriteToRegisters(g3Params, register, i);
                                }
                                break;
                            }
                            block_i++;
                        }
                    }
                }
                else
                {
                    this.WriteToRegisters(g3Params, i);
                }
            }
        }

        /// <summary>
        /// Neutral values for an unused block; the first screen's offline removal writes the same
        /// values.
        /// </summary>
        private void WriteToRegisters(Classes.G3Parameters g3Params, int index)
        {
            g3Params.SetMask[index] = 0;
            g3Params.SetPattern[index] = 0;
            g3Params.ClearMask[index] = 0;
            g3Params.ClearPattern[index] = 0;
            g3Params.StateMask[index] = 0;
            g3Params.StatePattern[index] = 0;
            g3Params.OutDelay[index] = 0;
            g3Params.OutState[index] = 240;
            g3Params.Flags[index] = 0;
            g3Params.Timer[index] = 0;
        }

        /// <summary>
        /// Turns one register element of a block into a byte and stores it at index in the array
        /// its element name selects.
        /// </summary>
        private void WriteToRegisters(Classes.G3Parameters g3Params, XElement register, int index)
        {
            // Names that match no branch below fall through and write nothing.
            string regName = register.Name.ToString();
            byte regPattern = 0;
            if(regName != "timer")
            {
                // The text is read as bits with the first character least significant: "10000001"
                // gives 1 + 128 = 129, and "00000011" gives 64 + 128 = 192. Text shorter than
                // eight characters throws IndexOutOfRangeException, and characters after the
                // eighth are ignored.
                String binaryString = register.Value;
                String[] bitString = new String[binaryString.Length];
                for (int i = 0; i < binaryString.Length; i++)
                {
                    bitString[i] = binaryString[i].ToString();
                }
                regPattern = (Byte)( (Convert.ToInt32(bitString[0])) + 
                                     (Convert.ToInt32(bitString[1]) * 2) +
                                     (Convert.ToInt32(bitString[2]) * 4) +
                                     (Convert.ToInt32(bitString[3]) * 8) +
                                     (Convert.ToInt32(bitString[4]) * 16) +
                                     (Convert.ToInt32(bitString[5]) * 32) +
                                     (Convert.ToInt32(bitString[6]) * 64) +
                                     (Convert.ToInt32(bitString[7]) * 128));
            }
            if(regName == "setMask")
            {
                g3Params.SetMask[index] = regPattern;
            }
            else if(regName == "setPattern")
            {
                g3Params.SetPattern[index] = regPattern;
            }
            else if(regName == "clearMask")
            {
                g3Params.ClearMask[index] = regPattern;
            }
            else if(regName == "clearPattern")
            {
                g3Params.ClearPattern[index] = regPattern;
            }
            else if(regName == "stateMask")
            {
                g3Params.StateMask[index] = regPattern;
            }
            else if(regName == "statePattern")
            {
                g3Params.StatePattern[index] = regPattern;
            }
            else if (regName == "outDelayPattern")
            {
                g3Params.OutDelay[index] = regPattern;
            }
            else if (regName == "outStatePattern")
            {
                g3Params.OutState[index] = regPattern;
            }
            else if (regName == "flags")
            {
                g3Params.Flags[index] = regPattern;
            }
            else if(regName == "timer")
            {
                // The timer register is the only one taken from the textbox, and only when
                // CreateLayout filled it with a default.
                if (isTextboxPresent)
                {
                    // Integer division by 5 truncates: 1000 gives 200, and 1004 also gives 200.
                    // Save_Click rejects empty or non-numeric text before any write.
                    g3Params.Timer[index] = Convert.ToInt32(splLogicTextbox.Text) / 5;
                }
                else
                {
                    // The file value is divided the same way, so 500 stores 100.
                    g3Params.Timer[index] = Convert.ToInt32(register.Value) / 5;
                }
            }
        }

        private void SplLogicTextbox_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            try
            {
                // Marks the input handled, which discards it, when the typed text holds any
                // non-digit character; Save_Click's TryParse still guards against empty or
                // oversized values.
                e.Handled = Regex.IsMatch(e.Text, "[^0-9]+");
            }
            catch (Exception error)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SplLogicTextbox_PreviewTextInput - SpecialLogicFunctionStandardScreen2", " ", error.Message, DateTime.Now.ToString());
            }
        }
    }
}
