/*
 * Reads WhoIs, parameter and configuration data from the controller through
 * MainWindow.MyZoneController, and drops back to the local controller when a remote request times
 * out. ResetToLocal leaves remote mode, clears the timeout flag and re-runs GetWhoIsInfo,
 * GetParameterInfo and GetConfigInfo in that order. A successful GetConfigInfo calls
 * RefillFormConfig, which turns the device address into "Connect to" menu state and the enabled
 * flags for the map, addressing and clone options on MainWindow. IdentifyCurrentLogic compares
 * logic block registers from the edit, offline or DZC source with each entry of
 * MainWindow.splLogicList, naming the loaded special logic and filling loadedSplLogics and
 * loadedNumOfBlocks. Most methods log exceptions and then return false or nothing.
 */
using PritaFen.Screens;
using PritaFen.Screens.Configuraion;
using System;
using System.Collections.Generic;
using System.Windows.Forms;


namespace PritaFen.Classes
{
    public class ControllerInformation
    {
        private CopyControllerInformation copyController = new CopyControllerInformation();

        /// <summary>
        /// Returns false without querying when no controller is connected. A failed WhoIs marks the
        /// controller disconnected, except after a remote timeout: then it falls back to the local
        /// controller, which is marked disconnected only if it fails too, and still returns false.
        /// </summary>
        public bool GetWhoIsInfo()
        {
            bool whoIsAnswered = false;

            try
            {

                if (!ZoneController.ControllerConnected)
                    return false;

                // Both addresses are always passed, in remote mode or not. GetWhoIsInfo and
                // ResetToLocal call each other, but ResetToLocal clears RemoteTimeOut first, so
                // the nested call re-enters it only if the local WhoIs sets the timeout again.
                whoIsAnswered = MainWindow.MyZoneController.Whois.GetWhoIsInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);

                if (!whoIsAnswered)
                {
                    if (ZoneController.SendReceive.RemoteTimeOut)
                    {
                        ResetToLocal();
                        return whoIsAnswered;
                    }

                    ZoneController.ControllerConnected = false;
                }

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetWhoIsInfo - ControllerInformation", " ", ex.Message, System.DateTime.Now.ToString());
            }


            return whoIsAnswered;
        }

