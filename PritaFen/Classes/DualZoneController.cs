using System;
using System.ComponentModel;
using System.Linq;
using System.Text;

namespace PritaFen.Classes
{
    public partial class DualZoneController
    {
        /// <summary>
        /// Live set of module objects; CompareParameterObjects checks Module_Parameter_Object
        /// against Offline_Module_Parameter_Object field by field.
        /// </summary>
        public EZPlus_Parameter_Object Module_Parameter_Object;
        public EZPlus_Configuration_Object Module_Configuration_Object;
        public EZPLus_Logic_Block_Object Module_Logic_Block_Object;

        /// <summary>
        /// Unlike the other three sets, the Temp_ set has no logic block object.
        /// </summary>
        public EZPlus_Parameter_Object Temp_Module_Parameter_Object;
        public EZPlus_Configuration_Object Temp_Module_Configuration_Object;

        public EZPlus_Parameter_Object Offline_Module_Parameter_Object;
        public EZPlus_Configuration_Object Offline_Module_Configuration_Object;
        public EZPLus_Logic_Block_Object Offline_Module_Logic_Block_Object;

        public EZPlus_Parameter_Object Loaded_Module_Parameter_Object;
        public EZPlus_Configuration_Object Loaded_Module_Configuration_Object;
        public EZPLus_Logic_Block_Object Loaded_Module_Logic_Block_Object;


        #region Global Module Constants

        /// <summary>
        /// Byte offsets into a frame buffer: message ID, parameter, length, then payload start.
        /// Replies in ChRp.RxMsg use the same layout, which is why RxMsg[0] is checked against MID
        /// values and UpdateWhoIsDZC starts reading at offset 3.
        /// </summary>
        private const byte MID = 0;
        private const byte PARM = 1;
        private const byte LEN = 2;
        private const byte PAYLD = 3;

        #endregion

        #region Query Message Header Definitions

        /// <summary>
        /// Local query IDs for the connected unit; each remote counterpart below is the same value
        /// plus 0x20, e.g. who-is 0x10 and 0x30, link status 0x12 and 0x32.
        /// </summary>
        public const byte MID_QUERY_WHO_IS = 0x10;
        public const byte MID_QUERY_DEVICE_STATUS = 0x11;
        public const byte MID_QUERY_LINK_STATUS = 0x12;
        public const byte MID_QUERY_BIST_DATA = 0x13;
        public const byte MID_QUERY_NODE_PERFORMANCE = 0x14;
        public const byte MID_QUERY_NODE_DIAGNOSTIC = 0x15;
        public const byte MID_QUERY_NODE_HISTORICAL = 0x16;
        public const byte MID_QUERY_NODE_DATA = 0x17;
        public const byte MID_QUERY_EXT_LINK_STATUS = 0x18;
        public const byte MID_QUERY_SYSTEM_MAP = 0x19;
        public const byte MID_QUERY_VALIDATION_KEY = 0x1A;
        public const byte MID_QUERY_BOOTLOAD_KEY = 0x99;

        public const byte PARM_APPLICATION_KEY = 0x17;
        public const byte PARM_MANUFACTURING_KEY = 0x3A;
        public const byte PARM_BOOTLOADER_KEY = 0x3A;

        #endregion

        #region ACE Definitions

        /// <summary>
        /// ACE read and write IDs; the PARM values that follow choose which block is transferred,
        /// and Write_Parameter_Object_To_Module always uses PARM_ACE_PARAMETER.
        /// </summary>
        public const byte MID_QUERY_READ_ACE = 0x20;
        public const byte MID_QUERY_WRITE_ACE = 0x21;

        public const byte PARM_ACE_PARAMETER = 1;
        public const byte PARM_ACE_LOGIC_BLOCK = 2;
        public const byte PARM_ACE_CONFIGURATION = 3;
        public const byte PARM_ACE_BLDC_PROFILE = 4;

        #endregion

        #region Message Data Parameter Definitions

        /// <summary>
        /// PARM codes for MID_EXECUTE_COMMAND; the numbering jumps from 8 to 13.
        /// </summary>
        private const byte MID_EXECUTE_COMMAND = 0x22;

        private const byte PARM_EXECUTE_SET_CONVEYOR_DEFAULT = 1;
        private const byte PARM_EXECUTE_CLONE_PARAMETER_UPSTREAM = 2;
        private const byte PARM_EXECUTE_CLONE_PARAMTER_DOWNSTREAM = 3;
        private const byte PARM_EXECUTE_CLONE_LOGIC_BLOCK_UPSTREAM = 4;
        private const byte PARM_EXECUTE_CLONE_LOGIC_BLOCK_DOWNSTREAM = 5;
        private const byte PARM_EXECUTE_CLONE_BLDC_PROFILE_UPSTREAM = 6;
        private const byte PARM_EXECUTE_CLONE_BLDC_PROFILE_DOWNSTREAM = 7;
        private const byte PARM_EXECUTE_CLEAR_LOCAL_MAP = 8;
        private const byte PARM_EXECUTE_SYSTEM_BACKUP = 13;
        private const byte PARM_EXECUTE_SYSTEM_RESTORE = 14;
        private const byte PARM_EXECUTE_INDIVIDUAL_BACKUP = 15;
        private const byte PARM_EXECUTE_INDIVIDUAL_RESTORE = 16;

        #endregion

        #region Query Remote Message Header Definitions

