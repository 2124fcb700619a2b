/*
 * Converts between EZPlus parameter and configuration objects and the byte frames exchanged with
 * zone controllers, and sends read, write and clone requests over a ChRp channel. Every sending
 * method follows the same steps. It opens the serial port when the adapter is not USB, yields the
 * thread, and goes on only when the adapter is USB or the port is open. SendOpUnlock must then
 * succeed before a frame is built. The frame goes out through WriteChRp on USB and
 * SendGetChRpMessage otherwise. ReadParametersFromZone unpacks the shared ChRp.RxMsg reply through
 * Copy_Response_To_Parameter_Object, while Write_Configuration_Object_To_Module packs a
 * configuration object into a frame for a caller to send. Exceptions are caught and logged to
 * MainWindow.logFile, so the methods return false or leave objects partly filled rather than
 * throwing.
 */
using System;

namespace PritaFen.Classes
{
    public partial class DualZoneController
    {
        /// <summary>
        /// Copies an array of bytes to a EZPlus_Parameter_Object
        /// </summary>
        /// <param name="RxData">array of bytes</param>
        /// <param name="copyTo">Parameter Object to fill</param>
        public void Copy_Response_To_Parameter_Object(ref byte[] RxData, ref EZPlus_Parameter_Object copyTo)
        {
            // The highest index read is 40, so RxData needs at least 41 bytes; a shorter array
            // throws IndexOutOfRangeException partway through. Fields assigned before the failing
            // index keep their new values and later fields keep their old ones.
            try
            {
                // Byte 3 packs four fields. Example 0xA6: Slug_Mode = 0xA6 & 0x03 = 2,
                // Transport_Mode = (0x04) >> 2 = 1, Jam_Enable = (0x20) >> 5 = 1, Smart_PR_Mode =
                // (0x80) >> 6 = 2. Bit 0x10 of this byte is not read.
                copyTo.Slug_Mode = (Slug_Mode_e)(RxData[3] & 0x03);
                copyTo.Transport_Mode = (Transport_Delay_e)((RxData[3] & 0x0C) >> 2);
                copyTo.Jam_Enable = (Enable_Type_e)((RxData[3] & 0x20) >> 5);
                copyTo.Smart_PR_Mode = (Smart_PR_Type_e)((RxData[3] & 0xC0) >> 6);

                // Byte 4 holds the transducer logic in bits 0-1, the zone length mode in bit 2 and
                // the attenuation in the high nibble (0-15); bit 3 is not read.
                copyTo.Transducer_Mode = (Transducer_Logic_e)(RxData[4] & 0x03);
                copyTo.Zone_Length_Mode = (Zone_Length_e)((RxData[4] & 0x04) >> 2);
                copyTo.Diffuse_Attenuation = (byte)((RxData[4] & 0xF0) >> 4);

                // Bytes 5 through 10 each map whole onto one field, so each of these values ranges
                // 0-255.
                copyTo.Sleep_Timer = RxData[5];
                copyTo.Transport_Delay_Timer = RxData[6];
                copyTo.Zone_Stop_Mode = RxData[7];
                copyTo.Loading_Zone_Timer = RxData[8];
                copyTo.Cascaded_Release_Timer = RxData[9];
                copyTo.NBEZ_Brake_Timer = RxData[10];
                // The low byte comes first. Example: RxData[11] = 0x34 and RxData[12] = 0x12 give
                // 0x1234 = 4660.
                copyTo.Travel_Zone_Timer = (UInt16)((RxData[12] << 8) | (RxData[11]));  //little endian
                copyTo.Conveyor_Speed = (UInt16)((RxData[14] << 8) | (RxData[13]));      //little endian
                copyTo.Zone_Length = RxData[15];
                // Byte 16 splits into the speed in the low nibble (0-15), the window size in bits
                // 4-5 and the window offset in bits 6-7.
                copyTo.e24_Speed = (byte)(RxData[16] & 0x0F);
                copyTo.ZPA_Window_Size = (ZPA_Window_Type_e)((RxData[16] & 0x30) >> 4);
                copyTo.ZPA_Window_Offset = (ZPA_Offset_Type_e)((RxData[16] & 0xC0) >> 6);
                // Byte 17 holds the kill mode in bits 0-1, leaves bits 2-3 unread and gives bits 4
                // through 7 one flag each.
                copyTo.Zone_Kill_Mode = (Zone_Kill_Type_e)(RxData[17] & 0x03);
                copyTo.Singulation_Mode = (Singulation_Edge_Type_e)((RxData[17] & 0x10) >> 4);
                copyTo.Accumulate_Mode = (Accumulation_Mode_e)((RxData[17] & 0x20) >> 5);
                copyTo.Tracking_Mode = (Enable_Type_e)((RxData[17] & 0x40) >> 6);
                copyTo.Reverse_Operation = (Enable_Type_e)((RxData[17] & 0x80) >> 7);
                copyTo.Jam_Timer = (byte)RxData[18];

                // Each logic block takes two bytes: the low 5 bits are the function ID (0-31), the
                // top 3 bits the multiplier (0-7) and the next byte the time base. Example 0x65:
                // ID = 0x65 & 0x1F = 5, multiplier = (0x60) >> 5 = 3.
                copyTo.Standard_Logic_Block_1.Logic_ID = (Logic_Block_Function_e)(RxData[19] & 0x1F);
                copyTo.Standard_Logic_Block_1.Multiplier = (Time_Base_Mulitplier_e)((RxData[19] & 0xE0) >> 5);
                copyTo.Standard_Logic_Block_1.Time_Base = RxData[20];

                // Blocks 2, 3 and 4 repeat the layout of block 1 at bytes 21-22, 23-24 and 25-26.
                copyTo.Standard_Logic_Block_2.Logic_ID = (Logic_Block_Function_e)(RxData[21] & 0x1F);
                copyTo.Standard_Logic_Block_2.Multiplier = (Time_Base_Mulitplier_e)((RxData[21] & 0xE0) >> 5);
                copyTo.Standard_Logic_Block_2.Time_Base = RxData[22];

                copyTo.Standard_Logic_Block_3.Logic_ID = (Logic_Block_Function_e)(RxData[23] & 0x1F);
                copyTo.Standard_Logic_Block_3.Multiplier = (Time_Base_Mulitplier_e)((RxData[23] & 0xE0) >> 5);
                copyTo.Standard_Logic_Block_3.Time_Base = RxData[24];

                copyTo.Standard_Logic_Block_4.Logic_ID = (Logic_Block_Function_e)(RxData[25] & 0x1F);
                copyTo.Standard_Logic_Block_4.Multiplier = (Time_Base_Mulitplier_e)((RxData[25] & 0xE0) >> 5);
                copyTo.Standard_Logic_Block_4.Time_Base = RxData[26];

                //These are the Smart Soft Channels
                copyTo.SSC_Slug_Mode.Zone = RxData[27];
                // Each soft channel is a zone byte followed by a byte whose low nibble is the
                // signal and high nibble the type. Example 0x3A: Signal = 10, Type = 3.
                copyTo.SSC_Slug_Mode.Signal = (System_Signal_Channel_e)(RxData[28] & 0x0F);
                copyTo.SSC_Slug_Mode.Type = (byte)((RxData[28] & 0xF0) >> 4);

                copyTo.SSC_Direction.Zone = RxData[29];
                copyTo.SSC_Direction.Signal = (System_Signal_Channel_e)(RxData[30] & 0x0F);
                copyTo.SSC_Direction.Type = (byte)((RxData[30] & 0xF0) >> 4);

                copyTo.SSC_Zone_Kill.Zone = RxData[31];
                copyTo.SSC_Zone_Kill.Signal = (System_Signal_Channel_e)(RxData[32] & 0x0F);
                copyTo.SSC_Zone_Kill.Type = (byte)((RxData[32] & 0xF0) >> 4);

                // The three numbered channels follow the slug mode, direction and zone kill
                // channels at bytes 33-38, with the same two-byte layout.
                copyTo.SSC_Channel_1.Zone = RxData[33];
                copyTo.SSC_Channel_1.Signal= (System_Signal_Channel_e)(RxData[34] & 0x0F);
                copyTo.SSC_Channel_1.Type = (byte)((RxData[34] & 0xF0) >> 4);

                copyTo.SSC_Channel_2.Zone = RxData[35];
                copyTo.SSC_Channel_2.Signal = (System_Signal_Channel_e)(RxData[36] & 0x0F);
                copyTo.SSC_Channel_2.Type = (byte)((RxData[36] & 0xF0) >> 4);

                 copyTo.SSC_Channel_3.Zone = RxData[37];
                copyTo.SSC_Channel_3.Signal = (System_Signal_Channel_e)(RxData[38] & 0x0F);
                copyTo.SSC_Channel_3.Type = (byte)((RxData[38] & 0xF0) >> 4);

                // The motor speed channel at bytes 39-40 is the last field read, which sets the
                // 41-byte minimum length.
                copyTo.SSC_Motor_Speed.Zone = RxData[39];
                copyTo.SSC_Motor_Speed.Signal = (System_Signal_Channel_e)(RxData[40] & 0x0F);
                copyTo.SSC_Motor_Speed.Type = (byte)((RxData[40] & 0xF0) >> 4);


            }
            catch (Exception ex)
            {
                // The exception is logged with this method's name and message and is not rethrown,
                // so the caller gets no sign that the copy stopped early.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Copy_Response_To_Parameter_Object - DualZoneController", " ", ex.Message, DateTime.Now.ToString());
            }
        }
        /// <summary>
        /// Send a Protocol to a Communication Port
        /// </summary>
        /// <param name="channel">COMPort</param>
        /// <param name="selectedZone">ZoneID</param>
        /// <param name="paramObj">reference to an EZPlus_Parameter_Object</param>
        /// <param name="connectedDZCID"></param>
        /// <returns>true if successful</returns>
        public bool ReadParametersFromZone(ChRp channel, int selectedZone, ref EZPlus_Parameter_Object paramObj, int connectedDZCID)
        {
            // Stays false unless the send call itself returns true; a closed port, a failed unlock
            // or an exception all return false.
            bool result = false;
            try
            {
                // The 257-byte buffer starts zeroed, and only its first four bytes are filled for
                // this request.
                byte[] TxData = new byte[257];
                // Only the serial path opens a port, by the name in MainWindow.comPortName; with a
                // USB adapter this step is skipped.
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                // Sleep(0) gives the rest of this thread's time slice to other ready threads and
                // adds no fixed delay.
                System.Threading.Thread.Sleep(0);
                // && binds tighter than ||, so this passes when the adapter is USB, or when it is
                // not USB and the serial port is open.
                if (channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB || ZoneController.SendReceive.AdapterIsUSB)
                {
                    // If the unlock send fails, no request is built and the method returns false.
                    if (SendOpUnlock(channel))
                    {
                        // This picks the frame type. Example with connectedDZCID = 5 and DZC
                        // devices counted: zone 7 takes the first branch and is sent as 7, zone 5
                        // takes the else branch and becomes 1, zone 133 becomes 128, and zone 140
                        // takes the first branch. Zone exactly 128 fits neither half and goes to
                        // the else branch. With a DZC count of zero every zone goes to the else
                        // branch.
                        if (MainWindow.systemMap.CountOfDZCDevices != 0 && ((selectedZone != connectedDZCID && selectedZone < 128) || (selectedZone != connectedDZCID + 128 && selectedZone > 128)))
                        {
                            TxData[0] = 0x40;
                        }
                        else
                        {
                            // On this path the zone collapses to 128 for any value of 128 or more
                            // and to 1 otherwise, so only two zone values reach byte 3.
                            TxData[0] = 0x20;

                            if (selectedZone >= 128)
                            {
                                selectedZone = 128;
                            }
                            else
                            {
                                selectedZone = 1;
                            }
                        }

                        // Bytes 1 and 2 are fixed and the frame is four bytes long. The cast in
                        // byte 3 keeps only the low 8 bits of the zone, so 300 would be sent as
                        // 44.
                        TxData[1] = 0x01;
                        TxData[2] = 0x01;
                        TxData[3] = ((byte)selectedZone);

                        // Both send calls get the same buffer and length; only the call differs
                        // between USB and serial adapters.
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            result = channel.WriteChRp(ref TxData, 4);
                        }
                        else
                        {
                            result = channel.SendGetChRpMessage(ref TxData, 4);
                        }
                        if (result)
                        {
                            // The reply is read from the static ChRp.RxMsg, which every ChRp user
                            // shares. When bytes 1 and 2 do not match, result is still true but
                            // paramObj is left untouched, so true alone does not prove paramObj
                            // was refreshed.
                            if (ChRp.RxMsg[1] == 0x00 && ChRp.RxMsg[2] == 0x3E)
                            {
                                // Copy_Response_To_Parameter_Object reads indices 3 through 40 of
                                // this buffer.
                                Copy_Response_To_Parameter_Object(ref ChRp.RxMsg, ref paramObj);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Logging takes the place of throwing, and result keeps whatever value it had
                // before the exception.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadParametersFromZone - DualZoneController", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }
        /// <summary>
        /// Copies the Parameter Object to the Transmit Protocol and Writes to Communication Port
        /// </summary>
        /// <param name="channel">COMPort</param>
        /// <param name="selectedZone">Target Zone ID</param>
        /// <param name="paramObj">EZPlus_Parameter_Object</param>
        /// <param name="connectedDZCID"></param>
        /// <returns>function returns true if successful</returns>
        public bool WriteParametersToZone(ChRp channel, int selectedZone, ref EZPlus_Parameter_Object paramObj, int connectedDZCID)
        {
            bool result = false;
            try
            {
                // The buffer starts zeroed, and Write_Parameter_Object_To_Module fills the header
                // and body.
                byte[] TxData = new byte[257];

                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if (channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        // The zone is cast to byte before the call, so only its low 8 bits reach
                        // the frame builder, which also gets connectedDZCID.
                        Write_Parameter_Object_To_Module(ref TxData, (byte)(selectedZone), ref paramObj, connectedDZCID);
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            // The send length is the count in byte 2 plus the three header bytes
                            // 0-2. For example, a count of 0x3F (63) gives 66. The cast to byte
                            // wraps any sum above 255.
                            result = channel.WriteChRp(ref TxData, (byte)(TxData[2] + 3));
                        }
                        else
                        {
                            result = channel.SendGetChRpMessage(ref TxData, (byte)(TxData[2] + 3));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteParametersToZone - DualZoneController", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }
        /// <summary>
        /// Loads Parameter Object (RAM) to Flash and Copies Zone Parameters Specified By Selected Zone ID Upstream
        /// </summary>
        /// <param name="channel">COMPort</param>
        /// <param name="selectedZone">ZoneID</param>
        /// <returns>Returns true if Successful</returns>
        public bool CloneParametersZoneUpstream(ChRp channel, int selectedZone)
        {
            // Only the send result is returned; no reply bytes are inspected by this method.
            bool result = false;
            try
            {
                byte[] TxData = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if (channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        // There is no routing branch here: a zone above 128 becomes 128 and any
                        // other zone, including 128 itself, becomes 1.
                        if (selectedZone > 128)
                        {
                            selectedZone = 128;
                        }
                        else
                        {
                            selectedZone = 1;
                        }
                       // The four clone methods build the same four-byte frame and differ only in
                       // byte 1: 0x02 here, 0x03 for downstream parameters, 0x06 and 0x07 for the
                       // BLDC profile clones.
                       TxData[0] = 0x22;
                        TxData[1] = 0x02;
                        TxData[2] = 0x01;
                        TxData[3] = (byte)(selectedZone);
                        // The same USB-or-serial split as the read request is used, with a fixed
                        // length of 4.
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            result = channel.WriteChRp(ref TxData, 4);
                        }
                        else
                        {
                            result = channel.SendGetChRpMessage(ref TxData, 4);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneParametersZoneUpstream - DualZoneController", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }
        /// <summary>
        /// Loads Parameter Object (RAM) to Flash and Copies Zone Parameters Specified By Selected Zone ID Downstream
        /// </summary>
        /// <param name="channel">COMPort</param>
        /// <param name="selectedZone">ZoneID</param>
        /// <returns>Returns true if Sucessful</returns>
        public bool CloneParametersZoneDownstream(ChRp channel, int selectedZone)
        {
            bool result = false;
            try
            {
                // Apart from byte 1, this method follows CloneParametersZoneUpstream step for
                // step.
                byte[] TxData = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if (channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        // A zone above 128 maps to 128 and everything else maps to 1.
                        if (selectedZone > 128)
                        {
                            selectedZone = 128;
                        }
                        else
                        {
                            selectedZone = 1;
                        }
                        TxData[0] = 0x22;
                        // 0x03 in byte 1 is the only difference from the upstream parameter clone
                        // frame.
                        TxData[1] = 0x03;
                        TxData[2] = 0x01;
                        TxData[3] = (byte)(selectedZone);
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            result = channel.WriteChRp(ref TxData, 4);
                        }
                        else
                        {
                            result = channel.SendGetChRpMessage(ref TxData, 4);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneParametersZoneDownstream - DualZoneController", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }
        /// <summary>
        /// Loads BLDC Motor Profile (RAM) to Flash and Copies Zone Parameters Specified By Selected Zone ID Upstream
        /// </summary>
        /// <param name="channel">COMPort</param>
        /// <param name="selectedZone">ZoneID</param>
        /// <returns>true if sucessful</returns>
        public bool CloneBLDCProfileUpstream(ChRp channel, int selectedZone)
        {
            bool result = false;
            try
            {
                // This frame differs from the parameter clone frames only in byte 1.
                byte[] TxData = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if (channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        // The zone is normalized the same way as in the parameter clone methods.
                        if (selectedZone > 128)
                        {
                            selectedZone = 128;
                        }
                        else
                        {
                            selectedZone = 1;
                        }

                        TxData[0] = 0x22;
                        // 0x06 is the byte-1 value for this request.
                        TxData[1] = 0x06;
                        TxData[2] = 0x01;
                        TxData[3] = (byte)(selectedZone);
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            result = channel.WriteChRp(ref TxData, 4);
                        }
                        else
                        {
                            result = channel.SendGetChRpMessage(ref TxData, 4);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneBLDCProfileDownstream - DualZoneController", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }
        /// <summary>
        /// Loads BLDC Motor Profile (RAM) to Flash and Copies Zone Parameters Specified By Selected Zone ID Downstream
        /// </summary>
        /// <param name="channel">COMPort</param>
        /// <param name="selectedZone">ZoneID</param>
        /// <returns>true if sucessful</returns>
        public bool CloneBLDCProfileDownstream(ChRp channel, int selectedZone)
        {
            bool result = false;
            try
            {
                // This method matches CloneBLDCProfileUpstream except for byte 1.
                byte[] TxData = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if (channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        // A zone above 128 maps to 128 and any other zone maps to 1.
                        if (selectedZone > 128)
                        {
                            selectedZone = 128;
                        }
                        else
                        {
                            selectedZone = 1;
                        }
                        TxData[0] = 0x22;
                        // 0x07 is the byte-1 value for this request.
                        TxData[1] = 0x07;
                        TxData[2] = 0x01;
                        TxData[3] = (byte)(selectedZone);
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            result = channel.WriteChRp(ref TxData, 4);
                        }
                        else
                        {
                            result = channel.SendGetChRpMessage(ref TxData, 4);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneBLDCProfileDownstream - DualZoneController", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }
        /// <summary>
        /// This is the old method that compares the current z object against the changes to see
        /// if we need to save the changes
        /// </summary>
        /// <returns></returns>
        private bool CompareConfigurationObjects()
        {
            // Returns true at the first field that differs between the live and offline
            // configuration objects, and false only when every field listed here is equal. The
            // order of checks affects only how soon the method returns.
            if (Module_Configuration_Object.ZCS_Zone_Stop_Source != Offline_Module_Configuration_Object.ZCS_Zone_Stop_Source)
            {
                return true;
            }
            if (Module_Configuration_Object.ACE_Zone_OpType != Offline_Module_Configuration_Object.ACE_Zone_OpType)
            {
                return true;
            }
            if (Module_Configuration_Object.Zone_Placement != Offline_Module_Configuration_Object.Zone_Placement)
            {
                return true;
            }
            if (Module_Configuration_Object.Zone_Control_Mode != Offline_Module_Configuration_Object.Zone_Control_Mode)
            {
                return true;
            }
            if (Module_Configuration_Object.Zone_Actuation_Type != Offline_Module_Configuration_Object.Zone_Actuation_Type)
            {
                return true;
            }
            if (Module_Configuration_Object.PSS_Channel_1 != Offline_Module_Configuration_Object.PSS_Channel_1)
            {
                return true;
            }
            if (Module_Configuration_Object.PSS_Channel_2 != Offline_Module_Configuration_Object.PSS_Channel_2)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Zone_Stop_Polarity != Offline_Module_Configuration_Object.ZCS_Zone_Stop_Polarity)
            {
                return true;
            }
            if (Module_Configuration_Object.Product_Flow != Offline_Module_Configuration_Object.Product_Flow)
            {
                return true;
            }
            if (Module_Configuration_Object.ACE_Swap_Logic != Offline_Module_Configuration_Object.ACE_Swap_Logic)
            {
                return true;
            }
            // PCS channels are compared member by member (Zone, Signal, Type), so a change in any
            // one member returns true.
            if (Module_Configuration_Object.PCS_Channel_1.Zone != Offline_Module_Configuration_Object.PCS_Channel_1.Zone)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_1.Signal != Offline_Module_Configuration_Object.PCS_Channel_1.Signal)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_1.Type != Offline_Module_Configuration_Object.PCS_Channel_1.Type)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_2.Zone != Offline_Module_Configuration_Object.PCS_Channel_2.Zone)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_2.Signal != Offline_Module_Configuration_Object.PCS_Channel_2.Signal)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_2.Type != Offline_Module_Configuration_Object.PCS_Channel_2.Type)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_3.Zone != Offline_Module_Configuration_Object.PCS_Channel_3.Zone)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_3.Signal != Offline_Module_Configuration_Object.PCS_Channel_3.Signal)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_3.Type != Offline_Module_Configuration_Object.PCS_Channel_3.Type)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_4.Zone != Offline_Module_Configuration_Object.PCS_Channel_4.Zone)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_4.Signal != Offline_Module_Configuration_Object.PCS_Channel_4.Signal)
            {
                return true;
            }
            if (Module_Configuration_Object.PCS_Channel_4.Type != Offline_Module_Configuration_Object.PCS_Channel_4.Type)
            {
                return true;
            }
            // Channels 3 and 4 and the remaining flags are checked after the PCS channels; the
            // order does not change the result.
            if (Module_Configuration_Object.PSS_Channel_3 != Offline_Module_Configuration_Object.PSS_Channel_3)
            {
                return true;
            }
            if (Module_Configuration_Object.PSS_Channel_4 != Offline_Module_Configuration_Object.PSS_Channel_4)
            {
                return true;
            }
            if (Module_Configuration_Object.PSS_Aux_Port_Output != Offline_Module_Configuration_Object.PSS_Aux_Port_Output)
            {
                return true;
            }
            if (Module_Configuration_Object.Clone_Copy_Protect != Offline_Module_Configuration_Object.Clone_Copy_Protect)
            {
                return true;
            }
            if (Module_Configuration_Object.SWD_Parameter_Protect != Offline_Module_Configuration_Object.SWD_Parameter_Protect)
            {
                return true;
            }
            if (Module_Configuration_Object.NBEZ_Brake_Zone != Offline_Module_Configuration_Object.NBEZ_Brake_Zone)
            {
                return true;
            }
            // The six ZCS source fields and the six ZCS polarity fields below are each compared on
            // their own.
            if (Module_Configuration_Object.ZCS_Slug_Mode_Source != Offline_Module_Configuration_Object.ZCS_Slug_Mode_Source)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Zone_Kill_Source != Offline_Module_Configuration_Object.ZCS_Zone_Kill_Source)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Direction_Source != Offline_Module_Configuration_Object.ZCS_Direction_Source)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Xdcr_ChB_Source != Offline_Module_Configuration_Object.ZCS_Xdcr_ChB_Source)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Logic_Block_Source != Offline_Module_Configuration_Object.ZCS_Logic_Block_Source)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Zone_Wake_Up_Source != Offline_Module_Configuration_Object.ZCS_Zone_Wake_Up_Source)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Slug_Mode_Polarity != Offline_Module_Configuration_Object.ZCS_Slug_Mode_Polarity)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Zone_Kill_Polarity != Offline_Module_Configuration_Object.ZCS_Zone_Kill_Polarity)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Direction_Polarity != Offline_Module_Configuration_Object.ZCS_Direction_Polarity)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Xdcr_Chb_Polarity != Offline_Module_Configuration_Object.ZCS_Xdcr_Chb_Polarity)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Logic_Block_Polarity != Offline_Module_Configuration_Object.ZCS_Logic_Block_Polarity)
            {
                return true;
            }
            if (Module_Configuration_Object.ZCS_Zone_Wake_Up_Polarity != Offline_Module_Configuration_Object.ZCS_Zone_Wake_Up_Polarity)
            {
                return true;
            }
            // Fields that are not listed, such as Legacy_Address, Config_AppCode, the PSS channel
            // polarities, the divert IDs and masks and the servo settings, never affect the
            // result.
            return false;


        }

