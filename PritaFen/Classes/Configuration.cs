using System;

namespace PritaFen.Classes
{
    /// <summary>
    /// This class contains code to manage the settings that configure the controller
    /// </summary>
    public class Configuration
    {
        // Variables to hold data in Configuration
        public byte[] m_ConfigRequest = new byte[2];
        /// <summary>
        /// These are reply bytes 5 and 6 in that order, and they are sent back unchanged by
        /// WriteAppCodeByte.
        /// </summary>
        protected byte[] m_AppCodeByte = new byte[2];
        /// <summary>
        /// This is copied from reply byte 2 on each successful read.
        /// </summary>
        protected byte m_SizeByte;
        protected long m_DeviceAddress;
        protected int m_AuxOutMode;                           // Used to indicate what will be done with watch dog indicator contacts
        protected int m_ZoneStopPolarity;                     // High = 0, Low = 1
        protected int m_CloneProtection;                      // Used to protect controller from having software settings copyed
        protected int m_AuxInMode;                            // Used to indicate how the aux can be used
        protected int m_AuxOutPolarity;                       // Normal = 0, Reverse = 1
        protected int m_TransOutPolarity;                     // Normal = 0, Reverse = 1
        protected int m_BlockedStoppedPolarity;               // Normal = 0, Reverse = 1
        protected int m_LogicOutPolarity;                     // Normal = 0, Reverse = 1
        /// <summary>
        /// Each channel is stored as a 4-bit value from 0 to 15, because two channels share a byte
        /// on the wire.
        /// </summary>
        protected int[] m_IOP = new int[8];                   // IOP channels 0 - 7
        /// <summary>
        /// The buffer holds 3 header bytes plus 4 packed channel bytes.
        /// </summary>
        protected byte[] m_WriteIOP = new byte[7];
        /// <summary>
        /// The buffer holds 3 header bytes plus 1 value byte. The other single-value write buffers
        /// have the same size for the same reason.
        /// </summary>
        protected byte[] m_WriteAuxInMode = new byte[4];
        protected byte[] m_WriteCloneProtection = new byte[4];
        protected byte[] m_WriteAuxOutPolarity = new byte[4];
        protected byte[] m_WriteTransOutPolarity = new byte[4];
        protected byte[] m_WriteBlockedStoppedPolarity = new byte[4];
        protected byte[] m_WriteLogicOutPolarity = new byte[4];
        protected byte[] m_WriteAuxOutMode = new byte[4];
        /// <summary>
        /// The buffer holds 3 header bytes plus the 2 application code bytes.
        /// </summary>
        protected byte[] m_WriteAppCodeByte = new byte[5];
        protected byte[] m_WriteZoneStopPolarity = new byte[4];
        /// <summary>
        /// Index 0 is set to -1 when the last read reply did not include divert IDs.
        /// </summary>
        protected int[] m_DivertID = new int[4];              // Divert ID 0 - 3
        /// <summary>
        /// The buffer holds 3 header bytes plus 4 divert ID bytes.
        /// </summary>
        protected byte[] m_WriteDivertID = new byte[7];
        /// <summary>
        /// This is the raw flags byte from reply byte 17, from which the IOP operation mode, force
        /// IOP and channel polarities are decoded. It is never sent back as a whole.
        /// </summary>
        protected byte m_EBlockFlags;                         // E-Block Flags
        /// <summary>
        /// This is held as a byte, so the int setter keeps only the low 8 bits of what it is given.
        /// </summary>
        protected byte m_IOPOperationMode;
        protected int m_ForceIOP;
        protected byte[] m_WriteIOPOperationMode = new byte[4];
        protected byte[] m_WriteForceIOP = new byte[4];
        protected int m_ChanAPolarity;
        protected int m_ChanBPolarity;
        protected byte[] m_WriteChanAPolarity = new byte[4];
        protected byte[] m_WriteChanBPolarity = new byte[4];

