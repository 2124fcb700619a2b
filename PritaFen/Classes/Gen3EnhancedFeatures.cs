/*
 * Assigns addresses along a chain of Gen3 zone controllers, maps the chain into the address menu,
 * connects to a chosen address and writes I/O point configuration. InitializeAddressing sends a
 * downstream addressing command and steps MainWindow.RemoteAddress down to find the chain end. It
 * picks a starting address from that distance, sends downstream and upstream addressing, then
 * calls MapControllerChain. MapControllerChain walks the addresses below and above the local one,
 * labelling each responsive controller through AddControllerToMenu, which rebuilds
 * MainWindow.addControllers from MainWindow.AddressMenuItem. Everything works on static MainWindow
 * and ZoneController state, with ZoneController.RemoteMode on while RemoteAddress is stepped; the
 * awaits on Task.Delay(0) finish at once, so all of it runs on the calling thread.
 */
using PritaFen.Windows;
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Input;

namespace PritaFen.Classes
{
    public class Gen3EnhancedFeatures
    {
        /// <summary>
        /// Set to true when an addressing command or the probing walk in InitializeAddressing times
        /// out; nothing in this class sets it back to false.
        /// </summary>
        public static bool addressingTimedOut;
        /// <summary>
        /// Set to true when a remote status read in either walk of MapControllerChain times out;
        /// nothing in this class sets it back to false.
        /// </summary>
        public static bool mappingTimedOut;

