/*
 * Requests a run diagnostic from a zone controller and turns four bytes of the reply into scaled
 * readings. GetRunDiagnosticInfo sends a fixed two-byte command over the shared
 * ZoneController.SendReceive link, either directly or through a remote controller. It passes the
 * reply to LoadRunDiagnosticData only when it clears the same timeout and 0xFF checks used in
 * ReadDiagnostics. Unlike that class, accepted and rejected exchanges are not logged here; only
 * exceptions are.
 */
using System;

namespace PritaFen.Classes
{
    public class RunDiagnostic
    {
        //*********************************  Protected members ****************************************
        protected float m_LinePowerVoltage;
        protected float m_SolenoidVoltage;
        protected float m_SolenoidCurrent;
        protected float m_FusedLineVoltage;
        protected byte[] m_RunDiagnosticRequest = new byte[2];

        //********************************** Private property members ***********************************
        private byte[] RunDiagnosticRequest
        {
            get
            {
                // The getter rewrites both bytes of the shared array each time it is read.
                m_RunDiagnosticRequest[0] = 0x13;
                m_RunDiagnosticRequest[1] = 0x00;
                return m_RunDiagnosticRequest;
            }
        }

        //************************************* Public property members *************************************
        public float LinePowerVoltage
        {
            get{ return m_LinePowerVoltage;}
        }

        public float SolenoidVoltage
        {
            get { return m_SolenoidVoltage; }
        }

        public float SolenoidCurrent
        {
            get { return m_SolenoidCurrent; }
        }

        public float FusedLineVoltage
        {
            get { return m_FusedLineVoltage; }
        }

        //**********************************  Private functions  ******************************
        private void LoadRunDiagnosticData(byte[] ReturnByteData)
        {
            try
            {
                // Each reading is one raw byte times a fixed factor. Bytes 4 and 5 use 0.137, so
                // 100 gives 13.7; byte 6 uses 0.00163, so 200 gives 0.326; byte 7 uses 0.547, so
                // 50 gives 27.35. Bytes 0 to 3 are not read, and a reply shorter than 8 bytes
                // throws.
                m_LinePowerVoltage = (float)(ReturnByteData[4] * 0.137);
                m_SolenoidVoltage = (float)(ReturnByteData[5] * 0.137);
                m_SolenoidCurrent = (float)(ReturnByteData[6] * 0.00163);
                m_FusedLineVoltage = (float)(ReturnByteData[7] * 0.547);
            }
            catch (Exception ex)
            {
                // After this exception the caller still returns true, and fields set before the
                // failing index keep their new values.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadRunDiagnosticData - RunDiagnostics", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        //**********************************  Public functions ******************************
        public bool GetRunDiagnosticInfo(int LocalAddress, int RemoteAddress)
        {
            bool successfulRead = false;

            try
            {
                byte[] diagRequestBytes = RunDiagnosticRequest;
                SendReceiveUSB sr = ZoneController.SendReceive;

                if (ZoneController.RemoteMode)
                {
                    sr.ReturnBytesNew = sr.AccessRemoteController(diagRequestBytes, LocalAddress, RemoteAddress);
                }
                else
                {
                    sr.ReturnBytesNew = sr.QueryDevice(diagRequestBytes);
                }

                // Rejects the reply on either timeout or when byte 0 or byte 1 is 0xFF; the
                // properties then keep their previous values.
                if (!sr.ReadTimeOut && !sr.RemoteTimeOut && sr.ReturnBytesNew[0] != 0xFF && sr.ReturnBytesNew[1] != 0xFF)
                {

                    LoadRunDiagnosticData(sr.ReturnBytesNew);
                    successfulRead = true;
                }
                else
                {
                    successfulRead = false;
                }

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetRunDiagnosticInfo - RunDiagnostics", " ", ex.Message, System.DateTime.Now.ToString());
            }

            return successfulRead;
        }
    }
}
