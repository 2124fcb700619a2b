/*
 * Keeps one zone's enhanced-logic settings in byte fields, reads them from the zone controller and
 * writes them back. GetTrackingParameterInfo sends the two-byte request from ELogicRequest; on a
 * good reply, LoadELogicData copies fixed offsets of the reply into the fields.
 * WriteTrackingParameterInfo sends the 64-byte frame that the WriteELogic getter builds from the
 * same fields at the same offsets. Both go through the static ZoneController.SendReceive, picking
 * the remote or direct path from ZoneController.RemoteMode, and both log the exchange, so
 * properties edited after a read are sent by the next write.
 */
using System;




namespace PritaFen.Classes
{
    /// <summary>
    /// Each per-block array holds one entry per logic block, three blocks in all, except
    /// m_DivertIDMask, which has four bytes; the fields are protected and exposed by reference
    /// through the properties.
    /// </summary>
    public class EnhancedLogic
    {
        // Class Variables
        protected byte[] m_DivertIDMask = new byte[4];                                  // 4 Byte Array size
        protected byte[] m_InputSelectRegister1 = new byte[3];
        protected byte[] m_InputSelectRegister2 = new byte[3];
        protected byte[] m_OutputSelectRegister1 = new byte[3];
        protected byte[] m_OutputSelectRegister2 = new byte[3];
        protected byte[] m_SetMask = new byte[3];
        protected byte[] m_SetPattern = new byte[3];
        protected byte[] m_ClearMask = new byte[3];
        protected byte[] m_ClearPattern = new byte[3];
        protected byte[] m_QualifierMask = new byte[3];
        protected byte[] m_QualifierPattern = new byte[3];
        protected byte[] m_OutDelay = new byte[3];
        protected byte[] m_OutState = new byte[3];
        protected byte[] m_Flags = new byte[3];
        /// <summary>
        /// m_TimerHigh and m_TimerLow are the two bytes of each m_Timer entry; WriteELogic
        /// recomputes them from m_Timer, and LoadELogicData fills them from the reply and then
        /// rebuilds m_Timer.
        /// </summary>
        protected byte[] m_TimerHigh = new byte[3];
        protected byte[] m_TimerLow = new byte[3];
        /// <summary>
        /// Held as int but carried in two bytes, so only 0 to 65535 survives a write and a read.
        /// </summary>
        protected int[] m_Timer = new int[3];

        /// <summary>
        /// Both command buffers are reused: each getter rewrites its fixed bytes and returns the
        /// same array, so a caller holding an earlier result sees later rebuilds.
        /// </summary>
        protected byte[] m_ELogicRequest = new byte[2];
        protected byte[] m_WriteELogic = new byte[0x40];                                     // 64 byte array size
        /// <summary>
        /// Set from reply byte 2 by LoadELogicData; WriteELogic puts a fixed byte at that position
        /// instead, so SizeByte is never sent.
        /// </summary>
        protected byte m_SizeByte;
        protected byte m_ZoneLength;
        protected byte m_SpeedCode;


        #region Class Properties and Private Methods
        private byte[] ELogicRequest
        {
            get
            {
                m_ELogicRequest[0] = 0x20;
                m_ELogicRequest[1] = 0x06;
                return m_ELogicRequest;
            }
        }

