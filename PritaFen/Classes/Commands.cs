/*
 * Builds two-byte command codes, sends them through the shared SendReceiveUSB instance held by
 * ZoneController, and reports whether a usable reply came back. Each public method first reads its
 * command array from a private getter. It then calls QueryDevice, or AccessRemoteController when
 * the method checks ZoneController.RemoteMode and that flag is set, and stores the reply in
 * ReturnBytesNew. It then decides the result and logs the request and reply through
 * MainWindow.logFile. A reply counts as success only when the checked timeout flags are clear and
 * neither of its first two bytes is 0xFF. An exception is caught and logged as an exception entry
 * instead.
 */
namespace PritaFen.Classes
{
    using System;

    public class Commands
    {
        // Clone Upstream, clone the configuration upstream (Not reset diagnostics)
        // Clone Downstream, also resets diagnostics, this is why we must prompt the user
        protected byte[] m_G2CloneUpstream = new byte[2];
        /// <summary>
        /// Each command getter writes both bytes into its backing array on every read and returns
        /// that same array, not a copy. Every reader therefore shares one array, and any change a
        /// caller makes to the returned bytes is overwritten the next time the getter is read.
        /// </summary>
        private byte[] G2CloneUpstream
        {
            get
            {
                // In every getter here the first byte is 0x22; only the second byte tells the
                // commands apart.
                m_G2CloneUpstream[0] = (byte)'\x22';    // Hex 22
                m_G2CloneUpstream[1] = (byte)'\x01';    // Hex 01
                return m_G2CloneUpstream;
            }
        }

        protected byte[] m_G3CloneUpstream = new byte[2];
        private byte[] G3CloneUpstream
        {
            get
            {
                m_G3CloneUpstream[0] = (byte)'\x22';    // Hex 22
                m_G3CloneUpstream[1] = (byte)'\x02';    // Hex 02

                return m_G3CloneUpstream;
            }
        }

        protected byte[] m_G3CloneDownstream = new byte[2];
        private byte[] G3Clonedownstream
        {
            get
            {
                m_G3CloneDownstream[0] = (byte)'\x22';    // Hex 22
                m_G3CloneDownstream[1] = (byte)'\x03';    // Hex 03

                return m_G3CloneDownstream;
            }
        }

        protected byte[] m_G3CloneBothDirections = new byte[2];
        private byte[] G3CloneBothDirections
        {
            get
            {
                m_G3CloneBothDirections[0] = (byte)'\x22';    // Hex 22
                m_G3CloneBothDirections[1] = (byte)'\x04';    // Hex 04

                return m_G3CloneBothDirections;
            }
        }

        // Local configuration will only reset diagnotics on the dev responded (remote or loal) 
        protected byte[] m_ResetDiagnosticsLocal = new byte[2];
        private byte[] ResetDiagnosticsLocal
        {
            get
            {
                //34 05 00 94	Reset
                m_ResetDiagnosticsLocal[0] = (byte)'\x22';    // Hex 22
                m_ResetDiagnosticsLocal[1] = (byte)'\x05';    // Hex 05

                return m_ResetDiagnosticsLocal;
            }
        }

        protected byte[] m_AutoConfigure = new byte[2];
        private byte[] AutoConfigure
        {
            get
            {
                // 34 06 00 7D	Auto config
                m_AutoConfigure[0] = (byte)'\x22';    // Hex 22
                m_AutoConfigure[1] = (byte)'\x06';    // Hex 06

                return m_AutoConfigure;
            }
        }

        protected byte[] m_ResetDiagnosticsUpstream = new byte[2];
        private byte[] ResetDiagnosticsUpstream
        {
            get
            {
                //34 07 00 d3	Reset upstream
                m_ResetDiagnosticsUpstream[0] = (byte)'\x22';    // Hex 22
                m_ResetDiagnosticsUpstream[1] = (byte)'\x07';    // Hex 07

                return m_ResetDiagnosticsUpstream;
            }
        }

        protected byte[] m_ResetDiagnosticsDownstream = new byte[2];
        private byte[] ResetDiagnosticsDownstream
        {
            get
            {
                //34 08 00 f8	 Reset downstream
                m_ResetDiagnosticsDownstream[0] = (byte)'\x22';    // Hex 22
                m_ResetDiagnosticsDownstream[1] = (byte)'\x08';    // Hex 08

                return m_ResetDiagnosticsDownstream;
            }
        }

