/*
 * Holds the decoded status of a zone controller. A two-byte status query goes out through
 * ZoneController.SendReceive, and bytes 2 to 5 of the reply are unpacked into per-flag byte fields
 * plus a scaled line voltage, exposed through read-only properties. GetDeviceStatus routes the
 * query to the remote or the local controller, and decodes only when neither timeout flag is set
 * and neither of the first two reply bytes is 0xFF. GetStatusForTracking queries the local device
 * and checks only the read timeout. A failed request leaves every field at its previous value, so
 * callers must check the returned bool before reading the properties.
 */
using PritaFen.Screens;
using System;


namespace PritaFen.Classes
{
    public class DeviceStatus
    {
        /// <summary>
        /// One buffer is reused for every query instead of allocating a new one per request.
        /// </summary>
        protected byte[] m_StatusRequest = new byte[2];
        /// <summary>
        /// Each flag field holds the bits its mask selects from one reply byte, divided down by
        /// that bit's power of two.
        /// </summary>
        protected byte m_DriveOpen;           //eDriverOpen
        protected byte m_LowVoltage;          //eUnderVoltage
        protected byte m_ShortCircuit;        //eShortCircuit
        protected byte m_DriveStatus;         //eDriveStatus
        protected byte m_SleepStatus;         //eSleepStatus
        protected byte m_JamStatus;           //eJamStatus
        protected byte m_ZoneFull;            //eZoneFull
        protected byte m_LongBox;             //eLongBox
        protected byte m_Down2Drive;          //eDown2Drive
        protected byte m_Down2Full;           //eDown2Full
        protected byte m_Down1Drive;          //eDown1Drive
        protected byte m_Down1Full;           //eDown1Full
        protected byte m_Up2Drive;            //eUp2Drive
        protected byte m_Up2Full;             //eUp2Full
        protected byte m_Up1Drive;            //eUp1Drive
        protected byte m_Up1Full;             //eUp1Full
        protected byte m_ZoneIsInfeed;        //eZoneIsInfeed
        protected byte m_ZoneIsDischarge;     //eZoneIsDischarge
        protected byte m_StandardEnhanced;    //eStandardEnhanced
        protected byte m_ActiveSlug;          //eActivSlug
        protected byte m_SlugNode;            //eSlugNode
        protected byte m_DirectionNode;       //eDirectionNode
        protected byte m_SlugSignalType;      //eSlugSignalType
        protected byte m_DirectionState;      //eDirectionState
        protected float m_LineVoltage;

        private byte[] StatusRequest
        {
            get
            {
                // Both bytes are rewritten on every read, so each request starts from the same
                // two-byte message even if the shared buffer was altered.
                m_StatusRequest[0] = (byte)ZoneController.eQueryType.eQueryStatus;
                m_StatusRequest[1] = 0x0;
                return m_StatusRequest;
            }
        }

        /// <summary>
        /// Each property returns the value from the most recent successful decode, or 0 before any
        /// decode has happened.
        /// </summary>
        public byte DriveOpen
        {
            get { return m_DriveOpen; }
        }

        public byte LowVoltage
        {
            get { return m_LowVoltage; }
        }

        public byte ShortCircuit
        {
            get { return m_ShortCircuit; }
        }

        public byte DriveStatus
        {
            get { return m_DriveStatus; }
        }

        public byte SleepStatus
        {
            get { return m_SleepStatus; }
        }

        public byte JamStatus
        {
            get { return m_JamStatus; }
        }

        public byte ZoneFull
        {
            get { return m_ZoneFull; }
        }

        public byte LongBox
        {
            get { return m_LongBox; }
        }

        public byte Down2Drive
        {
            get { return m_Down2Drive; }
        }

        public byte Down2Full
        {
            get { return m_Down2Full; }
        }

        public byte Down1Drive
        {
            get { return m_Down1Drive; }
        }

        public byte Down1Full
        {
            get { return m_Down1Full; }
        }

        public byte Up2Drive
        {
            get { return m_Up2Drive; }
        }

        public byte Up2Full
        {
            get { return m_Up2Full; }
        }

        public byte Up1Drive
        {
            get { return m_Up1Drive; }
        }

        public byte Up1Full
        {
            get { return m_Up1Full; }
        }

        public byte ZoneIsInfeed
        {
            get { return m_ZoneIsInfeed; }
        }

        public byte ZoneIsDischarge
        {
            get { return m_ZoneIsDischarge; }
        }

        public byte StandardEnhanced
        {
            get { return m_StandardEnhanced; }
        }

        public byte ActiveSlug
        {
            get { return m_ActiveSlug; }
        }

        public byte SlugNode
        {
            get { return m_SlugNode; }
        }

        public byte DirectionNode
        {
            get { return m_DirectionNode; }
        }

        public byte SlugSignalType
        {
            get { return m_SlugSignalType; }
        }

        public byte DirectionState
        {
            get { return m_DirectionState; }
        }

        public float LineVoltage
        {
            get { return m_LineVoltage; }
        }

