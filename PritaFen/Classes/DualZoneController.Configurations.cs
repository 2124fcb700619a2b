/*
 * Reads and writes one zone's configuration over a ChRp channel, and decodes the reply into an
 * EZPlus_Configuration_Object. Both transfer methods open the COM port if a serial adapter is
 * closed, then send an op-unlock with SendOpUnlock, and only then send their frame. Exceptions are
 * logged and the method returns its current result. The read path takes the reply from the static
 * ChRp.RxMsg and passes it to Copy_Response_To_Configuration_Object, which unpacks bytes and bit
 * fields at fixed offsets. CompareLogicBlockObjects encodes the live and offline logic block
 * objects the same way and compares the two frames.
 */
using System;
using System.Threading;

namespace PritaFen.Classes
{
    public partial class DualZoneController
    {
        /// <summary>
        /// Read configurations from zone
        /// </summary>
        /// <param name="channel"></param>
        /// <param name="zoneAddress"></param>
        /// <param name="configObj"></param>
        /// <param name="connectedDZCID"></param>
        /// <returns>Result if zone was read</returns>
        public bool ReadConfigurationsFromZone(ChRp channel, int zoneAddress, ref EZPlus_Configuration_Object configObj, int connectedDZCID)
        {
            // The result is the send call's transport result. It can be true even when the reply
            // header check below fails and configObj is left unchanged.
            bool readSucceeded = false;
            try
            {
                byte[] RxData = new byte[257];

                // Only a serial adapter needs an open port; a USB adapter skips opening.
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                Thread.Sleep(0);
                // && binds tighter than ||, so this passes when a serial port is open or whenever
                // the adapter is USB.
                if (channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        // With DZC devices mapped, an address that differs from connectedDZCID
                        // (below 128) or from connectedDZCID + 128 (above 128) gets first byte 64.
                        // Otherwise the first byte is 32 and the address collapses to 1 or 128.
                        // Example: connectedDZCID 5, zoneAddress 133 equals 5 + 128, so this takes
                        // the else branch and sends 128, while zoneAddress 7 sends 64 with address
                        // 7. Exactly 128 matches neither test and takes the else branch.
                        if (MainWindow.systemMap.CountOfDZCDevices != 0 && ((zoneAddress != connectedDZCID && zoneAddress < 128) || (zoneAddress != (connectedDZCID + 128) && zoneAddress > 128)))
                        {
                            RxData[0] = 64;
                        }
                        else
                        {
                            RxData[0] = 32;
                            if (zoneAddress >= 128)
                            {
                                zoneAddress = 128;
                            }
                            else
                            {
                                zoneAddress = 1;
                            }
                        }
                        RxData[1] = 3;
                        RxData[2] = 1;
                        // The cast keeps only the low eight bits of the address.
                        RxData[3] = (byte)zoneAddress;

                        // USB uses WriteChRp and serial uses SendGetChRpMessage, and both send the
                        // same 4-byte frame.
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            readSucceeded = channel.WriteChRp(ref RxData, 4);
                        }
                        else
                        {
                            readSucceeded = channel.SendGetChRpMessage(ref RxData, 4);
                        }

                        // The reply is read from the static ChRp.RxMsg, not from the local buffer.
                        // It is decoded only when byte 1 is 0 and byte 2 is 62.
                        if (readSucceeded && ChRp.RxMsg[1] == 0 && ChRp.RxMsg[2] == 62)
                        {
                            Copy_Response_To_Configuration_Object(ref ChRp.RxMsg, ref configObj);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadConfigurationsFromZone - DualZoneController", " ", ex.Message, DateTime.Now.ToString());
            }

            return readSucceeded;
        }

        /// <summary>
        /// Write configurations to zone
        /// </summary>
        /// <param name="channel"></param>
        /// <param name="selectedZone"></param>
        /// <param name="configObj"></param>
        /// <param name="connectedDZCID"></param>
        /// <returns>Result if zone was written</returns>
        public bool WriteConfigurationsToZone(ChRp channel, int selectedZone, ref EZPlus_Configuration_Object configObj, int connectedDZCID)
        {
            bool writeSucceeded = false;
            try
            {
                byte[] RxData = new byte[257];

                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                Thread.Sleep(0);
                if (channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        // Write_Configuration_Object_To_Module builds the whole frame in RxData,
                        // and byte 2 holds its payload length.
                        Write_Configuration_Object_To_Module(ref RxData, (byte)selectedZone, ref configObj, connectedDZCID);

                        // The send length is RxData[2] + 3. For example, a length byte of 62 sends
                        // 65 bytes. No reply content is checked here, so success means only that
                        // the transport call succeeded.
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            writeSucceeded = channel.WriteChRp(ref RxData, (byte)(RxData[2] + 3));
                        }
                        else
                        {
                            writeSucceeded = channel.SendGetChRpMessage(ref RxData, (byte)(RxData[2] + 3));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteConfigurationsToZone - DualZoneController", " ", ex.Message, DateTime.Now.ToString());
            }

            return writeSucceeded;
        }

        /// <summary>
        /// Copy controller response into configuration object structures
        /// </summary>
        /// <param name="RxData"></param>
        /// <param name="copyTo"></param>
        public void Copy_Response_To_Configuration_Object(ref byte[] RxData, ref EZPlus_Configuration_Object copyTo)
        {
            // Fields start at offset 3, after the header bytes the read checks. BitConverter reads
            // in machine byte order. Bytes 9 and 10 are not read.
            copyTo.Legacy_Address = BitConverter.ToUInt16(RxData, 3);
            copyTo.Config_AppCode = BitConverter.ToUInt16(RxData, 5);
            copyTo.Legacy_ZC_Type = RxData[7];
            copyTo.Legacy_Flags = RxData[8]; //Zone_Enabled is 1st bit

            copyTo.ZCS_Zone_Stop_Source = (Control_Signal_Source_e)RxData[11];
            // Byte 12 packs four 2-bit fields, from low to high: operation type, placement,
            // control mode and actuation. Example: 0x5A gives operation 2, placement 2, control
            // mode 1 and actuation 1.
            copyTo.ACE_Zone_OpType = (ACE_Operation_Type_e)(RxData[12] & 0x0003);
            copyTo.Zone_Placement = (Zone_Placement_Type_e)((RxData[12] & 0x000C) >> 2);
            copyTo.Zone_Control_Mode = (Zone_Control_Type_e)((RxData[12] & 0x0030) >> 4);
            copyTo.Zone_Actuation_Type = (Actuator_Drive_Type_e)((RxData[12] & 0x00C0) >> 6);

            // Byte 13 holds channel 1 in its low nibble and channel 2 in its high nibble.
            copyTo.PSS_Channel_1 = (Produced_Signal_Source_e)(RxData[13] & 0x0F);
            copyTo.PSS_Channel_2 = (Produced_Signal_Source_e)((RxData[13] & 0xF0) >> 4);

            // Byte 14 holds five one-bit flags in bits 0 to 4; bits 5 to 7 are ignored.
            copyTo.ZCS_Zone_Stop_Polarity = (Inverted_Type_e)(RxData[14] & 0x01);
            copyTo.Product_Flow = (Inverted_Type_e)((RxData[14] & 0x02) >> 1);
            copyTo.ACE_Swap_Logic = (ACE_Swap_Logic_Type_e)((RxData[14] & 0x04) >> 2); //Swap_Logic
            copyTo.PSS_Channel_0_Polarity = (Inverted_Type_e)((RxData[14] & 0x08) >> 3); //PSS_Ch0_Inverted
            copyTo.PSS_Channel_1_Polarity = (Inverted_Type_e)((RxData[14] & 0x10) >> 4);

            // Each PCS channel takes two bytes, from 15 to 22: a zone byte, then a byte with the
            // signal in its low nibble and the type in its high nibble. Example: 0x31 gives Signal
            // 1 and Type 3.
            copyTo.PCS_Channel_1.Zone = RxData[15];
            copyTo.PCS_Channel_1.Signal = (System_Signal_Channel_e)(RxData[16] & 0x0F);
            copyTo.PCS_Channel_1.Type = (byte)((RxData[16] & 0xF0) >> 4);

            copyTo.PCS_Channel_2.Zone = RxData[17];
            copyTo.PCS_Channel_2.Signal = (System_Signal_Channel_e)(RxData[18] & 0x0F);
            copyTo.PCS_Channel_2.Type = (byte)((RxData[18] & 0xF0) >> 4);

            copyTo.PCS_Channel_3.Zone = RxData[19];
            copyTo.PCS_Channel_3.Signal = (System_Signal_Channel_e)(RxData[20] & 0x0F);
            copyTo.PCS_Channel_3.Type = (byte)((RxData[20] & 0xF0) >> 4);

            copyTo.PCS_Channel_4.Zone = RxData[21];
            copyTo.PCS_Channel_4.Signal = (System_Signal_Channel_e)(RxData[22] & 0x0F);
            copyTo.PCS_Channel_4.Type = (byte)((RxData[22] & 0xF0) >> 4);

            copyTo.PSS_Channel_3 = (Produced_Signal_Source_e)(RxData[23] & 0x0F);
            copyTo.PSS_Channel_4 = (Produced_Signal_Source_e)((RxData[23] & 0xF0) >> 4);

            // Byte 24 holds the aux output source in its low nibble, then three enables and the
            // aux polarity in bits 4 to 7.
            copyTo.PSS_Aux_Port_Output = (Produced_Signal_Source_e)(RxData[24] & 0x0F);
            copyTo.Clone_Copy_Protect = (Enable_Type_e)(byte)((RxData[24] & 0x10) >> 4);
            copyTo.SWD_Parameter_Protect = (Enable_Type_e)(byte)((RxData[24] & 0x20) >> 5);
            copyTo.NBEZ_Brake_Zone = (Enable_Type_e)(byte)((RxData[24] & 0x40) >> 6);
            copyTo.PSS_Aux_Port_Polarity = (Inverted_Type_e)((RxData[24] & 0x80) >> 7);

            // Bytes 25 to 30 each hold one control signal source.
            copyTo.ZCS_Slug_Mode_Source = (Control_Signal_Source_e)RxData[25];
            copyTo.ZCS_Zone_Kill_Source = (Control_Signal_Source_e)RxData[26];
            copyTo.ZCS_Direction_Source = (Control_Signal_Source_e)RxData[27];
            copyTo.ZCS_Xdcr_ChB_Source = (Control_Signal_Source_e)RxData[28];
            copyTo.ZCS_Logic_Block_Source = (Control_Signal_Source_e)RxData[29];
            copyTo.ZCS_Zone_Wake_Up_Source = (Control_Signal_Source_e)RxData[30];

            // Byte 31 bits 0 to 5 hold the polarities for the sources in bytes 25 to 30, in the
            // same order. Bits 6 and 7 belong to PSS channels 2 and 3.
            copyTo.ZCS_Slug_Mode_Polarity = (Inverted_Type_e)(RxData[31] & 0x01);
            copyTo.ZCS_Zone_Kill_Polarity = (Inverted_Type_e)((RxData[31] & 0x02) >> 1);
            copyTo.ZCS_Direction_Polarity = (Inverted_Type_e)((RxData[31] & 0x04) >> 2);
            copyTo.ZCS_Xdcr_Chb_Polarity = (Inverted_Type_e)((RxData[31] & 0x08) >> 3);
            copyTo.ZCS_Logic_Block_Polarity = (Inverted_Type_e)((RxData[31] & 0x10) >> 4);
            copyTo.ZCS_Zone_Wake_Up_Polarity = (Inverted_Type_e)((RxData[31] & 0x20) >> 5);

            copyTo.PSS_Channel_2_Polarity = (Inverted_Type_e)((RxData[31] & 0x40) >> 6);
            copyTo.PSS_Channel_3_Polarity = (Inverted_Type_e)((RxData[31] & 0x80) >> 7);

            // Only one group is filled: four UInt32 values from bytes 32 to 47, or the servo
            // fields from bytes 51 to 54. The other group's fields keep their previous values, and
            // bytes 48 to 50 are never read.
            if (MainWindow.controllerIsBLDC == false)//Lexium Divert goes here
            {
                copyTo.Divert_ID_1 = BitConverter.ToUInt32(RxData, 32);
                copyTo.Divert_ID_2 = BitConverter.ToUInt32(RxData, 36);
                copyTo.Divert_Mask_1 = BitConverter.ToUInt32(RxData, 40);
                copyTo.Divert_Mask_2 = BitConverter.ToUInt32(RxData, 44);
            }
            else // Servo Divert gets it own setting
            {
                // Copying the 16 bits into an int gives RxData[51] | RxData[52] << 8 on any
                // machine. Example: 0x10 and 0x02 give 528.
                System.Collections.BitArray dzBA = new System.Collections.BitArray(new byte[2] { RxData[51], RxData[52] });
                int[] y = new int[1];
                dzBA.CopyTo(y, 0);
                copyTo.Servo_Rotation_Increment = (ushort)y[0];

                copyTo.Servo_Mode_Source = (BLDC_Control_Signal_Source_e)RxData[53];
                // Byte 54 holds the servo mode in bits 0 and 1 and its polarity in bit 2.
                copyTo.Servo_Mode = (Motor_Servo_Mode_e)(RxData[54] & 0x03);
                copyTo.Servo_Mode_Polarity = (byte)((RxData[54] >> 2) & 0x01);
            }
        }

        /// <summary>
        /// Returns true at the first byte where the live and offline logic block frames differ. It
        /// returns false when they match, or when an exception occurs before any difference is
        /// found.
        /// </summary>
        private bool CompareLogicBlockObjects()
        {
            bool logicIsDifferent = false;
            try
            {
                byte[] moduleSend = new byte[256];
                // Both frames are built with zone 1 and the same DZC id, so header bytes differ
                // only if the object contents change the length.
                Write_Logic_Block_Object_To_Module(ref moduleSend, 1, ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId); //want to send the zone that was selected
                // Each buffer is trimmed to RxData[2] + 5 bytes. If the two length bytes differ,
                // the loop stops at index 2, before it can run past the shorter array.
                Array.Resize(ref moduleSend, moduleSend[2] + 5);

                byte[] offlineSend = new byte[256];
                Write_Logic_Block_Object_To_Module(ref offlineSend, 1, ref MainWindow.dualZoneController.Offline_Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId);
                Array.Resize(ref offlineSend, offlineSend[2] + 5);

                for (int i = 0; i < moduleSend.Length; i++)
                {
                    if (moduleSend[i] != offlineSend[i])
                    {
                        logicIsDifferent = true;
                        break;
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CompareLogicBlockObjects - DualZoneController", " ", ex.Message, DateTime.Now.ToString());
            }

            return logicIsDifferent;
        }
    }
}