        /// <summary>
        /// Returns the size byte in the controller.
        /// </summary>
        public byte SizeByte { get { return m_SizeByte; } set { m_SizeByte = value; } }

        /// <summary>
        /// Returns the device address in the controller.
        /// </summary>
        public long DeviceAddress { get { return m_DeviceAddress; } set { m_DeviceAddress = value; } }

        /// <summary>
        /// Returns the application code of the controller.
        /// </summary>
        public byte[] AppCodeByte { get { return m_AppCodeByte; } set { m_AppCodeByte = value; } }

        /// <summary>
        /// Returns the Output mode setting of the controller.
        /// </summary>
        public int AuxOutMode { get { return m_AuxOutMode; } set { m_AuxOutMode = value; } }

        /// <summary>
        /// Returns the Zone Stop Mode of the controller.
        /// </summary>
        public int ZoneStopPolarity { get { return m_ZoneStopPolarity; } set { m_ZoneStopPolarity = value; } }

        /// <summary>
        /// Returns the Clone Protection Mode of the controller.
        /// </summary>
        public int CloneProtection { get { return m_CloneProtection; } set { m_CloneProtection = value; } }

        /// <summary>
        /// Returns the Aux Input Mode of the controller. Stop Event, Block Event or Bi Polar
        /// </summary>
        public int AuxInMode { get { return m_AuxInMode; } set { m_AuxInMode = value; } }

        /// <summary>
        /// Returns the Aux Output Polarity of the controller. Normal = 0, Reverse = 1
        /// </summary>
        public int AuxOutPolarity { get { return m_AuxOutPolarity; } set { m_AuxOutPolarity = value; } }

        /// <summary>
        /// Returns the Trans Output Polarity of the controller. Normal = 0, Reverse = 1
        /// </summary>
        public int TransOutPolarity { get { return m_TransOutPolarity; } set { m_TransOutPolarity = value; } }

        /// <summary>
        /// Returns the Blocked/Stopped Input Polarity of the controller. Normal = 0, Reverse = 1
        /// </summary>
        public int BlockedStoppedPolarity { get { return m_BlockedStoppedPolarity; } set { m_BlockedStoppedPolarity = value; } }

        /// <summary>
        /// Returns the Logic Output Polarity of the controller. Normal = 0, Reverse = 1
        /// </summary>
        public int LogicOutPolarity { get { return m_LogicOutPolarity; } set { m_LogicOutPolarity = value; } }

        /// <summary>
        /// Returns the IOP Channel Indicators of the controller.
        /// </summary>
        public int[] IOP { get { return m_IOP; } set { m_IOP = value; } }

        /// <summary>
        /// Returns the Diverter Id's of the controller.
        /// </summary>
        public int[] DivertID { get { return m_DivertID; } set { m_DivertID = value; } }

        /// <summary>
        /// The index of each route's ID in DivertID.
        /// </summary>
        public enum IORoute
        {
            Down0, Down1, Down2, Up0
        }

        /// <summary>
        /// Returns the IOP Modes of the controller.
        /// </summary>
        public int IOPOperationMode { get { return m_IOPOperationMode; } set { m_IOPOperationMode = (byte)value; } }

        /// <summary>
        /// Returns the Force IOP Mode of the controller.
        /// </summary>
        public int ForceIOP { get { return m_ForceIOP; } set { m_ForceIOP = value; } }

        /// <summary>
        /// Returns the Channel A Polarity of the controller.
        /// </summary>
        public int ChanAPolarity { get { return m_ChanAPolarity; } set { m_ChanAPolarity = value; } }

        /// <summary>
        /// Returns the Channel B Polarity of the controller.
        /// </summary>
        public int ChanBPolarity { get { return m_ChanBPolarity; } set { m_ChanBPolarity = value; } }