        /// <summary>
        /// This is the newer method
        /// </summary>
        /// <param name="TxData"></param>
        /// <param name="Zone"></param>
        /// <param name="configObj"></param>
        public void Write_Configuration_Object_To_Module(ref byte[] TxData, byte Zone, ref EZPlus_Configuration_Object configObj, int connectedDZCID)
        {
            // UnionIndex is the write cursor into TxData, and temp and temp2 assemble the packed
            // bytes one field at a time.
            byte UnionIndex = 0;
            byte temp = 0;
            byte temp2 = 0;
            // This is the same routing test as in ReadParametersFromZone, but it chooses between
            // 0x41 and 0x21. Because Zone is a byte, the above-128 half covers only 129-255, and
            // exactly 128 falls to the else branch.
            if (MainWindow.systemMap.CountOfDZCDevices != 0 && ((Zone != connectedDZCID && Zone < 128) || (Zone != connectedDZCID + 128 && Zone > 128)))
            {
                TxData[0] = 0x41;
            }
            else
            {
                TxData[0] = 0x21;

                // On the else path Zone becomes 128 or 1, and that value is written to byte 3.
                if (Zone >= 128)
                {
                    Zone = 128;
                }
                else
                {
                    Zone = 1;
                }
            }

            // Byte 2 is written as 63 whichever tail layout is chosen further down.
            TxData[1] = 0x03;
            TxData[2] = 0x3F; //63
            TxData[3] = ((byte)Zone);
            // The body starts at index 4, right after the four header bytes.
            UnionIndex = 4;

            // 16-bit values are written low byte first. Example: a Legacy_Address of 0x1234 gives
            // 0x34 at index 4 and 0x12 at index 5.
            TxData[UnionIndex++] = (byte)(configObj.Legacy_Address & 0x00FF);
            TxData[UnionIndex++] = (byte)((configObj.Legacy_Address >> 8) & 0x00FF);
            TxData[UnionIndex++] = (byte)(configObj.Config_AppCode & 0x00FF);
            TxData[UnionIndex++] = (byte)((configObj.Config_AppCode >> 8) & 0x00FF);
            TxData[UnionIndex++] = (byte)(configObj.Legacy_ZC_Type);
            TxData[UnionIndex++] = (byte)(configObj.Legacy_Flags);
            // Indices 10 and 11 are always written as zero.
            TxData[UnionIndex++] = (byte)0x00;
            TxData[UnionIndex++] = (byte)0x00;
            TxData[UnionIndex++] = (byte)(configObj.ZCS_Zone_Stop_Source);

            // Byte 13 is built by adding shifted, masked fields. Example: OpType 1, Placement 2,
            // Control mode 1, Actuation 3 gives 1 + 8 + 16 + 192 = 217 (0xD9). ACE_Zone_OpType is
            // not masked, so it has to fit in bits 0-1; a larger value would add into the
            // placement bits.
            temp = (byte)(configObj.ACE_Zone_OpType);
            temp2 = (byte)(((Convert.ToInt32(configObj.Zone_Placement) << 2) & 0x0C));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.Zone_Control_Mode) << 4) & 0x30));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.Zone_Actuation_Type) << 6) & 0xC0));
            temp += temp2;
            TxData[UnionIndex++] = temp;

            // Byte 14 puts PSS_Channel_1 in the low nibble (unmasked, so it has to be 0-15) and
            // PSS_Channel_2 in the high nibble.
            temp = (byte)(configObj.PSS_Channel_1);
            temp2 = (byte)(((Convert.ToInt32(configObj.PSS_Channel_2) << 4) & 0xF0));
            temp += temp2;
            TxData[UnionIndex++] = temp;

            // Byte 15 uses one bit each for bits 0-4, from the zone stop polarity up to the
            // channel 1 polarity; bits 5-7 stay zero.
            temp = (byte)(configObj.ZCS_Zone_Stop_Polarity);
            temp2 = (byte)(((Convert.ToInt32(configObj.Product_Flow) << 1) & 0x02));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.ACE_Swap_Logic) << 2) & 0x04));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.PSS_Channel_0_Polarity) << 3) & 0x08));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.PSS_Channel_1_Polarity) << 4) & 0x10));
            temp += temp2;
            TxData[UnionIndex++] = temp;

            // Each PCS channel is a zone byte followed by the signal plus Type shifted into the
            // high nibble, the reverse of the SSC unpacking above. Example: Signal 10 and Type 3
            // give 0x3A. The signal is not masked and has to fit in 0-15.
            TxData[UnionIndex++] = (byte)(configObj.PCS_Channel_1.Zone);
            temp = (byte)(configObj.PCS_Channel_1.Signal);
            temp2 = (byte)(((configObj.PCS_Channel_1.Type << 4)) & 0xF0);
            temp += temp2;
            TxData[UnionIndex++] = temp;

            TxData[UnionIndex++] = (byte)(configObj.PCS_Channel_2.Zone);
            temp = (byte)(configObj.PCS_Channel_2.Signal);
            temp2 = (byte)(((configObj.PCS_Channel_2.Type << 4)) & 0xF0);
            temp += temp2;
            TxData[UnionIndex++] = temp;

            TxData[UnionIndex++] = (byte)(configObj.PCS_Channel_3.Zone);
            temp = (byte)(configObj.PCS_Channel_3.Signal);
            temp2 = (byte)(((configObj.PCS_Channel_3.Type << 4)) & 0xF0);
            temp += temp2;
            TxData[UnionIndex++] = temp;

            TxData[UnionIndex++] = (byte)(configObj.PCS_Channel_4.Zone);
            temp = (byte)(configObj.PCS_Channel_4.Signal);
            temp2 = (byte)(((configObj.PCS_Channel_4.Type << 4)) & 0xF0);
            temp += temp2;
            TxData[UnionIndex++] = temp;


            // Byte 24 packs channels 3 and 4 the same way byte 14 packs channels 1 and 2.
            temp = (byte)(configObj.PSS_Channel_3);
            temp2 = (byte)(((Convert.ToInt32(configObj.PSS_Channel_4) << 4) & 0xF0));
            temp += temp2;
            TxData[UnionIndex++] = temp;

            // Byte 25 takes the aux port output in its low bits, clone protect in bit 4 and
            // parameter protect in bit 5. NBEZ_Brake_Zone is masked to bits 6-7 and
            // PSS_Aux_Port_Polarity to bit 7.
            temp = (byte)(configObj.PSS_Aux_Port_Output);
            temp2 = (byte)(((Convert.ToInt32(configObj.Clone_Copy_Protect) << 4) & 0x10));
            temp += temp2;

            temp2 = (byte)(((Convert.ToInt32(configObj.SWD_Parameter_Protect) << 5) & 0x20));
            temp += temp2;

            temp2 = (byte)(((Convert.ToInt32(configObj.NBEZ_Brake_Zone) << 6) & 0xC0));
            temp += temp2;

            temp2 = (byte)(((Convert.ToInt32(configObj.PSS_Aux_Port_Polarity) << 7) & 0x80));
            temp += temp2;

            TxData[UnionIndex++] = temp;

            // Indices 26 through 31 take one source value each, so the cursor reaches 32.
            TxData[UnionIndex++] = (byte)(configObj.ZCS_Slug_Mode_Source);
            TxData[UnionIndex++] = (byte)(configObj.ZCS_Zone_Kill_Source);
            TxData[UnionIndex++] = (byte)(configObj.ZCS_Direction_Source);
            TxData[UnionIndex++] = (byte)(configObj.ZCS_Xdcr_ChB_Source);
            TxData[UnionIndex++] = (byte)(configObj.ZCS_Logic_Block_Source);
            TxData[UnionIndex++] = (byte)(configObj.ZCS_Zone_Wake_Up_Source);

            // Byte 32 holds one polarity per bit, from slug mode in bit 0 to the channel 3
            // polarity in bit 7; after it the cursor stands at 33.
            temp = (byte)(configObj.ZCS_Slug_Mode_Polarity);
            temp2 = (byte)(((Convert.ToInt32(configObj.ZCS_Zone_Kill_Polarity) << 1) & 0x02));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.ZCS_Direction_Polarity) << 2) & 0x04));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.ZCS_Xdcr_Chb_Polarity) << 3) & 0x08));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.ZCS_Logic_Block_Polarity) << 4) & 0x10));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.ZCS_Zone_Wake_Up_Polarity) << 5) & 0x20));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.PSS_Channel_2_Polarity) << 6) & 0x40));
            temp += temp2;
            temp2 = (byte)(((Convert.ToInt32(configObj.PSS_Channel_3_Polarity) << 7) & 0x80));
            temp += temp2;

            TxData[UnionIndex++] = temp;

            // The static flag MainWindow.controllerIsBLDC chooses which tail layout starts at
            // index 33.
            if (MainWindow.controllerIsBLDC == false)
            {

                // The four 32-bit values are written low byte first at indices 33-48. Example:
                // 0x11223344 is written as 0x44, 0x33, 0x22, 0x11. The cursor ends at 49.
                TxData[UnionIndex++] = (byte)((configObj.Divert_ID_1) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_ID_1 >> 8) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_ID_1 >> 16) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_ID_1 >> 24) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_ID_2) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_ID_2 >> 8) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_ID_2 >> 16) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_ID_2 >> 24) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_Mask_1) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_Mask_1 >> 8) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_Mask_1 >> 16) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_Mask_1 >> 24) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_Mask_2) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_Mask_2 >> 8) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_Mask_2 >> 16) & 0x000000FF);
                TxData[UnionIndex++] = (byte)((configObj.Divert_Mask_2 >> 24) & 0x000000FF);

            }
            else
            {
                // For BLDC controllers, indices 33 through 51 (19 bytes) are zeroed before the
                // servo fields.
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;
                TxData[UnionIndex++] = 0;

                // The servo rotation increment is written low byte first at indices 52-53.
                ushort temp3 = configObj.Servo_Rotation_Increment;
                temp = (byte)(temp3 & 0xFF);
                TxData[UnionIndex++] = temp;
                temp = (byte)(temp3 >> 8);
                TxData[UnionIndex++] = temp;
                // Index 54 takes the servo mode source.
                TxData[UnionIndex++] = (byte)(configObj.Servo_Mode_Source);
                // Index 55 takes the servo mode, and a polarity of exactly 1 adds 4 to it, setting
                // bit 2. Example: mode 2 with polarity 1 gives 6. Any other polarity value leaves
                // the mode byte as it is.
                temp = (byte)(configObj.Servo_Mode);
                if(configObj.Servo_Mode_Polarity == 1)
                {
                    temp += 4;
                }
                TxData[UnionIndex++] = temp;
            }

            // Zero-fills from the cursor through index 64: from 49 on the divert path and from 56
            // on the BLDC path. The loop variable is a byte, and 64 is within its range, so the
            // loop ends.
            for (byte i = UnionIndex; i <= 64; i++)
            {
                TxData[i] = 0;
                UnionIndex++;
            }
        } // END OF FUNCTION
    }
}
