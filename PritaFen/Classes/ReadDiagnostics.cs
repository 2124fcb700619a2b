/*
 * Asks a zone controller for its diagnostic counters and decodes the reply into read-only
 * properties. GetDiagnosticInfo sends a fixed two-byte request through the shared
 * ZoneController.SendReceive link, either directly or through a remote controller. It passes the
 * reply to LoadDiagnosticsData only when no timeout occurred and neither of the first two reply
 * bytes is 0xFF. The parsed values sit in protected fields that keep their previous contents after
 * a rejected read, so callers should check the returned flag before trusting the properties. Each
 * exchange is written to MainWindow.logFile, or the exception is logged if one is thrown.
 */
using System;

namespace PritaFen.Classes
{
    public class ReadDiagnostics
    {
        //*********************************  Protected members ****************************************
        protected byte[] m_DiagBytes;
        /// <summary>
        /// Reused request buffer: the DiagnosticsRequest getter hands out this same array instance
        /// every time.
        /// </summary>
        protected byte[] m_DiagnosticsRequest = new byte[2];
        protected byte m_SizeByte;
        protected long m_LifetimePowerOn;
        protected long m_TimeSinceLastReset;
        protected long m_TimeSinceLastUpstreamError;
        protected long m_TimeSinceLastDownstreamError;
        protected long m_TimeSinceLastShortCircuit;
        protected long m_NumberOfZoneActuations;
        protected int m_NumberOfUpstreamReceiveErrors;
        protected int m_NumberOfUpstreamTransmitErrors;
        protected int m_NumberOfDownstreamReceiveErrors;
        protected int m_NumberOfDownstreamTransmitErrors;
        protected int m_NumberOfShortCircuits;
        protected int m_NumberOfPowerOnResets;
        protected int m_NumberOfBrownOutResets;

        //********************************** Private property members ***********************************
        private byte[] DiagnosticsRequest
        {
            get
            {
                // Both bytes are written on each access, so the fixed command is restored even if
                // a caller changed the shared array.
                m_DiagnosticsRequest[0] = 0x20;
                m_DiagnosticsRequest[1] = 0x02;
                return m_DiagnosticsRequest;
            }
        }
        //************************************* Public property members *************************************
        public byte SizeByte
        {
            get { return m_SizeByte; }
        }

        public long LifetimePowerOn
        {
            get { return m_LifetimePowerOn; }
        }

        public long TimeSinceLastReset
        {
            get { return m_TimeSinceLastReset; }
        }

        public long TimeSinceLastUpstreamError
        {
            get { return m_TimeSinceLastUpstreamError; }
        }

        public long TimeSinceLastDownstreamError
        {
            get { return m_TimeSinceLastDownstreamError; }
        }

        public long TimeSinceLastShortCircuit
        {
            get { return m_TimeSinceLastShortCircuit; }
        }

        public long NumberOfZoneActuations
        {
            get { return m_NumberOfZoneActuations; }
        }
        public int NumberOfUpstreamReceiveErrors
        {
            get { return m_NumberOfUpstreamReceiveErrors; }
        }

        public int NumberOfUpstreamTransmitErrors
        {
            get { return m_NumberOfUpstreamTransmitErrors; }
        }

        public int NumberOfDownstreamReceiveErrors
        {
            get { return m_NumberOfDownstreamReceiveErrors; }
        }

        public int NumberOfDownstreamTransmitErrors
        {
            get { return m_NumberOfDownstreamTransmitErrors; }
        }

        public int NumberOfShortCircuits
        {
            get { return m_NumberOfShortCircuits; }
        }

        public int NumberOfPowerOnResets
        {
            get { return m_NumberOfPowerOnResets; }
        }

        public int NumberOfBrownOutResets
        {
            get { return m_NumberOfBrownOutResets; }
        }