        private const byte MID_REMOTE_QUERY_WHO_IS = 0x30;
        private const byte MID_REMOTE_QUERY_DEVICE_STATUS = 0x31;
        private const byte MID_REMOTE_QUERY_LINK_STATUS = 0x32;
        private const byte MID_REMOTE_QUERY_BIST_DATA = 0x33;
        private const byte MID_REMOTE_QUERY_NODE_PERFORMANCE = 0x34;
        private const byte MID_REMOTE_QUERY_NODE_DIAGNOSTIC = 0x35;
        private const byte MID_REMOTE_QUERY_NODE_HISTORICAL = 0x36;
        private const byte MID_REMOTE_QUERY_NODE_DATA = 0x37;
        private const byte MID_REMOTE_QUERY_NODE_STATUS = 0x38;
        private const byte MID_REMOTE_QUERY_SYSTEM_MAP = 0x39;

        #endregion

        #region Remote ACE Definitions

        /// <summary>
        /// Remote forms of the ACE and execute IDs, again 0x20 above the local ones.
        /// </summary>
        private const byte MID_REMOTE_QUERY_READ_ACE = 0x40;
        private const byte MID_REMOTE_QUERY_WRITE_ACE = 0x41;
        private const byte MID_REMOTE_EXECUTE_COMMAND = 0x42;

        #endregion

        /// <summary>
        /// Nine strings in UpdateWhoIsDZC's order. GetDZCWhoIs sets this field only when a reply
        /// echoes a who-is ID and its PARM byte is zero; a parse failure sets it to null, and any
        /// other reply leaves the previous value.
        /// </summary>
        public string[] whoIsData;

        #region Methods

        /// <summary>
        /// Returns true only when the unlock succeeds, the who-is send succeeds and, if
        /// queryLinkStatus is set, the follow-up link query succeeds too. zoneAddress may carry a
        /// 128 offset, which sequentialID never does; sequentialID is compared with zoneAddress to
        /// decide whether the target is the connected unit.
        /// </summary>
        public bool GetDZCWhoIs(ChRp channel, int zoneAddress, int sequentialID, bool queryLinkStatus = true)
        {
            bool retVal = false;
            int selectedDzcId = 0x00;

            try
            {
                byte[] buff = new byte[257];

                // On a serial adapter a closed port is opened here. On USB the open flag is never
                // consulted, because the next test lets USB through on its own.
                if (channel.isOpen == false && ZoneController.SendReceive.AdapterIsUSB == false)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }

                if ((channel.isOpen == true && ZoneController.SendReceive.AdapterIsUSB == false) || ZoneController.SendReceive.AdapterIsUSB == true)
                {
                    // Nothing is sent unless SendOpUnlock succeeds; if it fails, retVal stays
                    // false.
                    if ((SendOpUnlock(channel) == true))
                    {
                        // && binds tighter than ||, so the test is remote when at least one DZC
                        // exists and the address is neither sequentialID nor sequentialID + 128.
                        // With sequentialID 2, address 131 goes remote and address 130 stays
                        // local. Address exactly 128 fails both halves and so is always sent as a
                        // local query.
                        if (MainWindow.systemMap.CountOfDZCDevices != 0 && (zoneAddress != sequentialID && zoneAddress < 128 || zoneAddress != sequentialID + 128 && zoneAddress > 128))
                        {
                            buff[MID] = MID_REMOTE_QUERY_WHO_IS;

                            // Strips the 128 offset so PARM carries the bare DZC number; 131
                            // becomes 3.
                            if (zoneAddress > 128)
                            {
                                selectedDzcId = zoneAddress - 128;
                            }
                            else
                            {
                                selectedDzcId = zoneAddress;
                            }

                            buff[PARM] = (byte)selectedDzcId;
                        }
                        else
                        {
                            // A local query addresses the connected unit itself, so PARM is zero.
                            buff[MID] = MID_QUERY_WHO_IS;
                            buff[PARM] = 0x00;
                        }

                        buff[LEN] = 0;

                        // The second argument, 3, is the header length; LEN is 0 because who-is
                        // carries no payload.
                        if (ZoneController.SendReceive.AdapterIsUSB == false)
                        {
                            retVal = channel.SendGetChRpMessage(ref buff, 3);
                        }
                        else
                        {
                            retVal = channel.WriteChRp(ref buff, 3);
                        }

                        if (retVal == true)
                        {
                            // Add Who is message to log file //
                            MainWindow.logFile.AddToXML(MainWindow.modelNum, "WhoIs", new byte[] { buff[MID], buff[PARM], buff[LEN] }, ChRp.RxMsg, DateTime.Now.ToString());

                            // The reply is parsed only when it echoes a local or remote who-is ID
                            // and its PARM byte is zero. Otherwise whoIsData keeps its earlier
                            // contents, yet retVal still reports success.
                            if (ChRp.RxMsg[0] == 0x10 || ChRp.RxMsg[0] == 0x30)
                            {
                                if (ChRp.RxMsg[1] == 0x00)
                                {
                                    whoIsData = UpdateWhoIsDZC();
                                }
                            }

                            // retVal is replaced by the link query's result, so a successful
                            // who-is can still return false. QueryLinkStatus recomputes the DZC id
                            // from zoneAddress, so the value passed for selectedDzcId has no
                            // effect there.
                            if (queryLinkStatus)
                            {
                                retVal = QueryLinkStatus(channel, zoneAddress, sequentialID, selectedDzcId);
                            }
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // The exception is logged and retVal is returned as it stood when the throw
                // happened.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetDZCWhoIs - DualZoneController", " ", e.Message, DateTime.Now.ToString());
            }

            return retVal;
        }

        /// <summary>
        /// Makes the same local or remote choice as GetDZCWhoIs, but opens no port and sends no
        /// unlock itself. In the remote branch the selectedDZCId argument is overwritten from
        /// zoneAddress; in the local branch it is not read. On success the reply is decoded by
        /// UpdateSystemMapReadyFlag; the exchange is logged whether it succeeded or not.
        /// </summary>
        public bool QueryLinkStatus(ChRp channel, int zoneAddress, int sequentialID, int selectedDZCId)
        {
            bool retVal = false;

            try
            {
                byte[] buff = new byte[257];

                if (MainWindow.systemMap.CountOfDZCDevices != 0 && (zoneAddress != sequentialID && zoneAddress < 128 || zoneAddress != sequentialID + 128 && zoneAddress > 128))
                {
                    buff[MID] = MID_REMOTE_QUERY_LINK_STATUS;

                    if (zoneAddress > 128)
                    {
                        selectedDZCId = zoneAddress - 128;
                    }
                    else
                    {
                        selectedDZCId = zoneAddress;
                    }

                    buff[PARM] = (byte)selectedDZCId;
                }
                else
                {
                    buff[MID] = MID_QUERY_LINK_STATUS;
                    buff[PARM] = 0x00;
                }

                buff[LEN] = 0;

                if (ZoneController.SendReceive.AdapterIsUSB == false)
                {
                    retVal = channel.SendGetChRpMessage(ref buff, 3);
                }
                else
                {
                    retVal = channel.WriteChRp(ref buff, 3);
                }

                if (retVal == true)
                {
                    // Update Instance//
                    UpdateSystemMapReadyFlag();
                }
                else
                {
                    // A failed send clears only the ready flag; isBaseController and
                    // ConnectedDZCNodeAddress keep their previous values.
                    MainWindow.isSystemMapReady = false;
                }

                // Finally, add link status message to log file//
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "QueryLinkStatus", new byte[] { buff[MID], buff[PARM], buff[LEN] }, ChRp.RxMsg, DateTime.Now.ToString());
            }
            catch (Exception e)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryLinkStatus - DualZoneController", " ", e.Message, DateTime.Now.ToString());
            }

            return retVal;
        }