        /// <summary>
        /// Rebuilds the whole 64-byte write frame on every get. Bytes 0 to 2 are fixed, 3 and 4
        /// carry the zone length and speed code, and 7 to 10 the divert mask, index 0 first. Bytes
        /// 5, 6 and 11 to 18 are zero, and 19 to 63 hold three 15-byte logic blocks.
        /// </summary>
        public byte[] WriteELogic
        {
            get
            {
                m_WriteELogic[0] = 0x21;
                m_WriteELogic[1] = 0x0e;
                m_WriteELogic[2] = 0x3d;
                m_WriteELogic[3] = m_ZoneLength;
                m_WriteELogic[4] = m_SpeedCode;
                m_WriteELogic[5] = 0x00;
                m_WriteELogic[6] = 0x00;
                m_WriteELogic[7] = m_DivertIDMask[0];
                m_WriteELogic[8] = m_DivertIDMask[1];
                m_WriteELogic[9] = m_DivertIDMask[2];
                m_WriteELogic[10] = m_DivertIDMask[3];
                m_WriteELogic[11] = 0x00;
                m_WriteELogic[12] = 0x00;
                m_WriteELogic[13] = 0x00;
                m_WriteELogic[14] = 0x00;
                m_WriteELogic[15] = 0x00;
                m_WriteELogic[16] = 0x00;
                m_WriteELogic[17] = 0x00;
                m_WriteELogic[18] = 0x00;

                // Block i starts at 19 + 15i: block 0 uses 19 to 33, block 1 uses 34 to 48, and
                // block 2 uses 49 to 63, the last index of the array, so a fourth block would
                // overrun it.
                for (int i = 0; i <= 2; i++)
                {
                    m_WriteELogic[19 + (15 * i)] = m_InputSelectRegister1[i];
                    m_WriteELogic[20 + (15 * i)] = m_InputSelectRegister2[i];
                    m_WriteELogic[21 + (15 * i)] = m_OutputSelectRegister1[i];
                    m_WriteELogic[22 + (15 * i)] = m_OutputSelectRegister2[i];
                    m_WriteELogic[23 + (15 * i)] = m_SetMask[i];
                    m_WriteELogic[24 + (15 * i)] = m_SetPattern[i];
                    m_WriteELogic[25 + (15 * i)] = m_ClearMask[i];
                    m_WriteELogic[26 + (15 * i)] = m_ClearPattern[i];
                    m_WriteELogic[27 + (15 * i)] = m_QualifierMask[i];
                    m_WriteELogic[28 + (15 * i)] = m_QualifierPattern[i];
                    m_WriteELogic[29 + (15 * i)] = m_OutDelay[i];
                    m_WriteELogic[30 + (15 * i)] = m_OutState[i];
                    m_WriteELogic[31 + (15 * i)] = m_Flags[i];
                    // The timer is sent low byte first: 4660 (0x1234) puts 0x34 at offset 32 and
                    // 0x12 at offset 33. Bits above 16 are dropped, so 70000 (0x11170) is sent as
                    // 0x1170, which is 4464.
                    m_TimerHigh[i] = (byte)((m_Timer[i] & 0xFF00) / 256);
                    m_TimerLow[i] = (byte)(m_Timer[i] & 0x00FF);
                    m_WriteELogic[32 + (15 * i)] = m_TimerLow[i];
                    m_WriteELogic[33 + (15 * i)] = m_TimerHigh[i];
                }
                return m_WriteELogic;
            }
        }

        public byte SizeByte
        {
            get
            {
                return m_SizeByte;
            }
            set
            {
                m_SizeByte = value;
            }
        }

        public byte ZoneLength
        {
            get
            {
                return m_ZoneLength;
            }
            set
            {
                m_ZoneLength = value;
            }
        }

        public byte SpeedCode
        {
            get
            {
                return m_SpeedCode;
            }
            set
            {
                m_SpeedCode = value;
            }
        }

        /// <summary>
        /// These array properties return and accept the arrays themselves, not copies. Changing an
        /// element through a getter alters what WriteELogic sends. An array set with fewer than 3
        /// entries (4 for DivertIDMask) makes WriteELogic and LoadELogicData throw
        /// IndexOutOfRangeException.
        /// </summary>
        public byte[] DivertIDMask
        {
            get
            {
                return m_DivertIDMask;
            }
            set
            {
                m_DivertIDMask = value;
            }
        }

        public byte[] InputSelectRegister1
        {
            get
            {
                return m_InputSelectRegister1;
            }
            set
            {
                m_InputSelectRegister1 = value;
            }
        }

        public byte[] InputSelectRegister2
        {
            get
            {
                return m_InputSelectRegister2;
            }
            set
            {
                m_InputSelectRegister2 = value;
            }
        }

        public byte[] OutputSelectRegister1
        {
            get
            {
                return m_OutputSelectRegister1;
            }
            set
            {
                m_OutputSelectRegister1 = value;
            }
        }

        public byte[] OutputSelectRegister2
        {
            get
            {
                return m_OutputSelectRegister2;
            }
            set
            {
                m_OutputSelectRegister2 = value;
            }
        }

        public byte[] SetMask
        {
            get
            {
                return m_SetMask;
            }
            set
            {
                m_SetMask = value;
            }
        }