        //**********************************  Private functions  ******************************
        private void LoadDiagnosticsData(byte[] ReturnByteData)
        {
            try
            {
                // Reply layout read here: byte 2 is a size byte, bytes 3 to 26 are six 4-byte
                // little-endian values, and bytes 27 to 40 are seven 2-byte little-endian
                // counters, so the reply needs at least 41 bytes.
                m_SizeByte = ReturnByteData[2];
                // Each time value is assembled low byte first and then multiplied by 10. For
                // example, bytes 0x10, 0x01, 0x00, 0x00 give 16 + 1*256 = 272, stored as 2720. The
                // arithmetic is done in int and only widened to long on assignment.
                m_LifetimePowerOn = (ReturnByteData[3] * 1 + ReturnByteData[4] * 256 + ReturnByteData[5] * 65536 + ReturnByteData[6] * 16777216) * 10;
                m_TimeSinceLastReset = (ReturnByteData[7] * 1 + ReturnByteData[8] * 256 + ReturnByteData[9] * 65536 + ReturnByteData[10] * 16777216) * 10;
                m_TimeSinceLastUpstreamError = (ReturnByteData[11] * 1 + ReturnByteData[12] * 256 + ReturnByteData[13] * 65536 + ReturnByteData[14] * 16777216) * 10;
                m_TimeSinceLastDownstreamError = (ReturnByteData[15] * 1 + ReturnByteData[16] * 256 + ReturnByteData[17] * 65536 + ReturnByteData[18] * 16777216) * 10;
                m_TimeSinceLastShortCircuit = (ReturnByteData[19] * 1 + ReturnByteData[20] * 256 + ReturnByteData[21] * 65536 + ReturnByteData[22] * 16777216) * 10;
                // Unlike the five time values above, the zone actuation count is stored without
                // the factor of 10.
                m_NumberOfZoneActuations = ReturnByteData[23] * 1 + ReturnByteData[24] * 256 + ReturnByteData[25] * 65536 + ReturnByteData[26] * 16777216;
                // Two-byte counters also put the low byte first, so bytes 0x05, 0x01 give 5 + 256
                // = 261.
                m_NumberOfUpstreamReceiveErrors = ReturnByteData[27] * 1 + ReturnByteData[28] * 256;
                m_NumberOfUpstreamTransmitErrors = ReturnByteData[29] * 1 + ReturnByteData[30] * 256;
                m_NumberOfDownstreamReceiveErrors = ReturnByteData[31] * 1 + ReturnByteData[32] * 256;
                m_NumberOfDownstreamTransmitErrors = ReturnByteData[33] * 1 + ReturnByteData[34] * 256;
                m_NumberOfShortCircuits = ReturnByteData[35] * 1 + ReturnByteData[36] * 256;
                m_NumberOfPowerOnResets = ReturnByteData[37] * 1 + ReturnByteData[38] * 256;
                m_NumberOfBrownOutResets = ReturnByteData[39] * 1 + ReturnByteData[40] * 256;
            }
            catch(Exception ex)
            {
                // A reply shorter than 41 bytes throws here. Fields assigned before the failing
                // index keep their new values, later ones keep their old values, and the caller
                // still reports success.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadDiagnosticsData - ReadDiagnostics", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        //**************************************** Public functions ******************************
        public bool GetDiagnosticInfo(int LocalAddress, int RemoteAddress)
        {
            // Stays false unless the reply passes the checks below, which also covers the case
            // where an exception is caught.
            bool successfulRead = false;

            try
            {
                byte[] diagRequestBytes = DiagnosticsRequest;
                SendReceiveUSB sr = ZoneController.SendReceive;

                // RemoteMode picks the route: AccessRemoteController forwards the request using
                // both addresses, while QueryDevice is given only the request bytes.
                if (ZoneController.RemoteMode)
                {
                    sr.ReturnBytesNew = sr.AccessRemoteController(diagRequestBytes, LocalAddress, RemoteAddress);
                }
                else
                {
                    sr.ReturnBytesNew = sr.QueryDevice(diagRequestBytes);
                }

                // The reply is rejected if either timeout flag is set or if byte 0 or byte 1
                // equals 0xFF; any other reply is parsed.
                if (!sr.ReadTimeOut && !sr.RemoteTimeOut && sr.ReturnBytesNew[0] != 0xFF && sr.ReturnBytesNew[1] != 0xFF)
                {
                    LoadDiagnosticsData(sr.ReturnBytesNew);
                    successfulRead = true;
                }
                else
                {
                    successfulRead = false;
                }

                // Logs the request and whatever reply was stored, whether it was accepted or
                // rejected. Reading the getter again rewrites the same two bytes.
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "ReadDiagnostics", DiagnosticsRequest, sr.ReturnBytesNew, System.DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetDiagnosticInfo - ReadDiagnostics", " ", ex.Message, System.DateTime.Now.ToString());
            }

            return successfulRead; 
        }
        
    }
}