        public void GetParameterInfo()
        {
            try
            {


                // A parameter read that fails without a remote timeout is ignored; unlike
                // GetWhoIsInfo, this does not mark the controller disconnected.
                if (!MainWindow.MyZoneController.G3Parameters.GetParameterInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress))
                {
                    if (ZoneController.SendReceive.RemoteTimeOut)
                    {
                        ResetToLocal();
                    }

                }

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetParamterInfo - ControllerInformation", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        public void GetConfigInfo()
        {
            try
            {
                // Only a successful read refreshes the menu state. After a remote timeout,
                // ResetToLocal re-reads the local configuration and refills the menu state itself.
                if (MainWindow.MyZoneController.Configuration.GetConfigInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress))
                {
                    RefillFormConfig();
                }
                else if (ZoneController.SendReceive.RemoteTimeOut)
                {
                    ResetToLocal();
                }

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetConfigInfo - ControllerInformation", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        public bool GetDeviceStatus()
        {
            try
            {
                // No local fallback here: a remote timeout just yields false to the caller.
                return MainWindow.MyZoneController.DeviceStatus.GetDeviceStatus(MainWindow.LocalAddress, MainWindow.RemoteAddress);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetDeviceStatus - ControllerInformation", " ", ex.Message, System.DateTime.Now.ToString());
                return false;
            }
        }

        public void ResetToLocal()
        {
            try
            {
                // Remote mode is cleared before the requests below so they target the local
                // controller. The timeout flag is reset so that a stale value does not send
                // GetWhoIsInfo back into this method.
                ZoneController.RemoteMode = false;
                ZoneController.SendReceive.RemoteTimeOut = false;

                // GetWhoIsInfo returns false at once when ControllerConnected is already false, so
                // a controller that is already marked disconnected stays disconnected here.
                if (GetWhoIsInfo())
                {
                    GetParameterInfo();
                    GetConfigInfo();
                    // IsEnhanced is taken from the fresh WhoIs reply; IdentifyCurrentLogic uses it
                    // to choose its matching rules.
                    MainWindow.IsEnhanced = MainWindow.MyZoneController.Whois.IsEnhanced;
                }
                else
                    ZoneController.ControllerConnected = false;

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetToLocal - ControllerInformation", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        public void RefillFormConfig()
        {
            Configuration configurationView = new Configuration();
            
            try
            {
                    // In edit mode the address comes from the configuration being edited,
                    // otherwise from the one just read from the controller. The DivertID
                    // comparison values are always taken from the live controller.
                    if (MainWindow.EditMode)
                   {
                    configurationView = MainWindow.EditController.Configuration;
                   }
                else
                   {
                    configurationView = MainWindow.MyZoneController.Configuration;
                   }

                long AddressData = configurationView.DeviceAddress;
                long AuxOutState = configurationView.AuxOutMode;
                long ZoneStopState = configurationView.ZoneStopPolarity;
                long CloneProtection = configurationView.CloneProtection;
                long AuxInState = configurationView.AuxInMode;
                long AuxOutPolarity = configurationView.AuxOutPolarity;
                long TransmitOutPol = configurationView.TransOutPolarity;
                long BlockedStoppedPol = configurationView.BlockedStoppedPolarity;
                long LogicOutPol = configurationView.LogicOutPolarity;
                double Down0ID = Convert.ToDouble(configurationView.DivertID[(int)Configuration.IORoute.Down0]);
                double Down1ID = Convert.ToDouble(configurationView.DivertID[(int)Configuration.IORoute.Down1]);
                double Down2ID = Convert.ToDouble(configurationView.DivertID[(int)Configuration.IORoute.Down2]);
                double Up0ID = Convert.ToDouble(configurationView.DivertID[(int)Configuration.IORoute.Up0]);

                Configuration myzoneControllerconfig = MainWindow.MyZoneController.Configuration;

                double Down0IDNew = Convert.ToDouble(myzoneControllerconfig.DivertID[(int)Configuration.IORoute.Down0]);
                double Down1IDNew = Convert.ToDouble(myzoneControllerconfig.DivertID[(int)Configuration.IORoute.Down1]);
                double Down2IDNew = Convert.ToDouble(myzoneControllerconfig.DivertID[(int)Configuration.IORoute.Down2]);
                double Up0IDNew = Convert.ToDouble(myzoneControllerconfig.DivertID[(int)Configuration.IORoute.Up0]);
                              

                // On first load the local address is taken from the configuration, so the
                // comparison below matches and the local-label branch is taken.
                if (MainWindow.EZLogicFirstLoad)
                    MainWindow.LocalAddress = Convert.ToInt32(AddressData);

                //Clear the content in "Connect to" dropdown first.
                int count = 1;
                // Unchecks menu items 1 to 800, so AddressMenuItem must hold at least 801 entries;
                // item 0 is not touched.
                for (count = 1; count <= 800; count++)
                    MainWindow.AddressMenuItem[count].Checked = false;

                // When connected, all five chain and clone options start enabled; the remote
                // branch below may disable some of them again.
                if (ZoneController.ControllerConnected == true)
                {
                    MainWindow.mapControllerChainEnbaled = true;
                    MainWindow.initializeAddressingEnabled = true;
                    MainWindow.cloneBothEnabled = true;
                    MainWindow.cloneUpEnabled = true;
                    MainWindow.cloneDownEnabled = true;
                }

                if (!ZoneController.RemoteMode)
                {
                    // Device addresses are offset by 2048 from their menu index. For example,
                    // address 2053 relabels item 5 as "5 (Local)", checks it, and makes it the
                    // only checked dropdown entry. Outside first load it is not added to the
                    // dropdown again.
                    if (MainWindow.LocalAddress == AddressData)
                    {
                        // An address of 0 is skipped; subtracting 2048 would give a negative
                        // index.
                        if (AddressData != 0)
                        {
                            MainWindow.deviceAddressText = Convert.ToString(AddressData - 2048);
                            String tempString = null;
                            tempString = MainWindow.deviceAddressText + " (Local)";
                            MainWindow.AddressMenuItem[(AddressData - 2048)].Text = tempString;
                            
                            if(MainWindow.EZLogicFirstLoad)
                                AddToConnectToDropdown(MainWindow.AddressMenuItem[(AddressData - 2048)]);
                            SetConnectToCheckboxes(MainWindow.AddressMenuItem[(AddressData - 2048)].Text);
                            MainWindow.AddressMenuItem[(AddressData - 2048)].Checked = true;
                        }
                    }
                    else
                    {
                        // The local address has changed: the new one is adopted and the dropdown
                        // is rebuilt from scratch. Item 0 goes in first, then the local item, and
                        // both are added with IsChecked true because SetConnectToCheckboxes is not
                        // called in this branch.
                        MainWindow.LocalAddress = Convert.ToInt32(AddressData);
                        MainWindow.addControllers.Clear();
                        AddToConnectToDropdown(MainWindow.AddressMenuItem[0]);
                       
                        if (AddressData != 0)
                        {
                            MainWindow.deviceAddressText = Convert.ToString(AddressData - 2048);
                            String tempString = null;
                            tempString = MainWindow.deviceAddressText + " (Local)";
                            MainWindow.AddressMenuItem[(AddressData - 2048)].Text = tempString;

                            AddToConnectToDropdown(MainWindow.AddressMenuItem[(AddressData - 2048)]);
                            MainWindow.AddressMenuItem[(AddressData - 2048)].Checked = true;
                        }
                    }
                }
                else
                {
                    // In remote mode the address is the remote controller's. It has no zero check,
                    // and its menu text becomes the only checked dropdown entry.
                    SetConnectToCheckboxes(MainWindow.AddressMenuItem[(AddressData - 2048)].Text);
                    MainWindow.AddressMenuItem[(AddressData - 2048)].Checked = true;
                    
                    MainWindow.mapControllerChainEnbaled = false;
                    MainWindow.initializeAddressingEnabled = false;

                    // A remote above the local address disables clone down, and one below disables
                    // clone up; equal addresses leave both as they were. For example, local 2050
                    // and remote 2055 disable clone down. Clone both, map and initialize are
                    // always disabled in remote mode.
                    if (AddressData > MainWindow.LocalAddress)
                    {
                        MainWindow.cloneDownEnabled = false;
                    }
                    else if (AddressData < MainWindow.LocalAddress)
                    {
                        MainWindow.cloneUpEnabled = false;
                    }

                    MainWindow.cloneBothEnabled = false;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RefillFormConfig - ControllerInformation", " ", ex.Message, System.DateTime.Now.ToString());
            }

        }

        /// <summary>
        /// Appends a checked entry that copies the item's text, enabled state and tag (converted to
        /// int). Passing the same item twice adds two entries.
        /// </summary>
        public void AddToConnectToDropdown(ToolStripMenuItem toolStripMenuItem)
        {
            MapControllerChainHelper mapControllerChainHelper = new MapControllerChainHelper()
            {
                Text = toolStripMenuItem.Text,
                IsChecked = true,
                IsEnabled = toolStripMenuItem.Enabled,
                Tag = Convert.ToInt32(toolStripMenuItem.Tag),

            };

            MainWindow.addControllers.Add(mapControllerChainHelper);
        }

        public void SetConnectToCheckboxes(string text)
        {
            // Entries whose text equals the given text exactly (ordinal, case-sensitive) are
            // checked, and all others are cleared. If no entry matches, every entry ends up
            // unchecked.
            foreach (var item in MainWindow.addControllers)
            {
                if (text == item.Text)
                    item.IsChecked = true;
                else
                    item.IsChecked = false;
            }
        }

        public string IdentifyCurrentLogic()
        {
            try
            {
                string currLogic = string.Empty;

                // Both lists are replaced on each call, so they describe only the latest
                // identification.
                MainWindow.loadedSplLogics = new List<string>();
                MainWindow.loadedNumOfBlocks = new List<int>();

                int tempLoadedNoOfBlocks = 0;

                int startIndex = 0;
                MainWindow.loadingZoneLoaded = false;

                byte[] setMask = null;
                byte[] setPattern = null;
                byte[] clearMask = null;
                byte[] clearPattern = null;
                byte[] stateMask = null;
                byte[] statePattern = null;
                byte[] outDelay = null;
                byte[] outState = null;
                byte[] flags = null;
                int[] timer = null;

                G3Parameters g3params;
                
                // In preview mode a connected non-DZC controller, or offline model 1 or 2, uses
                // the configFiles arrays directly. A connected DZC, or any other offline model,
                // has MainWindow.logicBlock unpacked into G3Parameters by CopyDZCLogicBlock.
                if (MainWindow.PreviewMode)
                {
                    if(ZoneController.ControllerConnected)
                    {
                        g3params = MainWindow.EditController.G3Parameters;

                        if (!MainWindow.controllerIsDZC)
                        {
                            setMask = MainWindow.configFiles.SetMask;
                            setPattern = MainWindow.configFiles.SetPattern;
                            clearMask = MainWindow.configFiles.ClearMask;
                            clearPattern = MainWindow.configFiles.ClearPattern;
                            stateMask = MainWindow.configFiles.StateMask;
                            statePattern = MainWindow.configFiles.StatePattern;
                            outDelay = MainWindow.configFiles.OutDelay;
                            outState = MainWindow.configFiles.OutState;
                            flags = MainWindow.configFiles.Flags;
                            timer = MainWindow.configFiles.Timer;
                        } 
                        else
                        {
                            g3params = CopyDZCLogicBlock(g3params, MainWindow.configFiles);
                            setMask = g3params.SetMask;
                            setPattern = g3params.SetPattern;
                            clearMask = g3params.ClearMask;
                            clearPattern = g3params.ClearPattern;
                            stateMask = g3params.StateMask;
                            statePattern = g3params.StatePattern;
                            outDelay = g3params.OutDelay;
                            outState = g3params.OutState;
                            flags = g3params.Flags;
                            timer = g3params.Timer;
                        }
                    }
                    else
                    {
                        g3params = MainWindow.OfflineController.G3Parameters;
                        if(MainWindow.offlineControllerSelected == 2 || MainWindow.offlineControllerSelected == 1)
                        {
                            setMask = MainWindow.configFiles.SetMask;
                            setPattern = MainWindow.configFiles.SetPattern;
                            clearMask = MainWindow.configFiles.ClearMask;
                            clearPattern = MainWindow.configFiles.ClearPattern;
                            stateMask = MainWindow.configFiles.StateMask;
                            statePattern = MainWindow.configFiles.StatePattern;
                            outDelay = MainWindow.configFiles.OutDelay;
                            outState = MainWindow.configFiles.OutState;
                            flags = MainWindow.configFiles.Flags;
                            timer = MainWindow.configFiles.Timer;
                        }
                        else
                        {
                            g3params = CopyDZCLogicBlock(g3params, MainWindow.configFiles);
                            setMask = g3params.SetMask;
                            setPattern = g3params.SetPattern;
                            clearMask = g3params.ClearMask;
                            clearPattern = g3params.ClearPattern;
                            stateMask = g3params.StateMask;
                            statePattern = g3params.StatePattern;
                            outDelay = g3params.OutDelay;
                            outState = g3params.OutState;
                            flags = g3params.Flags;
                            timer = g3params.Timer;
                        }
                    }
                }
                else
                {
                    // Outside preview mode the registers come straight from the edit controller
                    // when connected, otherwise from the offline controller.
                    if (ZoneController.ControllerConnected)
                    {
                        setMask = MainWindow.EditController.G3Parameters.SetMask;
                        setPattern = MainWindow.EditController.G3Parameters.SetPattern;
                        clearMask = MainWindow.EditController.G3Parameters.ClearMask;
                        clearPattern = MainWindow.EditController.G3Parameters.ClearPattern;
                        stateMask = MainWindow.EditController.G3Parameters.StateMask;
                        statePattern = MainWindow.EditController.G3Parameters.StatePattern;
                        outDelay = MainWindow.EditController.G3Parameters.OutDelay;
                        outState = MainWindow.EditController.G3Parameters.OutState;
                        flags = MainWindow.EditController.G3Parameters.Flags;
                        timer = MainWindow.EditController.G3Parameters.Timer;
                    }
                    else
                    {
                        setMask = MainWindow.OfflineController.G3Parameters.SetMask;
                        setPattern = MainWindow.OfflineController.G3Parameters.SetPattern;
                        clearMask = MainWindow.OfflineController.G3Parameters.ClearMask;
                        clearPattern = MainWindow.OfflineController.G3Parameters.ClearPattern;
                        stateMask = MainWindow.OfflineController.G3Parameters.StateMask;
                        statePattern = MainWindow.OfflineController.G3Parameters.StatePattern;
                        outDelay = MainWindow.OfflineController.G3Parameters.OutDelay;
                        outState = MainWindow.OfflineController.G3Parameters.OutState;
                        flags = MainWindow.OfflineController.G3Parameters.Flags;
                        timer = MainWindow.OfflineController.G3Parameters.Timer;
                    }
                }
                
                // b stays true only while every compared register of the current candidate
                // matches. Timer values are copied above but never compared.
                bool b = true;
                for (int y = 0; y < MainWindow.splLogicList.Count; y++)
                {
                    b = true;
                    int j = 0;
                    int totalBlocks = MainWindow.splLogicList[y].NumOfBlocks;
                    string compareLogicBlock = MainWindow.splLogicList[y].Name;

                    // endIndex is the last register slot compared: 3 normally, and 4 for a
                    // connected DZC or offline models 3 and 4.
                    int endIndex = 3;
                    if((ZoneController.ControllerConnected && MainWindow.controllerIsDZC) || (!ZoneController.ControllerConnected && 
                        (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)))
                    {
                        endIndex = 4;
                    }

                    // Comparison starts at the slot after the logics already matched and checks
                    // one candidate register per slot. For example, with offset 1 a two-block
                    // candidate is compared at slots 1 and 2 against its Registers[0] and
                    // Registers[1]. A candidate whose blocks run past endIndex is judged only on
                    // the slots that fit.
                    for (int x = tempLoadedNoOfBlocks; x <= endIndex; x++)
                    {
                        if (j >= totalBlocks)
                            break;

                        if (setMask[x] != MainWindow.splLogicList[y].Registers[j].SetMask)
                            b = false;
                        if (setPattern[x] != MainWindow.splLogicList[y].Registers[j].SetPattern)
                            b = false;
                        if (clearMask[x] != MainWindow.splLogicList[y].Registers[j].ClearMask)
                            b = false;
                        if (clearPattern[x] != MainWindow.splLogicList[y].Registers[j].ClearPattern)
                            b = false;
                        if (stateMask[x] != MainWindow.splLogicList[y].Registers[j].StateMask)
                            b = false;
                        if (statePattern[x] != MainWindow.splLogicList[y].Registers[j].StatePattern)
                            b = false;
                        if (outDelay[x] != MainWindow.splLogicList[y].Registers[j].OutDelayPattern)
                            b = false;
                        if (outState[x] != MainWindow.splLogicList[y].Registers[j].OutStatePattern)
                            b = false;
                        if (flags[x] != MainWindow.splLogicList[y].Registers[j].Flags)
                            b = false;

                        // For a standard connected controller or offline model 1, a Loading Zone
                        // candidate is accepted on its first register alone.
                        if (b && compareLogicBlock == "Loading Zone" &&
                            ((ZoneController.ControllerConnected && !MainWindow.IsEnhanced) || 
                            (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 1)))
                        {
                            break;
                        }
                        j++;
                    }

                    if (b)
                    {
                        startIndex += MainWindow.splLogicList[y].NumOfBlocks;
                        currLogic = MainWindow.splLogicList[y].Name;

                        // In enhanced and DZC modes a Loading Zone match is recorded as two
                        // entries: an empty name with 0 blocks, then "Loading Zone" with its block
                        // count. The summary below relies on that pairing.
                        if (currLogic == "Loading Zone")
                        {
                            MainWindow.loadingZoneLoaded = true;

                            if ((ZoneController.ControllerConnected && !MainWindow.IsEnhanced) || 
                                (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 1))
                            {
                                MainWindow.loadedSplLogics.Add(currLogic);
                                MainWindow.loadedNumOfBlocks.Add(MainWindow.splLogicList[y].NumOfBlocks);
                            }
                            else
                            {
                                MainWindow.loadedSplLogics.Add("");
                                MainWindow.loadedSplLogics.Add("Loading Zone");
                                MainWindow.loadedNumOfBlocks.Add(0);
                                MainWindow.loadedNumOfBlocks.Add(MainWindow.splLogicList[y].NumOfBlocks);
                            }
                        }
                        else
                        {
                            MainWindow.loadedSplLogics.Add(currLogic);
                            MainWindow.loadedNumOfBlocks.Add(MainWindow.splLogicList[y].NumOfBlocks);
                        }
                            
                        // Standard mode stops after one block, or after two blocks once a Loading
                        // Zone has matched. Otherwise scanning moves on to the next candidate
                        // without advancing the slot offset.
                        if ((ZoneController.ControllerConnected && !MainWindow.IsEnhanced && !MainWindow.controllerIsDZC) || 
                            (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 1))
                        {
                            if (startIndex == 1 && !MainWindow.loadingZoneLoaded)
                                break;
                            else if (startIndex == 2 && MainWindow.loadingZoneLoaded)
                                break;
                        }
                        else if((ZoneController.ControllerConnected && MainWindow.IsEnhanced && !MainWindow.controllerIsDZC) || 
                            (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 2))
                        {
                            // Enhanced mode advances the slot offset by the matched block count
                            // and restarts the scan at the first candidate (y becomes 0 after the
                            // increment). For example, two 2-block matches reach offset 4, which
                            // is above 3, so the scan stops.
                            tempLoadedNoOfBlocks += totalBlocks;
                            y = -1;
                            if (tempLoadedNoOfBlocks > 3)
                                break;
                        }
                        else if ((ZoneController.ControllerConnected && MainWindow.controllerIsDZC) ||
                            (!ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)))
                        {
                           //If it is DZC
                          
                            tempLoadedNoOfBlocks += totalBlocks;
                            // The DZC rule is the same with a limit of 4, and it also stops once
                            // the offset equals SpecialLogicFunctionDZCScreen.customLogicCount.
                            y = -1;
                            if (tempLoadedNoOfBlocks > 4)
                                break;
                            else if (tempLoadedNoOfBlocks == SpecialLogicFunctionDZCScreen.customLogicCount)
                                break;
                        }
                    }
                    else
                    {

                        // A failed candidate overwrites the name, so in modes that the summary
                        // below does not cover, the result reflects the last candidate examined.
                        currLogic = "Empty";
                    }
                }

                // A connected controller with IsEnhanced set takes this branch even if it is a
                // DZC, because the DZC summary is only the else-if.
                if ((ZoneController.ControllerConnected && MainWindow.IsEnhanced) || 
                    (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 2))
                {
                    // One entry gives its own name. Two entries with a Loading Zone (the
                    // placeholder and "Loading Zone") give "Loading Zone". More than that gives
                    // "Multiple...". With no entries, the name from the loop is kept.
                    if (MainWindow.loadedSplLogics.Count == 1)
                        currLogic = MainWindow.loadedSplLogics[0];
                    else if (MainWindow.loadedSplLogics.Count == 2 && MainWindow.loadingZoneLoaded)
                        currLogic = MainWindow.loadedSplLogics[1];
                    else if ((MainWindow.loadedSplLogics.Count >= 2 && !MainWindow.loadingZoneLoaded) || 
                            (MainWindow.loadedSplLogics.Count >= 3 && MainWindow.loadingZoneLoaded))
                        currLogic = "Multiple...";

                }else if((ZoneController.ControllerConnected && MainWindow.controllerIsDZC) || 
                    (!ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)) )
                {
                    // DZC summary: more than one entry gives "Multiple...", none gives "Empty",
                    // and exactly one gives that entry's name.
                    if (MainWindow.loadedSplLogics.Count > 1)
                    {
                        currLogic = "Multiple...";
                    }
                    else if (MainWindow.loadedSplLogics.Count == 0)
                    {
                        currLogic = "Empty";
                    }
                    else
                    {
                        currLogic = MainWindow.loadedSplLogics[0];
                    }
                }
                return currLogic;
            }
            catch (Exception ex)
            {
                Console.WriteLine(MainWindow.modelNum, "IdentifyCurrentLogic - ControllerInformation", " ", ex.Message, System.DateTime.Now.ToString());

                // Any exception ends identification with "Empty"; the lists keep whatever was
                // added before the failure.
                return "Empty";
            }
        }


        /// <summary>
        /// Unpacks five blocks from MainWindow.logicBlock at a stride of 11 bytes. The ten fields
        /// of block j are read from bytes 11j+3 through 11j+12 into index j of each array; for
        /// example, block 2 reads bytes 25 to 34. logicBlock needs at least 57 bytes, and each
        /// target array needs at least 5 entries.
        /// </summary>
        private G3Parameters CopyDZCLogicBlock(G3Parameters g3params, ConfigFiles configFiles)
        {
            int pos = 0;
            int blockPosition = 3;
            for (int j = 0; j <= 4; j++)
            {
                blockPosition = 3;
                g3params.SetMask[pos] = MainWindow.logicBlock[(11 * j) + blockPosition];
                blockPosition++;
                g3params.SetPattern[pos] = MainWindow.logicBlock[(11 * j) + blockPosition];
                blockPosition++;
                g3params.ClearMask[pos] = MainWindow.logicBlock[(11 * j) + blockPosition];
                blockPosition++;
                g3params.ClearPattern[pos] = MainWindow.logicBlock[(11 * j) + blockPosition];
                blockPosition++;
                g3params.StateMask[pos] = MainWindow.logicBlock[(11 * j) + blockPosition];
                blockPosition++;
                g3params.StatePattern[pos] = MainWindow.logicBlock[(11 * j) + blockPosition];
                blockPosition++;
                g3params.OutDelay[pos] = MainWindow.logicBlock[(11 * j) + blockPosition];
                blockPosition++;
                g3params.OutState[pos] = MainWindow.logicBlock[(11 * j) + blockPosition];
                blockPosition++;
                g3params.Flags[pos] = MainWindow.logicBlock[(11 * j) + blockPosition];
                blockPosition++;
                // Timer is an int array, so the byte value is widened on assignment.
                g3params.Timer[pos] = MainWindow.logicBlock[(11 * j) + blockPosition];
                blockPosition++;
                pos++;
            }
            return g3params;
        }
    }
}