        protected byte[] m_ResetDiagnosticsBothDirections = new byte[2];
        private byte[] ResetdiagnosticsBothDirections
        {
            get
            {
                // 34 09 00 0e	Reset both
                m_ResetDiagnosticsBothDirections[0] = (byte)'\x22';    // Hex 22
                m_ResetDiagnosticsBothDirections[1] = (byte)'\x09';    // Hex 09

                return m_ResetDiagnosticsBothDirections;
            }
        }

        protected byte[] m_TrackCloneUpstream = new byte[2];
        private byte[] TrackCloneUpstream
        {
            get
            {
                m_TrackCloneUpstream[0] = (byte)'\x22';    // Hex 22
                m_TrackCloneUpstream[1] = (byte)'\x0A';    // Hex 0A

                return m_TrackCloneUpstream;
            }
        }

        protected byte[] m_TrackCloneDownstream = new byte[2];
        private byte[] TrackClonedownstream
        {
            get
            {
                m_TrackCloneDownstream[0] = (byte)'\x22';    // Hex 22
                m_TrackCloneDownstream[1] = (byte)'\x0B';    // Hex 0B

                return m_TrackCloneDownstream;
            }
        }

        protected byte[] m_TrackCloneBothDirections = new byte[2];
        private byte[] TrackCloneBothDirections
        {
            get
            {
                m_TrackCloneBothDirections[0] = (byte)'\x22';    // Hex 22
                m_TrackCloneBothDirections[1] = (byte)'\x0C';    // Hex 0C

                return m_TrackCloneBothDirections;
            }
        }