        public async Task InitializeAddressing()
        {
            try
            {
                byte[] initAddrDown = null;

                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;

                bool isRunningReverse = false;                      //start setting up the addressing. assume infinity is running forward
                ZoneController.RemoteMode = false;
                // This first value is used only for the first downstream command; it is replaced
                // below unless the probing walk times out.
                ZoneController.Addressing.StartingAddress = 2548;
                initAddrDown = ZoneController.Addressing.InitializeAddressingDownstream;
                // The reply is kept in the shared ReturnBytesNew buffer and logged together with
                // the request bytes.
                ZoneController.SendReceive.ReturnBytesNew =
                    ZoneController.SendReceive.QueryDevice(initAddrDown);

                MainWindow.logFile.AddToXML(MainWindow.MyZoneController.Whois.m_ModelNumber, "InitializeAddressingDownstream", initAddrDown, ZoneController.SendReceive.ReturnBytesNew, DateTime.Now.ToString());
                // A timeout on this first command only shows an error toast; it doesn't set
                // addressingTimedOut, and the sequence carries on.
                if (ZoneController.SendReceive.ReadTimeOut == true)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Unable to send addressing command");
                }
                await Task.Delay(0);

                MainWindow.controllerInfo.GetConfigInfo();

                // RemoteAddress starts at the local address so the walk below steps outward from
                // this controller.
                MainWindow.RemoteAddress = MainWindow.LocalAddress;
                await Task.Delay(0);
                MainWindow.controllerInfo.GetDeviceStatus();

                if (MainWindow.MyZoneController.DeviceStatus.DirectionState == 0)
                {
                    isRunningReverse = false;               //if infinity is running forward, set a falg
                }
                else
                {
                    isRunningReverse = true;                //if infinity is running backward, set a flag
                }

                // The chain end in the direction of travel is the discharge zone when running
                // forward (DirectionState 0) and the infeed zone when running reverse; if this
                // controller is that end, no walk is needed.
                if ((MainWindow.MyZoneController.DeviceStatus.ZoneIsDischarge != 0 && isRunningReverse == false)
                    || (MainWindow.MyZoneController.DeviceStatus.ZoneIsInfeed != 0 && isRunningReverse == true))
                {
                    ZoneController.Addressing.StartingAddress = 2049;
                    //start using a low number during the downstream address so that no controllers use that number in case this controller is the discharge or infeed zone
                    //set the upstream to 1 for now to avoid upstream addressing
                }
                else
                {
                    //if we aren't on the end of a chain we can get the address of the first zone.
                    bool remoteTimedOut = false;
                    // Remote mode is on only during the walk and is switched off again after this
                    // branch, before the local config read.
                    ZoneController.RemoteMode = true;
                    do
                    {
                        // Each pass steps one address lower and re-reads the direction, because
                        // the exit test uses the DirectionState of the controller just read, not
                        // the local one.
                        MainWindow.RemoteAddress--;
                        Thread.Sleep(0);
                        MainWindow.controllerInfo.GetDeviceStatus();

                        /*
                         We ran into a bug with Gen3 due to various reasons. We would send a message to a empty controller and wait for the timeout.
                         We are introducing a flag that can cause such controllers to be skipped. 
                         */
                        if (ZoneController.SendReceive.RemoteTimeOut)
                        {
                            // A timeout ends the walk without computing a starting address, so
                            // StartingAddress keeps the 2548 set above for the second downstream
                            // command.
                            addressingTimedOut = true;
                            remoteTimedOut = true;
                            break;
                        }

                        if (MainWindow.MyZoneController.DeviceStatus.DirectionState == 0)
                        {
                            isRunningReverse = false;
                        }
                        else
                        {
                            isRunningReverse = true;
                        }
                    } while (!(MainWindow.MyZoneController.DeviceStatus.ZoneIsDischarge != 0 && isRunningReverse == false)
                        && !(MainWindow.MyZoneController.DeviceStatus.ZoneIsInfeed != 0 && isRunningReverse == true));

                    if (remoteTimedOut == false)
                    {
                        //set the starting address for addressing downstream.  [localAddress - remoteAddress + 1] gives the number of zones between here and the discharge or infeed zone
                        //setting the starting address to [2048 + numZones] means that the first zone downstream from the discharge or infeed zone will be 1, leaving controllers below starting at 2 in OpenSpace mode
                        ZoneController.Addressing.StartingAddress =
                               MainWindow.LocalAddress - MainWindow.RemoteAddress + 1 + 2048;
                        await Task.Delay(0);
                    }
                }

                // Remote mode is off for the config read and both addressing commands that follow.
                ZoneController.RemoteMode = false;
                await Task.Delay(0);
                MainWindow.controllerInfo.GetConfigInfo();
                await Task.Delay(0);

                //do the downstream addressing
                initAddrDown = ZoneController.Addressing.InitializeAddressingDownstream;
                ZoneController.SendReceive.ReturnBytesNew = ZoneController.SendReceive.QueryDevice(initAddrDown);

                MainWindow.logFile.AddToXML(MainWindow.MyZoneController.Whois.m_ModelNumber, "InitializeAddressingDownstream", initAddrDown, ZoneController.SendReceive.ReturnBytesNew, DateTime.Now.ToString());
                // From here on a timeout only sets addressingTimedOut; the upstream command and
                // the mapping still run.
                if (ZoneController.SendReceive.ReadTimeOut == true)
                {
                    addressingTimedOut = true;
                }

                //do the upstream addressing
                MainWindow.RemoteAddress = MainWindow.LocalAddress;
                // RemoteAddress is restored to the local address because the walk may have moved
                // it.
                await Task.Delay(0);

                byte[] initAddrUp = ZoneController.Addressing.InitializeAddressingUpstream;
                ZoneController.SendReceive.ReturnBytesNew = ZoneController.SendReceive.QueryDevice(initAddrUp);
                MainWindow.logFile.AddToXML(MainWindow.MyZoneController.Whois.m_ModelNumber, "InitializeAddressingUpstream", initAddrUp, ZoneController.SendReceive.ReturnBytesNew, DateTime.Now.ToString());
                if (ZoneController.SendReceive.ReadTimeOut == true)
                {
                    addressingTimedOut = true;
                }
                await Task.Delay(0);

                // Config is re-read after both commands, then the chain is mapped with the new
                // addresses; the list MapControllerChain returns is not used here.
                MainWindow.controllerInfo.GetConfigInfo();
                await MapControllerChain();

                // The arrow cursor is restored only when the whole sequence completes; the catch
                // path only logs.
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "InitializeAddressing - G3EnhancedFeatures", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Returns MainWindow.addControllers, the shared list rebuilt by the last
        /// AddControllerToMenu call, even after a logged exception; if nothing was added in this
        /// run it still holds its previous contents.
        /// </summary>
        public async Task<List<MapControllerChainHelper>> MapControllerChain()
        {
            try
            {
                String MapString = null;
                int localZoneIsDischarge = 0;
                int localZoneIsInfeed = 0;
                int isRunningReverse = 0;

                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;
                MainWindow.RemoteAddress = MainWindow.LocalAddress;

                // Clears and re-enables menu items 1 to 800 except this controller's own, whose
                // index is LocalAddress - 2048 (e.g. 2053 gives 5); index 0 is not cleared here
                // but is still scanned by AddControllerToMenu.
                for (int i = 1; i <= 800; i++)
                {
                    if (i != MainWindow.LocalAddress - 2048)
                    {
                        MainWindow.AddressMenuItem[i].Text = "";
                        MainWindow.AddressMenuItem[i].Enabled = true;
                    }
                }

                // This local status read decides which of the two walks below run.
                MainWindow.controllerInfo.GetDeviceStatus();
                localZoneIsDischarge = MainWindow.MyZoneController.DeviceStatus.ZoneIsDischarge;
                localZoneIsInfeed = MainWindow.MyZoneController.DeviceStatus.ZoneIsInfeed;
                isRunningReverse = MainWindow.MyZoneController.DeviceStatus.DirectionState;

                // The local flags are tested for exactly 1, while the walks accept any non-zero
                // value.
                if (localZoneIsInfeed == 1)
                {
                    MainWindow.infeedZoneAddress = MainWindow.LocalAddress - 2048;
                }
                if (localZoneIsDischarge == 1)
                {
                    MainWindow.dischargeZoneAddress = MainWindow.LocalAddress - 2048;
                }

                ZoneController.RemoteMode = true;

                // The walk toward lower addresses runs unless this controller already ends the
                // chain on that side: discharge when running forward, infeed when running reverse.
                if ((isRunningReverse == 0 && localZoneIsDischarge == 0) || (isRunningReverse != 0 && localZoneIsInfeed == 0))
                {
                    DeviceStatus ds;
                    do
                    {
                        // MapString is cleared on each pass so its suffixes describe only the
                        // controller just read.
                        MapString = "";

                        MainWindow.RemoteAddress--;
                        await Task.Delay(0);
                        MainWindow.controllerInfo.GetDeviceStatus();

                        /*
                         We ran into a bug with Gen3 due to various reasons. We would send a message to a empty controller and wait for the timeout.
                         We are introducing a flag that can cause such controllers to be skipped. 
                         */
                        if (ZoneController.SendReceive.RemoteTimeOut)
                        {
                            // On a timeout this walk stops without adding the unreachable address
                            // to the menu, and control moves on to the walk toward higher
                            // addresses.
                            mappingTimedOut = true;
                            break;
                        }

                        ds = MainWindow.MyZoneController.DeviceStatus;
                        // Suffixes are built in the fixed order Infeed, Dir Input, Slug Input,
                        // Discharge, then Tracking; infeed and discharge positions are stored as
                        // menu indices, RemoteAddress - 2048.
                        if (ds.ZoneIsInfeed != 0)
                        {
                            MapString = MapString + " (Infeed)";
                            MainWindow.infeedZoneAddress = (MainWindow.RemoteAddress - 2048);
                        }
                        if (ds.DirectionNode != 0)
                        {
                            MapString = MapString + " (Dir Input)";
                        }
                        if (ds.SlugNode != 0)
                        {
                            MapString = MapString + " (Slug Input)";
                        }
                        if (ds.ZoneIsDischarge != 0)
                        {
                            MapString = MapString + " (Discharge)";
                            MainWindow.dischargeZoneAddress = (MainWindow.RemoteAddress - 2048);
                        }

                        // StandardEnhanced 0 marks a standard controller, which
                        // AddControllerToMenu disables; any other value triggers a WhoIs read so
                        // the tracking flag can be checked.
                        if (ds.StandardEnhanced == 0)
                        {
                            AddControllerToMenu("Standard", MapString);
                        }
                        else
                        {
                            GetWhoIsForMapping();

                            if (MainWindow.MyZoneController.Whois.IsTracking)
                            {
                                MapString = MapString + " (Tracking)";
                            }

                            AddControllerToMenu("Enhanced", MapString);
                        }

                        // Running forward, the walk ends at the discharge zone through this break;
                        // running reverse, the while test ends it at the infeed zone, since it is
                        // false only when DirectionState and ZoneIsInfeed are both non-zero.
                        if (ds.DirectionState == 0 && ds.ZoneIsDischarge != 0)
                            break;
                    }
                    while ((ds.DirectionState == 0 || ds.ZoneIsInfeed == 0));
                }

                // The second walk starts again from this controller and steps toward higher
                // addresses.
                MainWindow.RemoteAddress = MainWindow.LocalAddress;

                // It runs unless this controller ends the chain on that side: infeed when running
                // forward, discharge when running reverse.
                if ((isRunningReverse == 0 && localZoneIsInfeed == 0) || (isRunningReverse != 0 && localZoneIsDischarge == 0))
                {
                    DeviceStatus ds;
                    do
                    {
                        MapString = "";

                        // The loop ends after adding the infeed zone of a forward-running
                        // controller or the discharge zone of a reverse-running one, judged by
                        // each remote controller's own DirectionState.
                        MainWindow.RemoteAddress++;
                        await Task.Delay(0);
                        MainWindow.controllerInfo.GetDeviceStatus();

                        /*
                        We ran into a bug with Gen3 due to various reasons. We would send a message to a empty controller and wait for the timeout.
                        We are introducing a flag that can cause such controllers to be skipped. 
                        */
                        if (ZoneController.SendReceive.RemoteTimeOut)
                        {
                            mappingTimedOut = true;
                            break;
                        }

                        ds = MainWindow.MyZoneController.DeviceStatus;
                        if (ds.ZoneIsInfeed != 0)
                        {
                            MapString = MapString + " (Infeed)";
                            MainWindow.infeedZoneAddress = (MainWindow.RemoteAddress - 2048);
                        }
                        if (ds.DirectionNode != 0)
                        {
                            MapString = MapString + " (Dir Input)";
                        }
                        if (ds.SlugNode != 0)
                        {
                            MapString = MapString + " (Slug Input)";
                        }
                        if (ds.ZoneIsDischarge != 0)
                        {
                            MapString = MapString + " (Discharge)";
                            MainWindow.dischargeZoneAddress = (MainWindow.RemoteAddress - 2048);
                        }

                        if (ds.StandardEnhanced == 0)
                        {
                            AddControllerToMenu("Standard", MapString);
                        }
                        else
                        {
                            GetWhoIsForMapping();

                            if (MainWindow.MyZoneController.Whois.IsTracking)
                            {
                                MapString = MapString + " (Tracking)";
                            }

                            AddControllerToMenu("Enhanced", MapString);
                        }
                    }
                    while (!(ds.DirectionState == 0 && ds.ZoneIsInfeed != 0) && !(ds.DirectionState != 0 && ds.ZoneIsDischarge != 0));
                    await Task.Delay(0);
                }
                else
                {
                    await Task.Delay(0);
                }

                // Once both walks finish, remote mode is switched off, the local item is checked
                // and RemoteAddress is left at 0 rather than the local address.
                ZoneController.RemoteMode = false;
                MainWindow.AddressMenuItem[MainWindow.LocalAddress - 2048].Checked = true;

                MainWindow.RemoteAddress = 0;
                await Task.Delay(0);
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MapControllerChain - G3EnhancedFeatures", " ", ex.Message, DateTime.Now.ToString());
            }

            return MainWindow.addControllers;
        }

        /// <summary>
        /// Connects to the controller at MainWindow.RemoteAddress, adds it to the menu and loads
        /// its parameters into EditController.
        /// </summary>
        public void ConnectToAddress()
        {
            try
            {
                String MapString = "";

                // For a remote target the local config is read first with remote mode off, then
                // remote mode is switched on for the status read; for the local address everything
                // stays local.
                if (MainWindow.RemoteAddress != MainWindow.LocalAddress)
                {
                    ZoneController.RemoteMode = false;
                    MainWindow.controllerInfo.GetConfigInfo();
                    ZoneController.RemoteMode = true;
                }
                else
                {
                    ZoneController.RemoteMode = false;
                }

                MainWindow.controllerInfo.GetDeviceStatus();

                // We ran into a bug with Gen3 due to various reasons. If the zone controller you're connecting to doesn't return successful we need to reset the connection.
                if (ZoneController.SendReceive.ReturnBytesNew[1] == MainWindow.REMOTETIMEERROR)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowError("Couldn't reach zone controller.");
                    MainWindow.controllerInfo.ResetToLocal();
                    return;
                }

                DeviceStatus ds = MainWindow.MyZoneController.DeviceStatus;

                // Only direction and slug inputs are labelled here; unlike the mapping walks, no
                // infeed or discharge suffix is added.
                if (ds.DirectionNode != 0)
                {
                    MapString = " (Dir Input)";
                }

                if (ds.SlugNode != 0)
                {
                    MapString = MapString + " (Slug Input)";
                }

                if (ds.StandardEnhanced == 0)
                {
                    Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
                    var dialogResult = WindowDialogBox.ShowDialogBox("The zone controller you are trying to access remotely is not an enhanced controller, " +
                        "so you cannot view or alter any settings. " + Environment.NewLine +
                            "Would you like to view the current status of the zone controller?");

                    // Either answer adds a disabled standard entry; "yes" shows the status monitor
                    // modally, resets to local and falls through to the reads below, while "no"
                    // switches remote mode off, sets isStandard and returns.
                    if (dialogResult == true)
                    {
                        AddControllerToMenu("Standard", MapString);
                        ZoneStatusMonitor zsm = new ZoneStatusMonitor();
                        zsm.ShowDialog();
                        MainWindow.controllerInfo.ResetToLocal();
                    }
                    else
                    {
                        AddControllerToMenu("Standard", MapString);

                        ZoneController.RemoteMode = false;
                        MainWindow.isStandard = true;
                        return;
                    }
                }
                else
                {
                    // The enhanced path reads WhoIs, parameters and config, and the shared tail
                    // below then reads parameters and config again.
                    AddControllerToMenu("Enhanced", MapString);
                    MainWindow.controllerInfo.GetWhoIsInfo();
                    MainWindow.controllerInfo.GetParameterInfo();
                    MainWindow.controllerInfo.GetConfigInfo();
                    MainWindow.IsEnhanced = true;
                }

                MainWindow.controllerInfo.GetParameterInfo();
                Thread.Sleep(0);
                MainWindow.controllerInfo.GetConfigInfo();
                // EditController is refreshed from MyZoneController through
                // copyInfo.CopyParameters only after the last reads.
                MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConnectToAddress - G3EnhancedFeatures", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Labels the menu item for the current RemoteAddress, then rebuilds
        /// MainWindow.addControllers from every menu item that has text.
        /// </summary>
        private void AddControllerToMenu(String ControllerType, String MapString)
        {
            try
            {
                // The menu index is the address minus 2048; for example RemoteAddress 2050 gives
                // item 2, labelled "2" followed by MapString.
                int dispAdr = MainWindow.RemoteAddress - 2048;
                String disp_str = Convert.ToString(dispAdr);

                // For the local controller MapString is replaced by "(Local)", which drops any
                // suffixes passed in.
                if (MainWindow.RemoteAddress == MainWindow.LocalAddress)
                {
                    MapString = "(Local)";
                }

                MainWindow.AddressMenuItem[dispAdr].Text = disp_str + MapString;

                if (ControllerType == "Standard")
                {
                    MainWindow.AddressMenuItem[dispAdr].Enabled = false;
                }
                // The list is cleared and refilled from the whole menu on each call, so each
                // labelled item appears once, in index order 0 to 800.
                MainWindow.addControllers.Clear();

                for (int i = 0; i <= 800; i++)
                {
                    if (!(String.IsNullOrEmpty(MainWindow.AddressMenuItem[i].Text)))
                    {
                        // Convert.ToInt32 turns a null Tag into 0.
                        var eachMenuItem = new MapControllerChainHelper
                        {
                            Text = MainWindow.AddressMenuItem[i].Text,
                            IsChecked = MainWindow.AddressMenuItem[i].Checked,
                            IsEnabled = MainWindow.AddressMenuItem[i].Enabled,
                            Tag = Convert.ToInt32(MainWindow.AddressMenuItem[i].Tag),
                        };

                        // The local entry's discharge and infeed suffixes are added to the list
                        // item only, not to the menu text, so repeated rebuilds don't stack them;
                        // the match uses the zone addresses stored during mapping.
                        if (eachMenuItem.Text.Contains("Local"))
                        {
                            //this should account for if the physically local controller has been placed on another controller without power cycling
                            if ((MainWindow.LocalAddress - 2048) == MainWindow.dischargeZoneAddress)
                                eachMenuItem.Text = eachMenuItem.Text + " (Discharge)";
                            if ((MainWindow.LocalAddress - 2048) == MainWindow.infeedZoneAddress)
                                eachMenuItem.Text = eachMenuItem.Text + " (Infeed)";
                        }

                        MainWindow.addControllers.Add(eachMenuItem);
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AddControllerToMenu - G3EnhancedFeatures", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Applies I/O point and polarity settings to the connected controller or to the offline
        /// model. It returns true unless an exception reaches this method; the copy helpers log
        /// their own exceptions and the write calls' results are not checked.
        /// </summary>
        public bool WriteIOPConfiguration(Configuration IOPConfigInfo)
        {
            bool retval = false;

            try
            {
                //write the opposite controller information
                if (ZoneController.ControllerConnected == true)
                {
                    // The Write… calls take no arguments, so EditController must hold the new
                    // values before they run; config is re-read afterwards.
                    CopyIOPToController(IOPConfigInfo, ref MainWindow.EditController);
                    CopyPolarityToController(IOPConfigInfo, ref MainWindow.EditController);
                    MainWindow.writeToController.WriteIOPInfo();
                    MainWindow.writeToController.WriteAuxOutPolarityInfo();
                    MainWindow.writeToController.WriteTransOutPolarityInfo();
                    MainWindow.writeToController.WriteBlockedStoppedPolarityInfo();
                    MainWindow.writeToController.WriteLogicOutPolarityInfo();
                    MainWindow.writeToController.WriteZoneStopPolarityInfo();
                    MainWindow.controllerInfo.GetConfigInfo();
                    retval = true;
                }
                else
                {
                    // Offline, the values go into OfflineController, while MyZoneController is
                    // refreshed from EditController, not from OfflineController.
                    CopyIOPToController(IOPConfigInfo, ref MainWindow.OfflineController);
                    CopyPolarityToController(IOPConfigInfo, ref MainWindow.OfflineController);
                    MainWindow.MyZoneController = MainWindow.copyInfo.CopyParameters(MainWindow.EditController, MainWindow.MyZoneController);
                    retval = true;
                }

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteIOPConfiguration - G3EnhancedFeatures", " ", ex.Message, DateTime.Now.ToString());
                retval = false;
            }

            return retval;
        }

        /// <summary>
        /// ref lets callers pass the MainWindow controller fields directly; the values are assigned
        /// into controller.Configuration.
        /// </summary>
        private void CopyPolarityToController(Configuration IOPConfigInfo, ref ZoneController controller)
        {
            try
            {
                controller.Configuration.AuxOutPolarity = IOPConfigInfo.AuxOutPolarity;
                controller.Configuration.TransOutPolarity = IOPConfigInfo.TransOutPolarity;
                controller.Configuration.BlockedStoppedPolarity = IOPConfigInfo.BlockedStoppedPolarity;
                controller.Configuration.LogicOutPolarity = IOPConfigInfo.LogicOutPolarity;
                controller.Configuration.ZoneStopPolarity = IOPConfigInfo.ZoneStopPolarity;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CopyPolarityToEditController - G3EnhancedFeatures", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void CopyIOPToController(Configuration IOPConfigInfo, ref ZoneController controller)
        {
            try
            {
                // Copies exactly eight entries, indices 0 to 7; if either IOP array is shorter,
                // the exception is logged and the entries already copied stay changed.
                for (int i = 0; i <= 7; i++)
                {
                    controller.Configuration.IOP[i] = IOPConfigInfo.IOP[i];
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CopyIOPToEditController - G3EnhancedFeatures", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void GetWhoIsForMapping()
        {
            try
            {
                // Reads WhoIs for the current remote address into the shared
                // MyZoneController.Whois, which the mapping loop checks right afterwards for
                // IsTracking.
                MainWindow.MyZoneController.Whois.GetWhoIsInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetWhoIsForMapping - G3EnhancedFeatures", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