        public byte[] SetPattern
        {
            get
            {
                return m_SetPattern;
            }
            set
            {
                m_SetPattern = value;
            }
        }

        public byte[] ClearMask
        {
            get
            {
                return m_ClearMask;
            }
            set
            {
                m_ClearMask = value;
            }
        }

        public byte[] ClearPattern
        {
            get
            {
                return m_ClearPattern;
            }
            set
            {
                m_ClearPattern = value;
            }
        }

        public byte[] QualifierMask
        {
            get
            {
                return m_QualifierMask;
            }
            set
            {
                m_QualifierMask = value;
            }
        }

        public byte[] QualifierPattern
        {
            get
            {
                return m_QualifierPattern;
            }
            set
            {
                m_QualifierPattern = value;
            }
        }

        public byte[] OutDelay
        {
            get
            {
                return m_OutDelay;
            }
            set
            {
                m_OutDelay = value;
            }
        }

        public byte[] OutState
        {
            get
            {
                return m_OutState;
            }
            set
            {
                m_OutState = value;
            }
        }

        public byte[] Flags
        {
            get
            {
                return m_Flags;
            }
            set
            {
                m_Flags = value;
            }
        }

        public int[] Timer
        {
            get
            {
                return m_Timer;
            }
            set
            {
                m_Timer = value;
            }
        }

        /// <summary>
        /// Reads the offsets WriteELogic writes, so the reply needs at least 64 bytes; bytes 0, 1,
        /// 5, 6 and 11 to 18 are not read.
        /// </summary>
        private void LoadELogicData(byte[] ReturnByteData)
        {
            try
            {
                m_SizeByte = ReturnByteData[2];
                m_ZoneLength = ReturnByteData[3];
                m_SpeedCode = ReturnByteData[4];
                m_DivertIDMask[0] = ReturnByteData[7];
                m_DivertIDMask[1] = ReturnByteData[8];
                m_DivertIDMask[2] = ReturnByteData[9];
                m_DivertIDMask[3] = ReturnByteData[10];
                for (int i = 0; i <= 2; i++)
                {
                    m_InputSelectRegister1[i] = ReturnByteData[19 + (15 * i)];
                    m_InputSelectRegister2[i] = ReturnByteData[20 + (15 * i)];
                    m_OutputSelectRegister1[i] = ReturnByteData[21 + (15 * i)];
                    m_OutputSelectRegister2[i] = ReturnByteData[22 + (15 * i)];
                    m_SetMask[i] = ReturnByteData[23 + (15 * i)];
                    m_SetPattern[i] = ReturnByteData[24 + (15 * i)];
                    m_ClearMask[i] = ReturnByteData[25 + (15 * i)];
                    m_ClearPattern[i] = ReturnByteData[26 + (15 * i)];
                    m_QualifierMask[i] = ReturnByteData[27 + (15 * i)];
                    m_QualifierPattern[i] = ReturnByteData[28 + (15 * i)];
                    m_OutDelay[i] = ReturnByteData[29 + (15 * i)];
                    m_OutState[i] = ReturnByteData[30 + (15 * i)];
                    m_Flags[i] = ReturnByteData[31 + (15 * i)];
                    m_TimerLow[i] = ReturnByteData[32 + (15 * i)];
                    m_TimerHigh[i] = ReturnByteData[33 + (15 * i)];
                    // Rebuilds the timer from the low byte and then the high byte: 0x34 at 32 and
                    // 0x12 at 33 give 0x12 * 256 + 0x34 = 4660.
                    m_Timer[i] = (m_TimerHigh[i] * 256) + (m_TimerLow[i] + 0x00);
                }
            }
            catch (Exception e)
            {
                // Exceptions stop here and are only logged, so the caller is not told; fields
                // assigned before the failing index keep their new values, and the rest keep their
                // old ones.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadELogicData - EnhancedLogic",
                " ", e.Message, DateTime.Now.ToString());
            }
        }
        #endregion