        /// <summary>
        /// Sends the G3 upstream clone code and returns true on a usable reply. LocalAddress and
        /// RemoteAddress are used only when ZoneController.RemoteMode is set; otherwise the command
        /// goes to the directly connected device and both addresses are ignored.
        /// </summary>
        public bool SendCloneUpstream(int LocalAddress, int RemoteAddress)
        {
            bool result = false;
            try
            {
                // Hex: 22 02 00 2A - Clone upstream
                byte[] bytes = this.G3CloneUpstream;

                // The shared instance is used, not a new one, so ReturnBytesNew, ReadTimeOut and
                // RemoteTimeOut tested below are the values on that instance after the call.
                PritaFen.Classes.SendReceiveUSB sndRcvUSB = ZoneController.SendReceive;

                if(ZoneController.RemoteMode)
                {
                    // In remote mode the request is routed through AccessRemoteController with
                    // both addresses. This is why the test below checks RemoteTimeOut as well as
                    // ReadTimeOut.
                    sndRcvUSB.ReturnBytesNew = sndRcvUSB.AccessRemoteController(bytes, LocalAddress, RemoteAddress);
                }
                else
                {
                    sndRcvUSB.ReturnBytesNew = sndRcvUSB.QueryDevice(bytes);
                }
                
                    // Both reply bytes must differ from 0xFF, so a reply of {0x06, 0xFF} or {0xFF,
                    // 0x00} fails. A null reply or one shorter than two bytes throws here and goes
                    // to the catch, so the method returns false and writes only the exception log
                    // entry, not the AddToXML one.
                    if (!sndRcvUSB.ReadTimeOut && !sndRcvUSB.RemoteTimeOut &&
                        (sndRcvUSB.ReturnBytesNew[0] != 0xFF && 
                        sndRcvUSB.ReturnBytesNew[1] != 0xFF))
                {
                        result = true;
                }
                else
                {
                    result = false;
                }

                // Logging runs after result is decided and reads the getter again. That read
                // returns the same array that was just sent, with the same two bytes.
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "G3CloneUpstream", 
                    this.G3CloneUpstream, sndRcvUSB.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {

                // Only the exception message is logged. result keeps the value it had when the
                // exception was thrown, so if AddToXML throws after a good reply, the method still
                // returns true.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, 
                    "SendCloneUpstream - Commands", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }

        // After receiving and ACK, if the clone command succeeds, the controller will respond with an NAK (221, 252). 
        // Refer to the “Negative Acknowledgment Error Codes” for a detailed listing of NAK codes.
        public bool SendCloneDownstream(int LocalAddress, int RemoteAddress)
        {
            // Same flow as SendCloneUpstream but with the G3 downstream code. A reply of 0xDD 0xFC
            // passes the test below, because only 0xFF bytes fail it, and unlike
            // SendCloneBothDirections this method shows no message for that reply.
            bool result = false;

            try
            {
                // Hex: 22 03 00 0f - Clone downstream
                byte[] bytes = this.G3Clonedownstream;

                PritaFen.Classes.SendReceiveUSB sndRcvUSB = ZoneController.SendReceive;

                if (ZoneController.RemoteMode)
                {
                    sndRcvUSB.ReturnBytesNew = sndRcvUSB.AccessRemoteController(bytes, LocalAddress, RemoteAddress);
                }
                else
                {
                    sndRcvUSB.ReturnBytesNew = sndRcvUSB.QueryDevice(bytes);
                }

                // The same two-flag, two-byte test as SendCloneUpstream: a timeout on either path
                // or a 0xFF in either of the first two bytes gives false.
                if (!sndRcvUSB.ReadTimeOut && !sndRcvUSB.RemoteTimeOut &&
                    (sndRcvUSB.ReturnBytesNew[0] != 0xFF &&
                    sndRcvUSB.ReturnBytesNew[1] != 0xFF))
                {
                    result = true;
                }
                else
                {
                    result = false;
                }

                MainWindow.logFile.AddToXML(MainWindow.modelNum, "G3CloneDownstream", 
                    this.G3Clonedownstream, sndRcvUSB.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, 
                    "SendCloneDownstream - Commands", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }

        // After receiving and ACK, if the clone command succeeds, the controller will respond with an NAK (221, 252). 
        // Refer to the “Negative Acknowledgment Error Codes” for a detailed listing of NAK codes.
        public bool SendCloneBothDirections()
        {
            // Takes no addresses and does not look at RemoteMode. It always calls QueryDevice and
            // tests only ReadTimeOut; RemoteTimeOut is not consulted.
            bool result = false;

            try
            {
                // Hex: 22 04 00 f0 - Clone in both dir
                byte[] bytes = this.G3CloneBothDirections;

                PritaFen.Classes.SendReceiveUSB sndRcvUSB = ZoneController.SendReceive;

                // ReturnBytesNew is replaced by this reply, so whatever an earlier command left
                // there is gone once this line runs.
                sndRcvUSB.ReturnBytesNew = sndRcvUSB.QueryDevice(bytes);

                if (!sndRcvUSB.ReadTimeOut &&
                    (sndRcvUSB.ReturnBytesNew[0] != 0xFF &&
                    sndRcvUSB.ReturnBytesNew[1] != 0xFF))
                {
                    // This check runs only after the reply has already passed the 0xFF test. A
                    // 0xDD 0xFC reply leaves result true: the user sees an error toast, but the
                    // caller is told the command succeeded.
                    if (sndRcvUSB.ReturnBytesNew[0] == 0xDD && sndRcvUSB.ReturnBytesNew[1] == 0xFC)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowError("Cloning in both directions not supported/failed. Controller returned with NAK(Negative Acknowledgement)");
                    }
                    result = true;
                }
                else
                {
                    result = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "G3CloneBothDirections", 
                    this.G3CloneBothDirections, sndRcvUSB.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, 
                    "SendCloneBothDirections - Commands", " ", ex.Message, DateTime.Now.ToString());

            }
            return result;
        }

        /// <summary>
        /// Local-only, like SendCloneBothDirections. It reads its command from
        /// ZoneController.Commands rather than from this instance; C# allows private members to be
        /// read on another instance of the same class, and because the getter rewrites both bytes,
        /// the bytes sent are the same either way.
        /// </summary>
        public bool ExecuteAutoConfigure()
        {
            bool result = false;
            try
            {
                //Hex: 22 06 00 7d
                byte[] bytes = ZoneController.Commands.AutoConfigure;

                PritaFen.Classes.SendReceiveUSB sndRcvUSB = ZoneController.SendReceive;

                // Only ReadTimeOut is tested after this call, because the request never goes
                // through the remote path.
                sndRcvUSB.ReturnBytesNew = sndRcvUSB.QueryDevice(bytes);

                if (!sndRcvUSB.ReadTimeOut&&
                    (sndRcvUSB.ReturnBytesNew[0] != 0xFF && sndRcvUSB.ReturnBytesNew[1] != 0xFF))
                {
                    result = true;
                }
                else
                {
                    result = false;
                }

                // The logged request is read again from ZoneController.Commands and is the same
                // shared array that was sent.
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "ExecuteAutoConfigure", 
                    ZoneController.Commands.AutoConfigure, sndRcvUSB.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, 
                    "ExecuteAutoConfigure - Commands", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }

        /// <summary>
        /// Same flow as SendCloneUpstream with the local diagnostics reset code. It honours
        /// RemoteMode, tests both timeout flags, and uses the addresses only in remote mode.
        /// </summary>
        public bool ResetDiagnosticInfo(int LocalAddress, int RemoteAddress)
        {
            bool result = false;

            try
            {
                //Hex: 22 05 00 94
                byte[] bytes = this.ResetDiagnosticsLocal;

                PritaFen.Classes.SendReceiveUSB sndRcvUSB = ZoneController.SendReceive;

                // When RemoteMode is set, the addresses pick which controller is reset; otherwise
                // the directly connected device receives the code.
                if (ZoneController.RemoteMode)
                {
                    sndRcvUSB.ReturnBytesNew = sndRcvUSB.AccessRemoteController(bytes, LocalAddress, RemoteAddress);
                }
                else
                {
                    sndRcvUSB.ReturnBytesNew = sndRcvUSB.QueryDevice(bytes);
                }

                if (!sndRcvUSB.ReadTimeOut && !sndRcvUSB.RemoteTimeOut &&
                    (sndRcvUSB.ReturnBytesNew[0] != 0xFF && sndRcvUSB.ReturnBytesNew[1] != 0xFF))
                {
                    result = true;
                }
                else
                {
                    result = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "ResetDiagnosticInfo", 
                    this.ResetDiagnosticsLocal, sndRcvUSB.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, 
                    "ResetDiagnosticInfo - Commands", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }

        /// <summary>
        /// Local-only reset with the upstream code: it always calls QueryDevice and tests only
        /// ReadTimeOut.
        /// </summary>
        public bool SendResetDiagnosticsUpstream()
        {
            bool result = false;
            try
            {
                //Hex: 22 07 00 d3 - Reset Upstream
                byte[] bytes = this.ResetDiagnosticsUpstream;

                PritaFen.Classes.SendReceiveUSB sndRcvUSB = ZoneController.SendReceive;

                sndRcvUSB.ReturnBytesNew = sndRcvUSB.QueryDevice(bytes);

                if (!sndRcvUSB.ReadTimeOut &&
                    (sndRcvUSB.ReturnBytesNew[0] != 0xFF && sndRcvUSB.ReturnBytesNew[1] != 0xFF))
                {
                    result = true;
                }
                else
                {
                    result = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SendResetDiagnosticsUpstream", 
                    this.ResetDiagnosticsUpstream, sndRcvUSB.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, 
                    "SendResetDiagnosticsUpstream - Commands", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }

        /// <summary>
        /// Same flow as SendResetDiagnosticsUpstream but with the downstream code; a 0xFF in either
        /// of the first two reply bytes, or a read timeout, gives false.
        /// </summary>
        public bool SendResetDiagnosticsDownstream()
        {
            bool result = false;
            try
            {
                //Hex: 22 08 00 f8 - Diagnsotics - Downstream
                byte[] bytes = this.ResetDiagnosticsDownstream;

                PritaFen.Classes.SendReceiveUSB sndRcvUSB = ZoneController.SendReceive;

                sndRcvUSB.ReturnBytesNew = sndRcvUSB.QueryDevice(bytes);

                if (!sndRcvUSB.ReadTimeOut &&
                    (sndRcvUSB.ReturnBytesNew[0] != 0xFF &&
                    sndRcvUSB.ReturnBytesNew[1] != 0xFF))
                {
                    result = true;
                }
                else
                {
                    result = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SendResetDiagnosticsDownstream", 
                    this.ResetDiagnosticsDownstream, sndRcvUSB.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, 
                    "SendResetDiagnosticsDownstream - Commands", " ", ex.Message, DateTime.Now.ToString());
            }
            return result;
        }


        /// <summary>
        /// Like ExecuteAutoConfigure, this reads its command from ZoneController.Commands, both for
        /// sending and for the log entry, and always goes through QueryDevice.
        /// </summary>
        public bool SendResetDiagnosticsBothDirections()
        {
            bool result = false;
            try
            {
                //Hex: 22 09 00 0e Diagnsotics - Both directions
                byte[] bytes = ZoneController.Commands.ResetdiagnosticsBothDirections;

                PritaFen.Classes.SendReceiveUSB sndRcvUSB = ZoneController.SendReceive;

                sndRcvUSB.ReturnBytesNew = sndRcvUSB.QueryDevice(bytes);

                // Only ReadTimeOut and the two leading bytes decide the result; no NAK check is
                // made here.
                if (!sndRcvUSB.ReadTimeOut &&
                    (sndRcvUSB.ReturnBytesNew[0] != 0xFF &&
                    sndRcvUSB.ReturnBytesNew[1] != 0xFF))
                {
                    result = true;
                }
                else
                {
                    result = false;
                }
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "SendResetDiagnosticsBothDirections", 
                    ZoneController.Commands.ResetdiagnosticsBothDirections, sndRcvUSB.ReturnBytesNew, DateTime.Now.ToString());
            }
            catch (Exception ex)
            {

                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, 
                    "SendResetDiagnosticsBothDirections - Commands", " ", ex.Message, DateTime.Now.ToString());            }
            return result;
        }
    }
}