        /// <summary>
        /// Decodes the link-status reply still held in ChRp.RxMsg, so it is only meaningful right
        /// after a successful link query. It writes three MainWindow fields and returns nothing.
        /// </summary>
        private void UpdateSystemMapReadyFlag()
        {
            // Byte 12 of a link-status reply is the node address. BuildDZCNodeMap and QuerySWDNode
            // store the same byte as an entry's SWDNode.
            MainWindow.ConnectedDZCNodeAddress = ChRp.RxMsg[12];

            // The map is ready when the connected DZC reports it, or when there are no DZC devices //
            if ((((ChRp.RxMsg[17] & 0x80) >> 7) == 1) && (MainWindow.systemMap.CountOfDZCDevices != 0))
            {
                // Example: RxMsg[17] = 0x85 has bit 7 set, so with at least one DZC the map counts
                // as ready; 0x05 would leave it not ready.
                MainWindow.isSystemMapReady = true;
            }
            else if (MainWindow.systemMap.CountOfDZCDevices == 0)
            {
                // With no DZC devices, bit 7 of byte 17 is never consulted.
                MainWindow.isSystemMapReady = true;
            }
            else
            {
                MainWindow.isSystemMapReady = false;
            }

            // Check if connected to base controller, it device Rev
            if (((ChRp.RxMsg[18] & 0xC0) >> 6 == 0x02) || ((ChRp.RxMsg[18] & 0xC0) >> 6 == 0x03))
            {
                // The top two bits of RxMsg[18] equal 2 or 3 exactly when bit 7 is set. So 0x80
                // (2) and 0xC1 (3) both give true, while 0x40 (1) gives false.
                MainWindow.isBaseController = true;
            }
            else
            {
                MainWindow.isBaseController = false;
            }
        }


        /// <summary>
        /// Sends a remote link query for every entry of MainWindow.completeSysMap, including the
        /// connected unit, and records each reply's node byte. Returns true only if every send
        /// succeeded, so an empty list returns true. An exception returns false, and entries
        /// updated before it keep their new SWDNode.
        /// </summary>
        public bool BuildDZCNodeMap(ChRp channel)
        {
            bool retVal;
            bool result = true;

            try
            {
                for (int i = 0; i < (MainWindow.completeSysMap.Count); i++)
                {
                    byte[] buff = new byte[257];

                    buff[MID] = MID_REMOTE_QUERY_LINK_STATUS;
                    // The DZC number is cast to byte, so only its low 8 bits reach PARM.
                    buff[PARM] = (byte)(MainWindow.completeSysMap[i].DZCNumber);
                    buff[LEN] = 0;

                    if (ZoneController.SendReceive.AdapterIsUSB == false)
                    {
                        retVal = channel.SendGetChRpMessage(ref buff, 3);
                    }
                    else
                    {
                        retVal = channel.WriteChRp(ref buff, 3);
                    }

                    // Every send is followed by a 50 ms pause, whether it succeeded or not, and
                    // RxMsg is read only after it.
                    System.Threading.Thread.Sleep(50);

                    if (retVal == true)
                    {
                        // Update the SWD Node to complete list//
                        MainWindow.completeSysMap[i].SWDNode = ChRp.RxMsg[12];
                    }
                    else
                    {
                        // A failed entry keeps its old SWDNode, and the loop carries on with the
                        // remaining entries.
                        result = false;
                    }
                }

                return result;

            }
            catch (Exception e)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "BuildDZCNodeMap - DualZoneController", " ", e.Message, DateTime.Now.ToString());