        /// <summary>
        /// This method loads all of the appropriate bytes from the controller.
        /// </summary>
        /// <param name="ReturnByteData">The array that holds the data from the controller.</param>
        private void LoadConfigData(byte[] ReturnByteData)
        {
            // Get the bytes
            try
            {
                // The caller checks bytes 0 and 1 of the reply for 255 before this runs, and the
                // settings start at byte 2. A reply shorter than 13 bytes throws part way through.
                // The fields already assigned keep their new values and the rest keep their
                // earlier ones.
                m_SizeByte = ReturnByteData[2];
                // The address is little-endian: byte 4 is the high byte and byte 3 the low byte.
                // For example, byte 3 = 0x34 and byte 4 = 0x12 give 0x12 * 256 + 0x34 = 0x1234 =
                // 4660. The result always lies between 0 and 65535.
                m_DeviceAddress = ReturnByteData[4] * 256 + ReturnByteData[3];
                m_AppCodeByte[0] = ReturnByteData[5];
                m_AppCodeByte[1] = ReturnByteData[6];

                // This reads bits 4 and 5 of byte 7, and dividing by 0x10 shifts them down, so the
                // result is 0 to 3. For example, byte 7 = 0x60 masks to 0x20 and gives 2, while
                // the same byte gives a zone stop polarity of 1 on the next line.
                m_AuxOutMode = (ReturnByteData[7] & 0x30) / 0x10;                   // 0x30 = 00110000
                m_ZoneStopPolarity = (ReturnByteData[7] & 0x40) / 0x40;             // 0x40 = 01000000
                // Bit 0 alone is already 0 or 1, so no division is needed.
                m_CloneProtection = (ReturnByteData[8] & 0x01);
                // This reads bits 1 to 3 of byte 8, divided by 2, so the result is 0 to 7. Bit 0
                // of the same byte is the clone protection flag read above. For example, byte 8 =
                // 0x0B gives clone protection 1 and aux input mode 0x0A / 2 = 5.
                m_AuxInMode = (ReturnByteData[8] & 0x0E) / 0x02;                    // 0x0E = 00001110
                // Bits 4 to 7 of byte 8 are single-bit polarity flags. Each is divided by its own
                // mask, so the result is 0 or 1.
                m_AuxOutPolarity = (ReturnByteData[8] & 0x10) / 0x10;               // 0x10 = 00010000
                m_TransOutPolarity = (ReturnByteData[8] & 0x20) / 0x20;             // 0x20 = 00100000
                m_BlockedStoppedPolarity = (ReturnByteData[8] & 0x40) / 0x40;       // 0x40 = 01000000
                m_LogicOutPolarity = (ReturnByteData[8] & 0x80) / 0x80;             // 0x80 = 10000000

                // Bytes 9 to 12 each pack two channels. The low nibble is the even channel and the
                // high nibble the odd one, so each value is 0 to 15. For example, byte 9 = 0x3A
                // gives IOP[0] = 10 and IOP[1] = 3.
                m_IOP[0] = ReturnByteData[9] & 0x0F;
                m_IOP[1] = (ReturnByteData[9] & 0xF0) / 0x10;
                m_IOP[2] = ReturnByteData[10] & 0x0F;
                m_IOP[3] = (ReturnByteData[10] & 0xF0) / 0x10;
                m_IOP[4] = ReturnByteData[11] & 0x0F;
                m_IOP[5] = (ReturnByteData[11] & 0xF0) / 0x10;
                m_IOP[6] = ReturnByteData[12] & 0x0F;
                m_IOP[7] = (ReturnByteData[12] & 0xF0) / 0x10;

                // The divert IDs and E-Block flags are decoded only when the reply's last index is
                // above 16, which means it holds at least 18 bytes. Otherwise the else branch sets
                // defaults in their place.
                if (ReturnByteData.GetUpperBound(0) > 16)
                {
                    m_DivertID[0] = ReturnByteData[13];
                    m_DivertID[1] = ReturnByteData[14];
                    m_DivertID[2] = ReturnByteData[15];
                    m_DivertID[3] = ReturnByteData[16];
                    // Reply bytes 13 to 16 are the divert IDs, 0 to 255 each, and byte 17 holds
                    // the E-Block flags.
                    m_EBlockFlags = ReturnByteData[17];
                    // The E-Block flags hold the IOP operation mode in bits 0 to 2 (0 to 7), the
                    // force IOP flag in bit 3, channel A polarity in bit 5 and channel B polarity
                    // in bit 6. Bits 4 and 7 are not decoded.
                    m_IOPOperationMode = (byte)(m_EBlockFlags & 0x07);
                    // This is stored as 0 or 1 rather than the masked value 0x08, which is the
                    // same form WriteForceIOP sends.
                    m_ForceIOP = (m_EBlockFlags & 0x08) == 0x08 ? 1 : 0;

                    // Channel A is bit 5 and channel B is bit 6, each stored as 0 or 1.
                    m_ChanAPolarity = (m_EBlockFlags & 0x20) == 0x20 ? 1 : 0;
                    m_ChanBPolarity = (m_EBlockFlags & 0x40) == 0x40 ? 1 : 0;
                }
                else
                {
                    // A value of -1 in the first divert ID marks that the reply carried no divert
                    // IDs, and the other three stay 0. WriteDivertID casts these to byte, so -1
                    // would go out as 255.
                    m_DivertID[0] = -1;
                    m_DivertID[1] = 0;
                    m_DivertID[2] = 0;
                    m_DivertID[3] = 0;
                    m_IOPOperationMode = 0;
                    m_EBlockFlags = 0;
                    m_ChanAPolarity = 0;
                    m_ChanBPolarity = 0;
                }
            }
            catch (Exception ex)
            {
                // Index errors from a short reply land here and are logged rather than thrown, as
                // everywhere else in this class.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadConfigData - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// This query sends the Configuration Request to the controller(s)
        /// </summary>
        private byte[] ConfigRequest
        {
            // Every request starts with a command byte: 32 for this read and 33 for all the writes
            // below. Each getter fills and returns the same field array on every call, so a caller
            // that keeps the reference shares it with later calls.
            get
            {
                m_ConfigRequest[0] = 32;
                m_ConfigRequest[1] = 3;
                return m_ConfigRequest;
            }
        }

        /// <summary>
        /// This query sends the Aux Input Mode to the controller.
        /// </summary>
        private byte[] WriteAuxInMode
        {
            get
            {
                // A write is laid out as 33, then the code of the setting, then the number of
                // value bytes that follow (1 here), then the value. The value is cast to byte, so
                // only the low 8 bits of the int are sent.
                m_WriteAuxInMode[0] = 33;
                m_WriteAuxInMode[1] = 3;
                m_WriteAuxInMode[2] = 1;
                m_WriteAuxInMode[3] = (byte)m_AuxInMode;
                return m_WriteAuxInMode;
            }
        }

        /// <summary>
        /// This query sends the Clone Protection Mode to the controller.
        /// </summary>
        private byte[] WriteCloneProtection
        {
            get
            {
                m_WriteCloneProtection[0] = 33;
                m_WriteCloneProtection[1] = 4;
                m_WriteCloneProtection[2] = 1;
                m_WriteCloneProtection[3] = (byte)m_CloneProtection;
                return m_WriteCloneProtection;
            }
        }

        /// <summary>
        /// This query sends the IOP Channel Indicators to the controller.
        /// </summary>
        private byte[] WriteIOP
        {
            get
            {
                m_WriteIOP[0] = 33;
                m_WriteIOP[1] = 5;
                // Four value bytes follow, one per pair of channels, so the buffer holds 3 header
                // bytes plus 4.
                m_WriteIOP[2] = 4;
                // This is the inverse of the unpacking in LoadConfigData. The even channel goes in
                // the low nibble, and the odd channel is multiplied by 0x10 into the high nibble.
                // For example, IOP[0] = 10 and IOP[1] = 3 give 10 + 48 = 58 = 0x3A. Each value
                // must stay within 0 to 15, since a larger one spills into the neighbouring nibble
                // and the byte cast drops anything above 255.
                m_WriteIOP[3] = (byte)(m_IOP[0] + (m_IOP[1] * 0x10));
                m_WriteIOP[4] = (byte)(m_IOP[2] + (m_IOP[3] * 0x10));
                m_WriteIOP[5] = (byte)(m_IOP[4] + (m_IOP[5] * 0x10));
                m_WriteIOP[6] = (byte)(m_IOP[6] + (m_IOP[7] * 0x10));
                return m_WriteIOP;
            }
        }

        /// <summary>
        /// This query sends the Aux Out Polarity  to the controller.
        /// </summary>
        private byte[] WriteAuxOutPolarity
        {
            get
            {
                m_WriteAuxOutPolarity[0] = 33;
                m_WriteAuxOutPolarity[1] = 6;
                m_WriteAuxOutPolarity[2] = 1;
                m_WriteAuxOutPolarity[3] = (byte)m_AuxOutPolarity;
                return m_WriteAuxOutPolarity;
            }
        }

        /// <summary>
        /// This query sends the Transducer Out Polarity  to the controller.
        /// </summary>
        private byte[] WriteTransOutPolarity
        {
            get
            {
                m_WriteTransOutPolarity[0] = 33;
                m_WriteTransOutPolarity[1] = 7;
                m_WriteTransOutPolarity[2] = 1;
                m_WriteTransOutPolarity[3] = (byte)m_TransOutPolarity;
                return m_WriteTransOutPolarity;
            }
        }

        /// <summary>
        /// This query sends the Blocked/Stopped Polarity  to the controller.
        /// </summary>
        private byte[] WriteBlockedStoppedPolarity
        {
            get
            {
                m_WriteBlockedStoppedPolarity[0] = 33;
                m_WriteBlockedStoppedPolarity[1] = 8;
                m_WriteBlockedStoppedPolarity[2] = 1;
                m_WriteBlockedStoppedPolarity[3] = (byte)m_BlockedStoppedPolarity;
                return m_WriteBlockedStoppedPolarity;
            }
        }

        /// <summary>
        /// This query sends the Logic Out Polarity to the controller.
        /// </summary>
        private byte[] WriteLogicOutPolarity
        {
            get
            {
                m_WriteLogicOutPolarity[0] = 33;
                m_WriteLogicOutPolarity[1] = 9;
                m_WriteLogicOutPolarity[2] = 1;
                m_WriteLogicOutPolarity[3] = (byte)m_LogicOutPolarity;
                return m_WriteLogicOutPolarity;
            }
        }

        /// <summary>
        /// This query sends the Aux Out Mode to the controller.
        /// </summary>
        private byte[] WriteAuxOutMode
        {
            get
            {
                m_WriteAuxOutMode[0] = 33;
                m_WriteAuxOutMode[1] = 10;
                m_WriteAuxOutMode[2] = 1;
                m_WriteAuxOutMode[3] = (byte)m_AuxOutMode;
                return m_WriteAuxOutMode;
            }
        }

        /// <summary>
        /// This query sends the Application Code Bytes to the controller.
        /// </summary>
        private byte[] WriteAppCodeByte
        {
            get
            {
                m_WriteAppCodeByte[0] = 33;
                m_WriteAppCodeByte[1] = 11;
                // Two value bytes follow, holding the application code in the same order it was
                // read from reply bytes 5 and 6.
                m_WriteAppCodeByte[2] = 2;
                m_WriteAppCodeByte[3] = m_AppCodeByte[0];
                m_WriteAppCodeByte[4] = m_AppCodeByte[1];
                return m_WriteAppCodeByte;
            }
        }

        /// <summary>
        /// This query sends the Zone Stop Output Polarity  to the controller.
        /// </summary>
        private byte[] WriteZoneStopPolarity
        {
            get
            {
                m_WriteZoneStopPolarity[0] = 33;
                m_WriteZoneStopPolarity[1] = 12;
                m_WriteZoneStopPolarity[2] = 1;
                m_WriteZoneStopPolarity[3] = (byte)m_ZoneStopPolarity;
                return m_WriteZoneStopPolarity;
            }
        }

        /// <summary>
        /// This query sends the Divert ID's to the controller.
        /// </summary>
        private byte[] WriteDivertID
        {
            get
            {
                m_WriteDivertID[0] = 33;
                m_WriteDivertID[1] = 15;
                // Four value bytes follow, one per divert ID. Each ID is sent as its low 8 bits,
                // so the usable range is 0 to 255.
                m_WriteDivertID[2] = 4;
                m_WriteDivertID[3] = (byte)m_DivertID[0];
                m_WriteDivertID[4] = (byte)m_DivertID[1];
                m_WriteDivertID[5] = (byte)m_DivertID[2];
                m_WriteDivertID[6] = (byte)m_DivertID[3];
                return m_WriteDivertID;
            }
        }

        /// <summary>
        /// This query sends the Force IOP Mode to the controller.
        /// </summary>
        private byte[] WriteForceIOP
        {
            get
            {
                m_WriteForceIOP[0] = 33;
                m_WriteForceIOP[1] = 16;
                m_WriteForceIOP[2] = 1;
                m_WriteForceIOP[3] = (byte)m_ForceIOP;
                return m_WriteForceIOP;
            }
        }

        /// <summary>
        /// This query sends the IOP Operation Mode to the controller.
        /// </summary>
        private byte[] WriteIOPOperationMode
        {
            get
            {
                m_WriteIOPOperationMode[0] = 33;
                m_WriteIOPOperationMode[1] = 17;
                m_WriteIOPOperationMode[2] = 1;
                // This is already a byte, because the IOPOperationMode setter casts on assignment.
                // A value above 255 is truncated there rather than here.
                m_WriteIOPOperationMode[3] = m_IOPOperationMode;
                return m_WriteIOPOperationMode;
            }
        }

        /// <summary>
        /// This query sends the Channel A Polarity to the controller.
        /// </summary>
        private byte[] WriteChanAPolarity
        {
            get
            {
                m_WriteChanAPolarity[0] = 33;
                m_WriteChanAPolarity[1] = 18;
                m_WriteChanAPolarity[2] = 1;
                m_WriteChanAPolarity[3] = (byte)m_ChanAPolarity;
                return m_WriteChanAPolarity;
            }
        }

        /// <summary>
        /// This query sends the Channel B Polarity to the controller.
        /// </summary>
        private byte[] WriteChanBPolarity
        {
            get
            {
                m_WriteChanBPolarity[0] = 33;
                m_WriteChanBPolarity[1] = 19;
                m_WriteChanBPolarity[2] = 1;
                m_WriteChanBPolarity[3] = (byte)m_ChanBPolarity;
                return m_WriteChanBPolarity;
            }
        }

        /// <summary>
        /// This method sends the Configuration (read) Request to the controller(s) and sets the appropriate variables.
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns>bool</returns>
        public bool GetConfigInfo(int LocalAddress, int RemoteAddress)
        {
            // This stays false unless the reply passes the checks below, including when an
            // exception is caught.
            bool Success = false;
            try
            {
                byte[] WriteData = ConfigRequest;
                // Every exchange goes through the one shared SendReceive object, whose
                // ReturnBytesNew is replaced on each call. The reply must therefore be used before
                // another exchange starts.
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                // LocalAddress and RemoteAddress are used only in remote mode. A direct USB query
                // sends the request bytes as they are.
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                // Both timeout flags are tested first, and && stops at the first false test, so a
                // timed-out exchange never indexes the reply. If either of the first two reply
                // bytes is 255, the exchange counts as failed. A null or one-byte reply throws
                // here and is caught below, so the method returns false.
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    LoadConfigData(SendReceive.ReturnBytesNew);
                    Success = true;
                }
                // The ConfigRequest getter runs again for the log and refills the same buffer with
                // the same two bytes, so the logged request matches what was sent. The exchange is
                // logged whether or not it passed the checks, but not when an exception is thrown
                // before this line.
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "ReadConfiguration", ConfigRequest, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetConfigInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }

            return Success;
        }

        /// <summary>
        /// This method sends the Aux Input Mode to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns>bool</returns>
        public bool WriteAuxInModeInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteAuxInMode;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                // Success only means the controller answered without a timeout and without 255 in
                // its first two bytes. The reply is not compared with what was written, and the
                // settings are not read back.
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                // The getter is called again to build the logged request, which refills the same
                // buffer from the current field value.
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SetAuxInputMode", WriteAuxInMode, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteAuxInModeInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the Zone Stop Output Polarity to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteZoneStopPolarityInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteZoneStopPolarity;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SetZoneStopPolarity", WriteZoneStopPolarity, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteZoneStopPolarityInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the Aux Output Mode to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteAuxOutModeInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteAuxOutMode;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SetAuxOutputMode", WriteAuxOutMode, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteAuxOutModeInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the Aux Output Polarity to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteAuxOutPolarityInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteAuxOutPolarity;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SetAuxOutPolarity", WriteAuxOutPolarity, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteAuxOutPolarityInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }

