/*
 * Decodes a device's reply to a two-byte query into display strings. GetWhoIsInfo sends the query
 * over USB, directly or through a remote controller. It keeps the reply in m_WhoIsBytes when the
 * reply passes its checks. The public properties then each re-decode a fixed span of that reply on
 * every read, reading its bytes from highest index to lowest. Until a reply has been loaded, every
 * decoder fails inside its own try block, logs the exception, and returns an empty or partial
 * string.
 */
using System;

namespace PritaFen.Classes
{
    public class WhoIs
    {
        /// <summary>
        /// Raw reply from the last accepted query; the decoders index it from 2 to 15, so it stays
        /// null until GetWhoIsInfo succeeds.
        /// </summary>
        protected byte[] m_WhoIsBytes;
        protected string m_FirmwareRevision;
        protected string m_HardwareRevision;
        protected string m_DOM;
        protected bool m_IsEnhanced;
        protected bool m_IsTracking;

        /// <summary>
        /// Rewrites bytes 16 and 0 into the same shared array on every read and returns that array
        /// itself, not a copy.
        /// </summary>
        public byte[] WhoIsRequest
        {
            get
            {
                m_WhoIsRequest[0] = 16;
                m_WhoIsRequest[1] = 00;
                return m_WhoIsRequest;
            }
        }

        /// <summary>
        /// Unboxes ByteNumber, so it must hold a boxed int or the cast throws.
        /// </summary>
        private byte WhoIsBytes(object ByteNumber)
        {
            return m_WhoIsBytes[(int)ByteNumber];
        }

        public string ModelNumber
        {
            get
            {
                m_ModelNumber = GetModelNumber().ToString();
                return m_ModelNumber;
            }
        }

        public string FirmwareRevision
        {
            get
            {
                m_FirmwareRevision = GetFirmwareRevision().ToString();
                return m_FirmwareRevision;
            }
        }
        public string HardwareRevision
        {
            get
            {
                m_HardwareRevision = GetHardwareRevision().ToString();
                return m_HardwareRevision;
            }
        }
        public string DOM
        {
            get
            {
                m_DOM = GetDOM().ToString();
                return m_DOM;
            }
        }
        /// <summary>
        /// Reads the character at index 7 of the formatted hardware string, which is the fifth
        /// digit after the dash; for "12-34567 REV 89" that is '7', so the result is false.
        /// </summary>
        public bool IsEnhanced
        {
            get
            {
                if (HardwareRevision.ToString().Substring(7, 1) == "2")
                {
                    m_IsEnhanced = true;
                }
                else
                {
                    m_IsEnhanced = false;
                }
                return m_IsEnhanced;
            }
        }
        /// <summary>
        /// Always reports false; the reply is never consulted.
        /// </summary>
        public bool IsTracking
        {
            get
            {
                m_IsTracking = false;
                return m_IsTracking;
            }
        }

        public string m_ModelNumber = "No Data Read yet";
        protected byte[] m_WhoIsRequest = new byte[2];