        #region Class Methods
        /// <summary> 
        /// Enhanced Logic parameter interface  
        /// This FUNCTION 20h retrieves information which keeps track of the product as it moves between zones.
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        public bool GetTrackingParameterInfo(int LocalAddress, int RemoteAddress)
        {
            // Starts false, so an exception anywhere in the try leaves the method returning false.
            bool statusOk = false;

            try
            {
                // Get zone's Enhanced Logic configuration
                byte[] requestByteCmd = this.ELogicRequest;

                // Create query & instantiate returnByte to byte array for USB or remote operation
                SendReceiveUSB SendReceiveTemp = ZoneController.SendReceive;

                // Remote mode routes the request through AccessRemoteController with both
                // addresses; otherwise QueryDevice sends it and the addresses go unused. Either
                // way, the reply lands in the shared SendReceive.ReturnBytesNew.
                if (ZoneController.RemoteMode == true)
                {
                    SendReceiveTemp.ReturnBytesNew = SendReceiveTemp.AccessRemoteController(requestByteCmd, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceiveTemp.ReturnBytesNew = SendReceiveTemp.QueryDevice(requestByteCmd);
                }

                // The && chain short-circuits, so the reply bytes are indexed only when neither
                // timeout flag is set. A reply whose first or second byte is 0xFF counts as
                // failure, and a null or one-byte reply throws into the catch, so the method
                // returns false.
                if ((SendReceiveTemp.ReadTimeOut == false) &&
                    (SendReceiveTemp.RemoteTimeOut == false) &&
                    (SendReceiveTemp.ReturnBytesNew[0] != 0xFF) &&
                    (SendReceiveTemp.ReturnBytesNew[1] != 0xFF))
                {
                    // Load into fields from byte array
                    LoadELogicData(SendReceiveTemp.ReturnBytesNew);
                    // Set after LoadELogicData returns, and that method catches its own
                    // exceptions, so true means only that the reply passed the checks above.
                    statusOk = true;
                }
                else
                {
                    statusOk = false;
                }

                // Logs the request and reply for both outcomes; reading ELogicRequest again
                // rewrites the same two bytes. If an exception occurs earlier, this log is skipped
                // and only the exception log is written.
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "GetTrackingParameterInfo", ELogicRequest,
                                SendReceiveTemp.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception e)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetTrackingParameterInfo - EnhancedLogic",
               " ", e.Message, DateTime.Now.ToString());
            }

            return statusOk;

        }

        /// <summary> 
        /// Enhanced Logic parameter interface  
        /// This FUNCTION 21h writes information which keeps track of the product as it moves between zones.
        /// </summary>
        /// <param name="LocalAddress"></param>
        /// <param name="RemoteAddress"></param>
        public bool WriteTrackingParameterInfo(int LocalAddress, int RemoteAddress)
        {
            // Starts false, so an exception anywhere in the try leaves the method returning false.
            bool statusOk = false;

            try
            {
                // Create query & instantiate returnByte to byte array for USB or remote operation
                byte[] requestByteCmd = this.WriteELogic;
                SendReceiveUSB SendReceiveTemp = ZoneController.SendReceive;

                if (ZoneController.RemoteMode == true)
                {
                    SendReceiveTemp.ReturnBytesNew = SendReceiveTemp.AccessRemoteController(requestByteCmd, LocalAddress, RemoteAddress);
                }
                else
                {
                    SendReceiveTemp.ReturnBytesNew = SendReceiveTemp.QueryDevice(requestByteCmd);
                }

                // Same success test as GetTrackingParameterInfo; the reply is not examined beyond
                // its first two bytes.
                if (SendReceiveTemp.ReadTimeOut == false &&
                    SendReceiveTemp.RemoteTimeOut == false &&
                    (SendReceiveTemp.ReturnBytesNew[0] != 0xFF) &&
                    (SendReceiveTemp.ReturnBytesNew[1] != 0xFF))
                {
                    // No problems to report
                    statusOk = true;
                }
                else
                {
                    statusOk = false;
                }

                // Reading WriteELogic again rebuilds the same array from the same fields, so the
                // log shows the frame that was sent unless a field changed in between.
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "WriteTrackingParameterInfo", WriteELogic,
                                SendReceiveTemp.ReturnBytesNew, DateTime.Now.ToString());

            }
            catch (Exception e)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteTrackingParameterInfo - EnhancedLogic",
               " ", e.Message, DateTime.Now.ToString());
            }

            return statusOk;

        }
        #endregion
    }
}