        /// <summary>
        /// The reply must hold at least 6 bytes: flags in bytes 2 to 4 and the voltage in byte 5. A
        /// shorter reply throws, which is logged, and the fields assigned before the failing index
        /// keep their new values.
        /// </summary>
        private void LoadStatusData(byte[] ReturnByteData)
        {
            try
            {
                // The divisor rises from 1 to 128 across each byte, so a mask that selects the
                // matching single bit gives 0 or 1. For example, reply byte 0x06 with a mask of
                // 0x02 gives 2, and 2 divided by 2 gives 1.
                m_DriveOpen = ((byte)(ReturnByteData[2] & (byte)(ZoneController.eStatusMask.eMaskDriverOpen)));
                m_LowVoltage = (byte)((ReturnByteData[2] & (byte)(ZoneController.eStatusMask.eMaskUnderVoltage)) / 2);
                m_ShortCircuit = (byte)((ReturnByteData[2] & (byte)(ZoneController.eStatusMask.eMaskShortCircuit)) / 4);
                m_DriveStatus = (byte)((ReturnByteData[2] & (byte)(ZoneController.eStatusMask.eMaskDriveStatus)) / 8);
                m_SleepStatus = (byte)((ReturnByteData[2] & (byte)(ZoneController.eStatusMask.eMaskSleepStatus)) / 16);
                m_JamStatus = (byte)((ReturnByteData[2] & (byte)(ZoneController.eStatusMask.eMaskJamStatus)) / 32);
                m_ZoneFull = (byte)((ReturnByteData[2] & (byte)(ZoneController.eStatusMask.eMaskZoneFull)) / 64);
                m_LongBox = (byte)((ReturnByteData[2] & (byte)(ZoneController.eStatusMask.eMaskLongBox)) / 128);

                m_Down2Drive = ((byte)(ReturnByteData[3] & (byte)(ZoneController.eStatusMask.eMaskDown2Drive)));
                m_Down2Full = (byte)((ReturnByteData[3] & (byte)(ZoneController.eStatusMask.eMaskDown2Full)) / 2);
                m_Down1Drive = (byte)((ReturnByteData[3] & (byte)(ZoneController.eStatusMask.eMaskDown1Drive)) / 4);
                m_Down1Full = (byte)((ReturnByteData[3] & (byte)(ZoneController.eStatusMask.eMaskDown1Full)) / 8);
                m_Up2Drive = (byte)((ReturnByteData[3] & (byte)(ZoneController.eStatusMask.eMaskUp2Drive)) / 16);
                m_Up2Full = (byte)((ReturnByteData[3] & (byte)(ZoneController.eStatusMask.eMaskUp2Full)) / 32);
                m_Up1Drive = (byte)((ReturnByteData[3] & (byte)(ZoneController.eStatusMask.eMaskUp1Drive)) / 64);
                m_Up1Full = (byte)((ReturnByteData[3] & (byte)(ZoneController.eStatusMask.eMaskUp1Full)) / 128);

                m_ZoneIsInfeed = ((byte)(ReturnByteData[4] & (byte)(ZoneController.eStatusMask.eMaskZoneIsInfeed)));
                m_ZoneIsDischarge = (byte)((ReturnByteData[4] & (byte)(ZoneController.eStatusMask.eMaskZoneIsDischarge)) / 2);
                m_StandardEnhanced = (byte)((ReturnByteData[4] & (byte)(ZoneController.eStatusMask.eMaskStandardEnhanced)) / 4);
                m_ActiveSlug = (byte)((ReturnByteData[4] & (byte)(ZoneController.eStatusMask.eMaskActiveSlug)) / 8);
                m_SlugNode = (byte)((ReturnByteData[4] & (byte)(ZoneController.eStatusMask.eMaskSlugNode)) / 16);
                m_DirectionNode = (byte)((ReturnByteData[4] & (byte)(ZoneController.eStatusMask.eMaskDirectionNode)) / 32);
                m_SlugSignalType = (byte)((ReturnByteData[4] & (byte)(ZoneController.eStatusMask.eMaskSlugSignalType)) / 64);
                m_DirectionState = (byte)((ReturnByteData[4] & (byte)(ZoneController.eStatusMask.eMaskDirectionState)) / 128);

                // Scales the raw byte by 0.137: a raw 100 gives 13.7, and the maximum raw 255
                // gives about 34.9.
                m_LineVoltage = (float)(ReturnByteData[5] * (double)(0.137));
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadStatusData - Device Status", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        public bool GetStatusForTracking()
        {
            bool retVal = false;

            try
            {
                var LocalQuery = StatusRequest;
                var SendReceive = ZoneController.SendReceive;

                // The value QueryDevice returns is discarded, and decoding reads
                // SendReceive.ReturnBytesNew instead. No remote routing and no 0xFF check are done
                // here.
                SendReceive.QueryDevice(LocalQuery);

                if (!SendReceive.ReadTimeOut)
                {
                    LoadStatusData(SendReceive.ReturnBytesNew);
                    retVal = true;
                }
                else
                    retVal = false;

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetStatusForTracking - Device Status", " ", ex.Message, System.DateTime.Now.ToString());
            }

            return retVal;
        }

        public bool GetDeviceStatus(int LocalAddress, int RemoteAddress)
        {
            bool retVal = false;

            try
            {
                var LocalQuery = this.StatusRequest;
                var SendReceive = ZoneController.SendReceive;

                //Send the request message to the zone controller and get back the status bytes.
                if (ZoneController.RemoteMode)
                    SendReceive.ReturnBytesNew = SendReceive.AccessRemoteController(LocalQuery, LocalAddress, RemoteAddress);
                else
                    SendReceive.ReturnBytesNew = SendReceive.QueryDevice(LocalQuery);

                // Either timeout flag means failure; the fields keep their previous values.
                if (!SendReceive.ReadTimeOut && !SendReceive.RemoteTimeOut)
                {
                    // The reply is rejected when byte 0 or byte 1 is 0xFF, leaving the result
                    // false without decoding.
                    if (SendReceive.ReturnBytesNew[0] != 0xFF && SendReceive.ReturnBytesNew[1] != 0xFF)
                    {
                        LoadStatusData(SendReceive.ReturnBytesNew);
                        retVal = true;
                    }
                }
                else
                    retVal = false;

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetDeviceStatus", " ", ex.Message, System.DateTime.Now.ToString());
            }

            return retVal;
        }
    }
}