        /// <summary>
        /// Reads bytes 5, 4, 3 and 2 as one big-endian number. For bytes 2 to 5 of 0x39, 0x30,
        /// 0x00, 0x00 it builds "00003039", which is 12345, then "012345", then "012.345".
        /// </summary>
        private string GetModelNumber()
        {
            string xModelNumber = "";
            try
            {
                string[] x = new string[5];

                for (int i = 3; i >= 0; i--)
                {
                    // Zero-padding each byte to two hex digits keeps the concatenated string
                    // aligned, so it parses as one 32-bit value.
                    x[i] = WhoIsBytes(i + 2).ToString("X");
                    if (x[i].ToString().Length == 1)
                    {
                        x[i] = "0" + x[i];
                    }
                    xModelNumber = xModelNumber + x[i];
                }

                xModelNumber = int.Parse(xModelNumber, System.Globalization.NumberStyles.HexNumber).ToString();

                // Only a value of zero already starts with "0"; any other number gets the leading
                // zero added.
                if (!xModelNumber.StartsWith("0"))
                {
                    xModelNumber = "0" + xModelNumber;
                }
                // A result shorter than three characters makes Insert throw; the catch then
                // returns the unpunctuated text built so far.
                xModelNumber = xModelNumber.Insert(3, ".");
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException( MainWindow.modelNum,"GetModelNumber - WhoIs", " ", ex.Message, System.DateTime.Now.ToString());
            }
            return xModelNumber;
        }
        /// <summary>
        /// Byte 7 becomes the major part and byte 6 the minor part, both in decimal.
        /// </summary>
        private string GetFirmwareRevision()
        {
            string xFirmwareRevision = "";
            try
            {
                string[] x = new string[3];
                for (int i = 1; i >= 0; i--)
                {
                    x[i] = WhoIsBytes((i + 6)).ToString("X");
                    if (x[i].ToString().Length == 1)
                    {
                        x[i] = "0" + x[i];
                    }
                }

                // A minor part below ten is padded so that 3 and 5 give "3.05" rather than "3.5",
                // while 3 and 12 give "3.12".
                if ((int.Parse(x[0], System.Globalization.NumberStyles.HexNumber)) < 10)
                {
                    xFirmwareRevision = System.Convert.ToString(int.Parse(x[1], System.Globalization.NumberStyles.HexNumber)) + ".0" + System.Convert.ToString(int.Parse(x[0], System.Globalization.NumberStyles.HexNumber));
                }
                else
                {
                    xFirmwareRevision = System.Convert.ToString(int.Parse(x[1], System.Globalization.NumberStyles.HexNumber)) + "." + System.Convert.ToString(int.Parse(x[0], System.Globalization.NumberStyles.HexNumber));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException( MainWindow.modelNum,"GetFirmwareRevision - WhoIs", " ", ex.Message, System.DateTime.Now.ToString());
            }
            return xFirmwareRevision;
        }
        /// <summary>
        /// Reads bytes 11 down to 8 as one big-endian number and splits its decimal digits 2, 5 and
        /// 2. For example, 123456789 becomes "12-34567 REV 89". Fewer than nine digits makes
        /// Substring throw, so an empty string is returned.
        /// </summary>
        private string GetHardwareRevision()
        {
            string xHardwareRevision = "";
            string xHardwareRevision2 = "";
            try
            {
                string[] x = new string[5];
                for (int i = 3; i >= 0; i--)
                {
                    x[i] = WhoIsBytes((i + 8)).ToString("X");
                    if (x[i].ToString().Length == 1)
                    {
                        x[i] = "0" + x[i];
                    }
                    xHardwareRevision = xHardwareRevision + x[i];
                }
                xHardwareRevision = System.Convert.ToString(int.Parse(xHardwareRevision, System.Globalization.NumberStyles.HexNumber));
                xHardwareRevision2 = xHardwareRevision.Substring(0, 2) + "-" + xHardwareRevision.Substring(2, 5) + " REV " + xHardwareRevision.Substring(7, 2);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException( MainWindow.modelNum,"GetHardwareRevision - WhoIs", " ", ex.Message, System.DateTime.Now.ToString());
            }
            return xHardwareRevision2;
        }
        /// <summary>
        /// Reads bytes 15 down to 12 as one decimal number and splits it into two, two and four
        /// digits joined by slashes. For example, 12345678 becomes "12/34/5678".
        /// </summary>
        private string GetDOM()
        {
            try
            {
                string xDOM = "";
                string[] x = new string[5];
                for (int i = 3; i >= 0; i--)
                {
                    x[i] = WhoIsBytes((i + 12)).ToString("X");
                    if (x[i].ToString().Length == 1)
                    {
                        x[i] = "0" + x[i];
                    }
                    xDOM = xDOM + x[i];
                }

                xDOM = System.Convert.ToString(int.Parse(xDOM, System.Globalization.NumberStyles.HexNumber));

                // Pads with only one zero, so a seven-digit value reaches eight digits, while
                // shorter values make Substring throw and the method return an empty string.
                if (xDOM.ToString().Length < 8)
                {
                    xDOM = "0" + xDOM;
                }

                string M = xDOM.Substring(0,2);
                string D = xDOM.Substring(2,2);
                string Y = xDOM.Substring(4,4);

                return (M + "/" + D + "/" + Y);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException( MainWindow.modelNum,"GetDOM - WhoIs", " ", ex.Message, System.DateTime.Now.ToString());
                return "";
            }
        }

        private void LoadWhoIsData(byte[] ReturnByteData)
        {
            m_WhoIsBytes = ReturnByteData;
        }

        /// <summary>
        /// Returns true only when a reply arrives without a read or remote timeout, neither of its
        /// first two bytes is 255, and it echoes 16 as its first byte. Any other outcome sets the
        /// shared model label to "Offline". The exchange is logged in either case.
        /// </summary>
        public bool GetWhoIsInfo(int LocalAddress, int RemoteAddress)
        {
            bool xreturn = false;
            byte[] xBytes = WhoIsRequest;
            try
            {
                var Comm = ZoneController.SendReceive;
                Comm.OpenUSB();
                // Remote mode routes the same request through AccessRemoteController using both
                // addresses; otherwise it queries the locally attached device.
                if (ZoneController.RemoteMode)
                {
                    Comm.ReturnBytesNew = Comm.AccessRemoteController(xBytes, LocalAddress, RemoteAddress);
                }
                else
                {
                    Comm.ReturnBytesNew = Comm.QueryDevice(xBytes);
                }
                if (Comm.ReadTimeOut==false && Comm.RemoteTimeOut==false && Comm.ReturnBytesNew[0] != 255 && Comm.ReturnBytesNew[1] != 255 && Comm.ReturnBytesNew[0] == 16)
                {
                    xreturn = true;
                    LoadWhoIsData(Comm.ReturnBytesNew);
                    // The reply must be loaded first, because the model label is read back through
                    // MainWindow.MyZoneController.Whois and decoded from stored bytes.
                    MainWindow.modelNum= MainWindow.MyZoneController.Whois.ModelNumber.ToString(); 
                }
                else
                {
                    xreturn = false;
                    MainWindow.modelNum = "Offline";
                }

                Comm.CloseUSB();
                MainWindow.logFile.AddToXML(MainWindow.modelNum, "WhoIs", WhoIsRequest, Comm.ReturnBytesNew, System.DateTime.Now.ToString());
            }
            catch (Exception ex)
            {
                xreturn = false;
                MainWindow.logFile.AddToXMLIfException( MainWindow.modelNum,"GetWhoIsInfo - WhoIs",
                    WhoIsRequest.ToString(), ex.Message, System.DateTime.Now.ToString());
            }
            return xreturn;
        }
    }
}