            return Success;
        }

        /// <summary>
        /// This method sends the Transducer Output Polarity to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteTransOutPolarityInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteTransOutPolarity;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SetTransducerOutPolarity", WriteTransOutPolarity, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteTransOutPolarityInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }

            return Success;
        }

        /// <summary>
        /// This method sends the Blocked/Stopped Input Polarity to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteBlockedStoppedPolarityInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteBlockedStoppedPolarity;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SetBlocked/StoppedPolarity", WriteBlockedStoppedPolarity, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteBlockedStoppedPolarityInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the Logic Output Polarity to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteLogicOutPolarityInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteLogicOutPolarity;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SetLogicOutPolarity", WriteLogicOutPolarity, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteLogicOutPolarityInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the Clone Protection Mode to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteCloneProtectionInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteCloneProtection;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SetCloneProtection", WriteCloneProtection, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteCloneProtectionInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the IOP Channels to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteIOPInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteIOP;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SetIOPChannels", WriteIOP, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteIOPInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the Divert ID's to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteDivertIDInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteDivertID;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "WriteDivertID", WriteDivertID, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteDivertIDInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the Force IOP Mode to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteForceIOPInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteForceIOP;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "WriteForceIOPInfo", WriteForceIOP, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteForceIOPInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the IOP Operation Mode to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteIOPOperationModeInfo(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteIOPOperationMode;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "WriteIOPOperationModeInfo", WriteIOPOperationMode, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteIOPOperationModeInfo - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the Channel A Polarity to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteChannelAPolarity(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteChanAPolarity;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "WriteChannelAPolarity", WriteChanAPolarity, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteChannelAPolarity - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }

        /// <summary>
        /// This method sends the Channel B Polarity to the controller(s).
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        /// <returns></returns>
        public bool WriteChannelBPolarity(int LocalAddress, int RemoteAddress)
        {
            bool Success = false;
            try
            {
                byte[] WriteData = WriteChanBPolarity;
                SendReceiveUSB SendReceive = ZoneController.SendReceive;
                if (ZoneController.RemoteMode == true)
                {
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(WriteData, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(WriteData);
                }
                if ((!SendReceive.ReadTimeOut) && (!SendReceive.RemoteTimeOut) && (SendReceive.ReturnBytesNew[0] != 255) && (SendReceive.ReturnBytesNew[1] != 255))
                {
                    Success = true;
                }
                else
                {
                    Success = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "WriteChannelBPolarity", WriteChanBPolarity, SendReceive.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteChannelBPolarity - Configuration", " ", ex.Message, DateTime.Now.ToString());
            }
            return Success;
        }
    }
}