                return false;
            }
        }


        /// <summary>
        /// Performs a single-entry version of BuildDZCNodeMap for a background worker: it reports
        /// progress, sends one remote link query, and on success stores reply byte 12 as that
        /// entry's SWDNode. There is no 50 ms pause here.
        /// </summary>
        public bool QuerySWDNode(ChRp channel, int index, ref BackgroundWorker worker)
        {
            bool retVal;
            byte[] buff = new byte[257];

            try
            {
                // Integer percentage from the DZC number: DZCNumber 3 of 8 devices gives 300 / 8 =
                // 37. Progress is reported before the send. A device count of zero throws
                // DivideByZeroException, and a worker without WorkerReportsProgress throws
                // InvalidOperationException; both are caught below and return false.
                int progress = (MainWindow.completeSysMap[index].DZCNumber) * 100 / MainWindow.systemMap.CountOfDZCDevices;
                worker.ReportProgress(progress);

                buff[MID] = MID_REMOTE_QUERY_LINK_STATUS;
                buff[PARM] = (byte)(MainWindow.completeSysMap[index].DZCNumber);
                buff[LEN] = 0;

                if (ZoneController.SendReceive.AdapterIsUSB == false)
                {
                    retVal = channel.SendGetChRpMessage(ref buff, 3);
                }
                else
                {
                    retVal = channel.WriteChRp(ref buff, 3);
                }

                // On a failed send, SWDNode is left unchanged and false is returned.
                if (retVal == true)
                {
                    // Update the SWD Node to complete list//
                    MainWindow.completeSysMap[index].SWDNode = ChRp.RxMsg[12];
                }

                return retVal;
            }
            catch (Exception e)
            {
                // Logs the outgoing buffer together with whatever RxMsg holds, next to the
                // exception text.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QuerySWDNode - DualZoneController", " ", e.Message, DateTime.Now.ToString());
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "QuerySWDNode - DualZoneController", buff, ChRp.RxMsg, DateTime.Now.ToString());

                return false;
            }

        }

        /// <summary>
        /// Turns the who-is reply in ChRp.RxMsg into nine display strings, reading fixed offsets 3
        /// to 65 with Get32U and Get16U for multi-byte fields. Byte 8 is never read.
        /// </summary>
        public string[] UpdateWhoIsDZC()
        {
            try
            {
                // Custom numeric formats that insert dashes, e.g. 123456789 becomes 12-3456-789.
                // strFormatString adds a trailing space to every result that uses it.
                string strFormatModel = "##-####-###";
                string strFormatString = "##-####-### ";

                Encoding utf8 = Encoding.UTF8;

                // Callers index this array by position, so the entry order matters. The date code
                // is right-aligned to width 3, so 7 becomes "032.  7". Firmware fields 1, 2 and 35
                // become 1.02.0035. The name and description are fixed 12- and 27-byte UTF-8
                // fields, with NUL padding trimmed from both ends.
                return new string[]
                {
                        // Module Model //
                        Get32U(ChRp.RxMsg, 3).ToString(strFormatModel),
                        // Hardware Rev //
                        string.Format("Rev -- {0:d}", ChRp.RxMsg[7]),
                        // Hardware Date Code //
                        string.Format("032.{0,3:d}", Get16U(ChRp.RxMsg, 9)),
                        // Product Serial Number //
                        Get32U(ChRp.RxMsg, 11).ToString(strFormatString),
                        // Application Firmware //
                        string.Format("{0:d1}.{1:d2}.{2:d4}", ChRp.RxMsg[15], ChRp.RxMsg[16], Get16U(ChRp.RxMsg, 17)),
                        // Application CRC //
                        Get32U(ChRp.RxMsg, 19).ToString(strFormatString),
                        // Bootloader Firmware //
                        string.Format("{0:d1}.{1:d2}.{2:d4}", ChRp.RxMsg[23], ChRp.RxMsg[24], Get16U(ChRp.RxMsg, 25)),
                        // Module Device Name //
                        utf8.GetString(ChRp.RxMsg,27,12).Trim('\0'),
                        // Module Description //
                        utf8.GetString(ChRp.RxMsg,39,27).Trim('\0')
                };
            }
            catch (Exception e)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "UpdateWhoIsDZC - DualZoneController", " ", e.Message, DateTime.Now.ToString());

                // A null result is stored straight into whoIsData by GetDZCWhoIs.
                return null;
            }
        }

        #region Parameters Compare and Write

        /// <summary>
        /// Returns true at the first field where the live Module_Parameter_Object differs from
        /// Offline_Module_Parameter_Object, false when every checked field matches. e24_Speed, the
        /// ZPA window size and offset, Accumulate_Mode, Tracking_Mode and SSC_Motor_Speed are
        /// checked last, as Write_Parameter_Object_To_Module packs them. A null object or nested
        /// block throws, and nothing here catches it.
        /// </summary>
        private bool CompareParameterObjects()
        {
            // First Check Basic Parameters Page //
            if (Module_Parameter_Object.Slug_Mode != Offline_Module_Parameter_Object.Slug_Mode)
            {
                // Each field is compared with != before any packing, so values that differ only in
                // bits the writer masks off still count as different. For example,
                // Zone_Length_Mode 2 against 0 reports a change, yet both pack to 0.
                return true;
            }

            if (Module_Parameter_Object.Transport_Mode != Offline_Module_Parameter_Object.Transport_Mode)
            {
                return true;
            }

            if (Module_Parameter_Object.Jam_Enable != Offline_Module_Parameter_Object.Jam_Enable)
            {
                return true;
            }

            if (Module_Parameter_Object.Smart_PR_Mode != Offline_Module_Parameter_Object.Smart_PR_Mode)
            {
                return true;
            }

            // Now the Extended Parameters Page //

            if (Module_Parameter_Object.Transducer_Mode != Offline_Module_Parameter_Object.Transducer_Mode)
            {
                return true;
            }

            if (Module_Parameter_Object.Zone_Length_Mode != Offline_Module_Parameter_Object.Zone_Length_Mode)
            {
                return true;
            }

            if (Module_Parameter_Object.Diffuse_Attenuation != Offline_Module_Parameter_Object.Diffuse_Attenuation)
            {
                return true;
            }

            if (Module_Parameter_Object.Sleep_Timer != Offline_Module_Parameter_Object.Sleep_Timer)
            {
                return true;
            }

            if (Module_Parameter_Object.Transport_Delay_Timer != Offline_Module_Parameter_Object.Transport_Delay_Timer)
            {
                return true;
            }

            if (Module_Parameter_Object.Zone_Stop_Mode != Offline_Module_Parameter_Object.Zone_Stop_Mode)
            {
                return true;
            }

            if (Module_Parameter_Object.Loading_Zone_Timer != Offline_Module_Parameter_Object.Loading_Zone_Timer)
            {
                return true;
            }

            if (Module_Parameter_Object.Cascaded_Release_Timer != Offline_Module_Parameter_Object.Cascaded_Release_Timer)
            {
                return true;
            }

            if (Module_Parameter_Object.NBEZ_Brake_Timer != Offline_Module_Parameter_Object.NBEZ_Brake_Timer)
            {
                return true;
            }

            if (Module_Parameter_Object.Travel_Zone_Timer != Offline_Module_Parameter_Object.Travel_Zone_Timer)
            {
                return true;
            }

            if (Module_Parameter_Object.Conveyor_Speed != Offline_Module_Parameter_Object.Conveyor_Speed)
            {
                return true;
            }

            if (Module_Parameter_Object.Zone_Length != Offline_Module_Parameter_Object.Zone_Length)
            {
                return true;
            }

            if (Module_Parameter_Object.Zone_Kill_Mode != Offline_Module_Parameter_Object.Zone_Kill_Mode)
            {
                return true;
            }

            if (Module_Parameter_Object.Singulation_Mode != Offline_Module_Parameter_Object.Singulation_Mode)
            {
                return true;
            }

            if (Module_Parameter_Object.Reverse_Operation != Offline_Module_Parameter_Object.Reverse_Operation)
            {
                return true;
            }

            if (Module_Parameter_Object.Jam_Timer != Offline_Module_Parameter_Object.Jam_Timer)
            {
                return true;
            }

            // Check the Logic Block 1 Parameters //

            if (Module_Parameter_Object.Standard_Logic_Block_1.Logic_ID != Offline_Module_Parameter_Object.Standard_Logic_Block_1.Logic_ID)
            {
                return true;
            }

            if (Module_Parameter_Object.Standard_Logic_Block_1.Multiplier != Offline_Module_Parameter_Object.Standard_Logic_Block_1.Multiplier)
            {
                return true;
            }

            if (Module_Parameter_Object.Standard_Logic_Block_1.Time_Base != Offline_Module_Parameter_Object.Standard_Logic_Block_1.Time_Base)
            {
                return true;
            }

            // Check the Logic Block 2 Parameters //

            if (Module_Parameter_Object.Standard_Logic_Block_2.Logic_ID != Offline_Module_Parameter_Object.Standard_Logic_Block_2.Logic_ID)
            {
                return true;
            }

            if (Module_Parameter_Object.Standard_Logic_Block_2.Multiplier != Offline_Module_Parameter_Object.Standard_Logic_Block_2.Multiplier)
            {
                return true;
            }

            if (Module_Parameter_Object.Standard_Logic_Block_2.Time_Base != Offline_Module_Parameter_Object.Standard_Logic_Block_2.Time_Base)
            {
                return true;
            }

            // Check the Logic Block 3 Parameters //

            if (Module_Parameter_Object.Standard_Logic_Block_3.Logic_ID != Offline_Module_Parameter_Object.Standard_Logic_Block_3.Logic_ID)
            {
                return true;
            }

            if (Module_Parameter_Object.Standard_Logic_Block_3.Multiplier != Offline_Module_Parameter_Object.Standard_Logic_Block_3.Multiplier)
            {
                return true;
            }

            if (Module_Parameter_Object.Standard_Logic_Block_3.Time_Base != Offline_Module_Parameter_Object.Standard_Logic_Block_3.Time_Base)
            {
                return true;
            }

            // Check the Logic Block 4 Parameters //

            if (Module_Parameter_Object.Standard_Logic_Block_4.Logic_ID != Offline_Module_Parameter_Object.Standard_Logic_Block_4.Logic_ID)
            {
                return true;
            }

            if (Module_Parameter_Object.Standard_Logic_Block_4.Multiplier != Offline_Module_Parameter_Object.Standard_Logic_Block_4.Multiplier)
            {
                return true;
            }

            if (Module_Parameter_Object.Standard_Logic_Block_4.Time_Base != Offline_Module_Parameter_Object.Standard_Logic_Block_4.Time_Base)
            {
                return true;
            }

            // Check the Slug Mode Sector //

            if (Module_Parameter_Object.SSC_Slug_Mode.Zone != Offline_Module_Parameter_Object.SSC_Slug_Mode.Zone)
            {
                // Each SSC sector is compared on Zone, Signal and Type; the motor speed sector is
                // compared in the combined test at the end.
                return true;
            }

            if (Module_Parameter_Object.SSC_Slug_Mode.Signal != Offline_Module_Parameter_Object.SSC_Slug_Mode.Signal)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Slug_Mode.Type != Offline_Module_Parameter_Object.SSC_Slug_Mode.Type)
            {
                return true;
            }

            // Check the Flow Direction Sector //

            if (Module_Parameter_Object.SSC_Direction.Zone != Offline_Module_Parameter_Object.SSC_Direction.Zone)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Direction.Signal != Offline_Module_Parameter_Object.SSC_Direction.Signal)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Direction.Type != Offline_Module_Parameter_Object.SSC_Direction.Type)
            {
                return true;
            }

            // Check the Zone Kill Sector //

            if (Module_Parameter_Object.SSC_Zone_Kill.Zone != Offline_Module_Parameter_Object.SSC_Zone_Kill.Zone)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Zone_Kill.Signal != Offline_Module_Parameter_Object.SSC_Zone_Kill.Signal)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Zone_Kill.Type != Offline_Module_Parameter_Object.SSC_Zone_Kill.Type)
            {
                return true;
            }

            // Check the Channel 1 Sector //

            if (Module_Parameter_Object.SSC_Channel_1.Zone != Offline_Module_Parameter_Object.SSC_Channel_1.Zone)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Channel_1.Signal != Offline_Module_Parameter_Object.SSC_Channel_1.Signal)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Channel_1.Type != Offline_Module_Parameter_Object.SSC_Channel_1.Type)
            {
                return true;
            }

            // Check the Channel 2 Sector //

            if (Module_Parameter_Object.SSC_Channel_2.Zone != Offline_Module_Parameter_Object.SSC_Channel_2.Zone)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Channel_2.Signal != Offline_Module_Parameter_Object.SSC_Channel_2.Signal)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Channel_2.Type != Offline_Module_Parameter_Object.SSC_Channel_2.Type)
            {
                return true;
            }

            // Check the Channel 3 Sector //

            if (Module_Parameter_Object.SSC_Channel_3.Zone != Offline_Module_Parameter_Object.SSC_Channel_3.Zone)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Channel_3.Signal != Offline_Module_Parameter_Object.SSC_Channel_3.Signal)
            {
                return true;
            }

            if (Module_Parameter_Object.SSC_Channel_3.Type != Offline_Module_Parameter_Object.SSC_Channel_3.Type)
            {
                return true;
            }

            // Check the remaining packed fields //

            if (Module_Parameter_Object.e24_Speed != Offline_Module_Parameter_Object.e24_Speed ||
                Module_Parameter_Object.ZPA_Window_Size != Offline_Module_Parameter_Object.ZPA_Window_Size ||
                Module_Parameter_Object.ZPA_Window_Offset != Offline_Module_Parameter_Object.ZPA_Window_Offset ||
                Module_Parameter_Object.Accumulate_Mode != Offline_Module_Parameter_Object.Accumulate_Mode ||
                Module_Parameter_Object.Tracking_Mode != Offline_Module_Parameter_Object.Tracking_Mode ||
                Module_Parameter_Object.SSC_Motor_Speed.Zone != Offline_Module_Parameter_Object.SSC_Motor_Speed.Zone ||
                Module_Parameter_Object.SSC_Motor_Speed.Signal != Offline_Module_Parameter_Object.SSC_Motor_Speed.Signal ||
                Module_Parameter_Object.SSC_Motor_Speed.Type != Offline_Module_Parameter_Object.SSC_Motor_Speed.Type)
            {
                // Any single mismatch in this combined group returns true; which field differed is
                // not reported.
                return true;
            }

            return false;
        }

        /// <summary>
        /// Fills TxData with a parameter write-ACE frame without sending it. Bytes 0 to 3 are the
        /// header and zone, and bytes 4 to 0x42 hold the packed payload, so TxData must have at
        /// least 67 elements. currentObject is only read.
        /// </summary>
        public void Write_Parameter_Object_To_Module(ref byte[] TxData, byte Zone, ref EZPlus_Parameter_Object currentObject, int ConnectedDCZId)
        {
            try
            {
                byte Index = 0;
                byte Temp_Byte;
                byte Composite_Byte;

                // Same remote test as GetDZCWhoIs, using ConnectedDCZId. A remote frame keeps Zone
                // unchanged, 128 offset included, because PARM here carries the ACE block selector
                // rather than the DZC number.
                if (MainWindow.systemMap.CountOfDZCDevices != 0 && (Zone != ConnectedDCZId && Zone < 128 || Zone != ConnectedDCZId + 128 && Zone > 128))
                {
                    TxData[MID] = MID_REMOTE_QUERY_WRITE_ACE;
                }
                else
                {
                    TxData[MID] = MID_QUERY_WRITE_ACE;

                    // A local frame only distinguishes the two halves: zone 130 becomes 128 and
                    // zone 5 becomes 1.
                    if (Zone >= 128)
                    {
                        Zone = 128;
                    }
                    else
                    {
                        Zone = 1;
                    }
                }


                TxData[PARM] = PARM_ACE_PARAMETER;
                // 0x3F is 63, the count of payload bytes from index 4 through 0x42.
                TxData[2] = 0x3F;
                TxData[3] = Zone;

                // We start the indexer at Parameter Payload Start //
                Index = PAYLD + 1;

                /*------------------Slug Transport--------------*/

                // Add the Basic Parameters First Byte to the Buffer //
                Composite_Byte = (byte)(currentObject.Slug_Mode);

                // Now the Transport Mode //
                Temp_Byte = (byte)(currentObject.Transport_Mode);
                // Byte 4 takes Slug_Mode unmasked in bits 0-1, which holds only while it stays
                // within 0-3. Example: Slug 1, Transport 2, Jam 1, Smart PR 3 gives 1 + 8 + 0 + 32
                // + 192 = 0xE9.
                Composite_Byte = (byte)(Composite_Byte + ((Temp_Byte << 2) & 0x0C));

                // Don't forget to make room for Transport Phase and Air Sense //
                Temp_Byte = 0;
                // Temp_Byte is zero, so bit 4 is always written as 0.
                Composite_Byte = (byte)(Composite_Byte + ((Temp_Byte << 4) & 0x10));

                // Now the JAM Enable //
                Temp_Byte = (byte)(currentObject.Jam_Enable);
                Composite_Byte = (byte)(Composite_Byte + ((Temp_Byte << 5) & 0x20));

                // Finally Smart PR Mode //
                Temp_Byte = (byte)(currentObject.Smart_PR_Mode);
                Composite_Byte = (byte)(Composite_Byte + ((Temp_Byte << 6) & 0xC0));

                // Finished Add Composite to the Buffer //
                TxData[Index] = Composite_Byte;
                Index++;

                // Now Handle the Extended Parameters //
                Temp_Byte = (byte)(currentObject.Transducer_Mode);
                // Byte 5 takes Transducer_Mode unmasked in the low bits, the low bit of
                // Zone_Length_Mode in bit 2, a zero in bit 3, and Diffuse_Attenuation in the high
                // nibble. Example: 1, 1 and 5 give 1 + 4 + 0 + 80 = 0x55.
                Composite_Byte = (byte)(Temp_Byte);

                Temp_Byte = (byte)(currentObject.Zone_Length_Mode);
                Composite_Byte = (byte)(Composite_Byte + ((Temp_Byte << 2) & 0x04));

                Temp_Byte = 0;
                Composite_Byte = (byte)(Composite_Byte + ((Temp_Byte << 3) & 0x08));

                Temp_Byte = (byte)(currentObject.Diffuse_Attenuation);
                Composite_Byte = (byte)(Composite_Byte + ((Temp_Byte << 4) & 0xF0));

                // Finished Add Composite to the Buffer //
                TxData[Index] = Composite_Byte;
                Index++;

                // Finish Extended Parameters Page //

                TxData[Index] = (byte)(currentObject.Sleep_Timer);
                // Bytes 6 to 11 are single-byte values; the byte cast keeps only the low 8 bits of
                // anything larger.
                Index++;

                TxData[Index] = (byte)(currentObject.Transport_Delay_Timer);
                Index++;

                TxData[Index] = (byte)(currentObject.Zone_Stop_Mode);
                Index++;

                TxData[Index] = (byte)(currentObject.Loading_Zone_Timer);
                Index++;

                TxData[Index] = (byte)(currentObject.Cascaded_Release_Timer);
                Index++;

                TxData[Index] = (byte)(currentObject.NBEZ_Brake_Timer);
                Index++;

                // Travel_Zone_Timer goes to bytes 12-13 and Conveyor_Speed to bytes 14-15, each
                // low byte first; 300 is written as 0x2C then 0x01.
                TxData[Index] = (byte)(currentObject.Travel_Zone_Timer & 0x00FF);
                Index++;

                TxData[Index] = (byte)((currentObject.Travel_Zone_Timer >> 8) & 0x00FF);
                Index++;

                TxData[Index] = (byte)(currentObject.Conveyor_Speed & 0x00FF);
                Index++;

                TxData[Index] = (byte)((currentObject.Conveyor_Speed >> 8) & 0x00FF);
                Index++;

                TxData[Index] = (byte)(currentObject.Zone_Length);
                Index++;


                // Finish Extended Parameters Page //
                Composite_Byte = (byte)(currentObject.e24_Speed);
                // Byte 17 takes e24_Speed in the low bits, ZPA size in bits 4-5 and offset in bits
                // 6-7. Example: 3, 2 and 1 give 3 + 32 + 64 = 0x63.
                Temp_Byte = (byte)((Convert.ToInt32(currentObject.ZPA_Window_Size) << 4) & 0x30);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);
                Temp_Byte = (byte)((Convert.ToInt32(currentObject.ZPA_Window_Offset) << 6) & 0xC0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);
                TxData[Index] = Composite_Byte;
                Index++;


                /*---------------Operating Mode Page------------------*/

                // Start with the Zone Kill Mode //
                Composite_Byte = (byte)currentObject.Zone_Kill_Mode;

                // Add Singulation Mode //
                Temp_Byte = (byte)((Convert.ToInt32(currentObject.Singulation_Mode)) << 4);
                // Byte 18 takes Zone_Kill_Mode unmasked in the low bits, then one bit each for
                // Singulation (bit 4), Accumulate (bit 5), Tracking (bit 6) and Reverse (bit 7).
                // Each flag is masked to that single bit. Example: 2, 1, 0, 1, 0 gives 2 + 16 + 64
                // = 0x52.
                Temp_Byte = (byte)(Temp_Byte & 0x10);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                // Add Accumulate Mode ( Formerly Manual Mode ) //
                Temp_Byte = (byte)((Convert.ToInt32(currentObject.Accumulate_Mode)) << 5);
                Temp_Byte = (byte)(Temp_Byte & 0x20);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);
                Temp_Byte = (byte)((Convert.ToInt32(currentObject.Tracking_Mode)) << 6);
                Temp_Byte = (byte)(Temp_Byte & 0x40);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                // Add Reverse Operation //
                Temp_Byte = (byte)((Convert.ToInt32(currentObject.Reverse_Operation)) << 7);
                Temp_Byte = (byte)(Temp_Byte & 0x80);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                // Finish the Operating Mode First Byte //
                TxData[Index] = Composite_Byte;
                Index++;

                // Now the JAM Timer//
                TxData[Index] = (byte)(currentObject.Jam_Timer);
                // Byte 19 is Jam_Timer; the logic blocks follow at byte 20.
                Index++;



                // Now Logic Blocks ( EZL-14AP Not Included) //

                // Work on the Basic Logic 1 First//
                Composite_Byte = (byte)(currentObject.Standard_Logic_Block_1.Logic_ID);
                // Each logic block takes two bytes from 20 to 27: Logic_ID plus Multiplier in bits
                // 5-7, then Time_Base. Example: Logic_ID 3 and Multiplier 5 give 3 + 160 = 0xA3.
                Temp_Byte = (byte)((Convert.ToInt32(currentObject.Standard_Logic_Block_1.Multiplier) << 5) & 0xE0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                TxData[Index] = (byte)(currentObject.Standard_Logic_Block_1.Time_Base);
                Index++;

                Composite_Byte = (byte)(currentObject.Standard_Logic_Block_2.Logic_ID);
                Temp_Byte = (byte)((Convert.ToInt32(currentObject.Standard_Logic_Block_2.Multiplier) << 5) & 0xE0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                TxData[Index] = (byte)(currentObject.Standard_Logic_Block_2.Time_Base);
                Index++;

                Composite_Byte = (byte)(currentObject.Standard_Logic_Block_3.Logic_ID);
                Temp_Byte = (byte)((Convert.ToInt32(currentObject.Standard_Logic_Block_3.Multiplier) << 5) & 0xE0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                TxData[Index] = (byte)(currentObject.Standard_Logic_Block_3.Time_Base);
                Index++;

                Composite_Byte = (byte)(currentObject.Standard_Logic_Block_4.Logic_ID);
                Temp_Byte = (byte)((Convert.ToInt32(currentObject.Standard_Logic_Block_4.Multiplier) << 5) & 0xE0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                TxData[Index] = (byte)(currentObject.Standard_Logic_Block_4.Time_Base);
                Index++;

                // The seven SSC sectors fill bytes 28 to 41 in the order slug, direction, zone
                // kill, channels 1 to 3, then motor speed. Each sector is its Zone byte followed
                // by Signal in the low nibble and Type in the high nibble; Signal 2 and Type 3
                // give 0x32.
                TxData[Index] = (byte)(currentObject.SSC_Slug_Mode.Zone);
                Index++;

                Composite_Byte = (byte)(currentObject.SSC_Slug_Mode.Signal);
                Temp_Byte = (byte)((currentObject.SSC_Slug_Mode.Type << 4) & 0xF0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                TxData[Index] = (byte)(currentObject.SSC_Direction.Zone);
                Index++;

                Composite_Byte = (byte)(currentObject.SSC_Direction.Signal);
                Temp_Byte = (byte)((currentObject.SSC_Direction.Type << 4) & 0xF0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                TxData[Index] = (byte)(currentObject.SSC_Zone_Kill.Zone);
                Index++;

                Composite_Byte = (byte)(currentObject.SSC_Zone_Kill.Signal);
                Temp_Byte = (byte)((currentObject.SSC_Zone_Kill.Type << 4) & 0xF0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                TxData[Index] = (byte)(currentObject.SSC_Channel_1.Zone);
                Index++;

                Composite_Byte = (byte)(currentObject.SSC_Channel_1.Signal);
                Temp_Byte = (byte)((currentObject.SSC_Channel_1.Type << 4) & 0xF0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                TxData[Index] = (byte)(currentObject.SSC_Channel_2.Zone);
                Index++;

                Composite_Byte = (byte)(currentObject.SSC_Channel_2.Signal);
                Temp_Byte = (byte)((currentObject.SSC_Channel_2.Type << 4) & 0xF0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                TxData[Index] = (byte)(currentObject.SSC_Channel_3.Zone);
                Index++;

                Composite_Byte = (byte)(currentObject.SSC_Channel_3.Signal);
                Temp_Byte = (byte)((currentObject.SSC_Channel_3.Type << 4) & 0xF0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                TxData[Index] = (byte)(currentObject.SSC_Motor_Speed.Zone);
                Index++;

                Composite_Byte = (byte)(currentObject.SSC_Motor_Speed.Signal);
                Temp_Byte = (byte)((currentObject.SSC_Motor_Speed.Type << 4) & 0xF0);
                Composite_Byte = (byte)(Composite_Byte + Temp_Byte);

                TxData[Index] = Composite_Byte;
                Index++;

                // Fixed Speed Size and Speed Offset bytes //
                Composite_Byte = 0x97;
                // Bytes 42 and 43 are the same constants for every object and are not taken from
                // currentObject.
                TxData[Index] = Composite_Byte;
                Index++;
                Composite_Byte = 0x01;
                TxData[Index] = Composite_Byte;
                Index++;

                // Zero the unused area //
                for (byte Count = Index; Count <= 0x42; Count++)
                {
                    // Clears bytes 44 to 66 (23 bytes) so that no stale data from an earlier frame
                    // is sent. The byte counter stops at 67 without wrapping, and Index is not
                    // read afterwards.
                    TxData[Count] = 0;
                    Index++;
                }
            }
            catch (Exception e)
            {
                // Only logged: the method returns normally, so the caller cannot tell, and TxData
                // may be only partly filled.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write_Parameter_Object_To_Module - DualZoneController", " ", e.Message, DateTime.Now.ToString());
            }
        }

        #endregion

        #endregion


    }
}
