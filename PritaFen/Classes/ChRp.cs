namespace PritaFen.Classes
{
    using System;
    using System.Collections.Generic;
    using System.IO.Ports;
    using System.Text;
    using System.Threading;
    using System.Timers;

    /// <summary>
    /// Serial link to one controller. OpenComPort starts a receive thread and a protocol thread.
    /// SendGetChRpMessage writes a framed request, then waits for the protocol thread to flag a
    /// complete reply with a good CRC. RxData, RxMsg, RxStream and isMsgStream are static, so every
    /// instance shares them.
    /// </summary>
    public class ChRp
    {
        //Detect, Transmit, Receive, and GUI Protocol
        public bool isOpen;
        public bool gotRxData;
        public bool gotRxEception;
        public int RxLen;
        public static byte[] RxStream;
        public static byte[] RxMsg;
        
        private Thread rcvdThrd;
        private Thread procprotoThrd;

        private int mybufsize;
        private bool isMsgDone;
        private bool isFoundEOF;

        // Private variables
        private short bufcounter;

        private SerialPort serialPort = new SerialPort();
        /// <summary>
        /// The setter moves the three event handlers from the old port to the new one, so a
        /// replaced port stops feeding this instance.
        /// </summary>
        internal SerialPort sp
        {
            get
            {
                return serialPort;
            }
            set
            {
                if (serialPort != null)
                {
                    serialPort.DataReceived -= new SerialDataReceivedEventHandler(sp_DataReceived);
                    serialPort.ErrorReceived -= new SerialErrorReceivedEventHandler(sp_ErrorReceived);
                    serialPort.PinChanged -= new SerialPinChangedEventHandler(sp_PinChanged);
                }
                serialPort = value;
                if (serialPort != null)
                {
                    serialPort.DataReceived += new SerialDataReceivedEventHandler(sp_DataReceived);
                    serialPort.ErrorReceived += new SerialErrorReceivedEventHandler(sp_ErrorReceived);
                    serialPort.PinChanged += new SerialPinChangedEventHandler(sp_PinChanged);
                }
            }
        }
        private ManualResetEvent isRun = new ManualResetEvent(false);
        private AutoResetEvent rcvd = new AutoResetEvent(false);
        private AutoResetEvent procproto = new AutoResetEvent(false);

        private List<byte> mybuf = new List<byte>();
        private List<byte> Pbuf = new List<byte>();

        public static List<byte> RxData = new List<byte>();
        private List<byte> Tbuf = new List<byte>();
        private List<byte> buf = new List<byte>();

        private object bufLock = new object();

        private bool isMsgOK = true;

        public static bool isMsgStream = false;
        private byte[] Crc = new byte[3];

        // Message constants (byte positions)
        private const byte MID = 0;
        private const byte PARM = 1;
        /// <summary>
        /// Byte 2 holds the payload length N. A full frame is N + 5 bytes: three header bytes, the
        /// payload, then the CRC low byte and high byte. With N = 4 the frame is 9 bytes.
        /// </summary>
        private const byte LEN = 2;
        private const byte SIZE = 2;
        private const byte PAYLD = 3;

        /// <summary>
        /// Running the CRC over a whole frame, including its own two CRC bytes, gives a fixed
        /// value. After the final complement that value is INV_GOOD_RESULT: 0xF0B8 ^ 0xFFFF =
        /// 0x0F47 = 3911, which Protocol tests for.
        /// </summary>
        private const ushort GOOD_RESULT = 0xF0B8;   // Low Byte  B8 High Byte F0
        private const ushort INV_GOOD_RESULT = 0x0F47;

        // Message Constants
        private const byte BOF = 0x0F;
        private const byte EOF = 0x04;
        private const byte DCE = 0x05;

        // Wait Timer
        private static System.Timers.Timer waitTimer = new System.Timers.Timer();
        private static bool isWaitTimerExpired = false;

        public delegate void UpdateRx();

        // Constructor
        public ChRp()
        {
            this.sp = new SerialPort();
        }

        public bool OpenComPort(string selectedPN)
        {
            var result = false;
            // Closed first so the settings below take effect on a fresh open.
            this.sp.Close();


            if (!sp.IsOpen)
            {
                sp.PortName = selectedPN;
                // 19200 baud, 8 data bits, no parity, one stop bit, no handshake. Code page 28591
                // maps each byte 0-255 to exactly one char.
                sp.BaudRate = 19200;
                sp.DataBits = 8;
                sp.Parity = Parity.None;
                sp.StopBits = StopBits.One;
                sp.Handshake = Handshake.None;
                sp.Encoding = Encoding.GetEncoding(28591);  // 28591 = Western European (ISO)
                try
                {
                    sp.Open();
                    result = true;
                    this.isOpen = sp.IsOpen;


                }
                catch (Exception ex)
                {
                    result = false;
                    this.isOpen = sp.IsOpen;
                }
                // Both threads are started even when Open failed. Receive then only waits on rcvd.
                rcvdThrd = new Thread(new ThreadStart(Receive));
                rcvdThrd.IsBackground = true;
                procprotoThrd = new Thread(new ThreadStart(Protocol));
                procprotoThrd.IsBackground = true;
                buf.Clear();
                Tbuf.Clear();
                mybuf.Clear();
                // isRun must be set before the threads start. Each loop leaves once it finds isRun
                // cleared after a wake-up.
                isRun.Set();
                procprotoThrd.Start();  // Protocol thread started
                rcvdThrd.Start();  // Recieve thread started. 

            }
            return result;
        }

        // Close COM port 
        // Added rcvd & procproto .Set() so the threads don't get hung
        public bool CloseComPort()
        {
            var result = false;
            try
            {
                // isRun is cleared before the events are set. A thread woken from WaitOne then
                // sees it cleared and leaves its loop instead of waiting again.
                this.isRun.Reset();
                this.rcvd.Set();
                this.procproto.Set();

                // For a DZC the joins are skipped, so the threads may still be finishing when the
                // port closes.
                if (!PritaFen.MainWindow.controllerIsDZC)
                {
                    this.rcvdThrd.Join();    // wait for the receive thread to close
                    this.procprotoThrd.Join();   // wait for the protocol thread to close
                }
                if (sp.IsOpen)
                {
                    this.sp.Close();
                }
                result = true;
                this.isOpen = false;
            }
            catch (Exception ex)
            {
                result = false;
                this.isOpen = sp.IsOpen;
            }
            return result;
        }

        /// <summary>
        /// Returns the CRC of the first Length bytes, with Crc[0] as the low byte. Length must be
        /// at least 1, because the do-while reads Data[0] even when Length is 0.
        /// </summary>
        public UInt16 CRC16_calcCrc(ref byte[] Data, int Length)	//Calculate CRC
        {
            int Counter;
            Counter = 0;

            // Preset the CRC to FF FF
            Crc[0] = 0xff;
            Crc[1] = 0xff;
            do
            {
                CRC16_Calc(Data[Counter]);		//Calculate one data byte
                Counter++;		//Increment data pointer
            } while (Counter < Length);

            // Do the final 1's compliment operation.
            Crc[0] = (byte)(Crc[0] ^ 0xff);
            Crc[1] = (byte)(Crc[1] ^ 0xff);
            return (BitConverter.ToUInt16(Crc, 0));

        }

        /// <summary>
        /// One step of the CRC. Crc[0] and Crc[1] hold the running low and high bytes.
        /// </summary>
        private void CRC16_Calc(byte data)		//Calculate one data byte
        {
            data ^= Crc[0];		//XOR the current crc value with the given data byte
            data = (byte)(data ^ (data << 4));	//XOR the calculated data above with itself shifted 4 bits to the left    
            Crc[0] = (byte)(Crc[1] ^ (data << 3) ^ (data >> 4));	//Data is then shifted 3 bits to the left and XORed with crc_low
            Crc[1] = (byte)(data ^ (data >> 5));	//Data is then shifted 5 bits to the right and XORed with crc_high
        }

        /// <summary>
        /// Appends the CRC and sends the frame. TxData needs room for two bytes past Length, and
        /// Length must equal the payload length + 3. Otherwise nothing is sent and false is
        /// returned.
        /// </summary>
        public Boolean WriteChRp(ref byte[] TxData, byte Length)
        {
            // resetEvent serializes sends across callers. Wait up to one second for the previous
            // send to set it, then hold it until this send finishes.
            MainWindow.resetEvent.WaitOne(1000);
            MainWindow.resetEvent.Reset();

            bool sendResult = false;

            try
            {

                // If controller is connected by serial port via USB, 
                // then queries are sent to the adapters device driver seperately apart from
                // the serial port. There is no need to clear the port, it is not open. 
                if (ZoneController.SendReceive.AdapterIsUSB)
                {
                    // Open device driver
                    ZoneController.SendReceive.OpenUSB();
                }

                int Counter = 0;
                UInt16 USigned16;

                // Example: a payload length of 4 requires Length 7. The CRC then goes into bytes 7
                // and 8, and 9 bytes are sent.
                if (Length == TxData[2] + 3)   //Length should be 3 bytes longer than data[2] which is the length of payload, Hence, +3.
                {

                    //Yes - continue on...
                    USigned16 = CRC16_calcCrc(ref TxData, Length);		//Calculate CRC over msg or data, but not the last two bytes (CRC)
                    Counter = Length;	//CRC word is to go after last byte of data (after length of payload)
                    TxData[Counter] = (byte)(USigned16 & 0x0ff);		//Output low CRC.  
                    Counter++;		//Increment to high CRC byte position
                    TxData[Counter] = (byte)((USigned16 >> 8) & 0x0ff);		//And output high CRC.
                    Length += 2;		//Two more bytes sent out

                    if (this.sp.IsOpen && !ZoneController.SendReceive.AdapterIsUSB)
                    {

                        // Close then reopen the port before writing.
                        this.sp.Close();
                        this.sp.Open();
                        Thread.Sleep(0);

                        try
                        {
                            System.Console.WriteLine("Serial Send: " + string.Join(",", (IEnumerable<byte>)TxData));
                            // A write that times out is retried once.
                            sp.WriteTimeout = 3000;
                            Thread.Sleep(0);

                            this.sp.Write(TxData, 0, (int)Length);
                            Thread.Sleep(0);

                            sendResult = true;
                            if (!PritaFen.MainWindow.controllerIsDZC)
                            {
                                Thread.Sleep(0);
                            }
                        }
                        catch (TimeoutException exep)
                        {
                            // A second timeout gives up and reports false.
                            try
                            {
                                System.Console.WriteLine("Retry Serial Send: " + string.Join(",", (IEnumerable<byte>)TxData));
                                sp.Write(TxData, 0, (int)Length);
                                Thread.Sleep(0);
                                sendResult = true;
                                if (!PritaFen.MainWindow.controllerIsDZC)
                                {
                                    Thread.Sleep(0);
                                }
                            }
                            catch (TimeoutException esc)
                            {
                                sendResult = false;
                            }

                        }
                    }

                    if (ZoneController.SendReceive.AdapterIsUSB)
                    {
                        // TxData is passed by ref, so the caller's array is trimmed to the framed
                        // length too.
                        Array.Resize(ref TxData, (int)Length);
                        System.Console.Write("Send: " + string.Join(",", (IEnumerable<byte>)TxData));

                        sendResult = ZoneController.SendReceive.SendDZCDataUSB(TxData);
                        // Retried once, only when the send failed and the first byte of the last
                        // reply is zero.
                        if (!sendResult && RxMsg[0] == 0)
                        {
                            System.Console.Write("Retry Send: " + string.Join(",", (IEnumerable<byte>)TxData));
                            sendResult = ZoneController.SendReceive.SendDZCDataUSB(TxData);
                        }

                        // Done communicating, close device driver. 
                        ZoneController.SendReceive.CloseUSB();
                    }
                }
                // Cleared on every call, including when the length check failed and nothing was
                // sent.
                gotRxData = false;
                bufcounter = 0;
            }
            catch (Exception ex)
            {
                return false;
            }
            MainWindow.resetEvent.Set();
            return sendResult;

        }

        private void sp_DataReceived(object sender, SerialDataReceivedEventArgs e)
        {
            rcvd.Set();
        }

        private void sp_ErrorReceived(object sender, SerialErrorReceivedEventArgs e)
        {
        }
        private void sp_PinChanged(object sender, SerialPinChangedEventArgs e)
        {
        }

        // Receive thread - Put process on pause until new stuff is read. 
        // Bytes are sent to buf and io fed to Protocol thread
        // rcvd.set causes Protocol class to go back and check for more.

        private void Receive()
        {
            do
            {
                if (sp.IsOpen)
                {
                    // BytesToRead is a snapshot. Read may return fewer bytes, so the buffer is
                    // trimmed to what was actually read.
                    int numBytesRead = sp.BytesToRead;

                    if (numBytesRead > 0)
                    {
                        byte[] readBuffer = new byte[numBytesRead];


                        try
                        {


                            numBytesRead = this.sp.Read(readBuffer, 0, numBytesRead);
                            //if read length is not equal to bytes to read(didn't read sending data really)
                            if (numBytesRead != readBuffer.Length)
                            {
                                Array.Resize(ref readBuffer, numBytesRead);
                            }
                            // buf is shared with Protocol. The lock keeps this AddRange apart from
                            // Protocol's copy-and-remove.
                            Monitor.Enter(bufLock);
                            buf.AddRange(readBuffer);
                            Monitor.Exit(bufLock);

                            procproto.Set();

                        }
                        catch (Exception ex)
                        {
                            gotRxEception = true;
                        }
                    }
                }


                // The loop condition is only checked after this wake-up, so the close paths must
                // set rcvd to let the thread exit.
                rcvd.WaitOne(); // Pause waiting for new read bytes. 

            }
            while (this.isRun.WaitOne(0));
        }

        // Protocol thread - moves received bytes into Tbuf and checks for a complete message with a good CRC.
        // TBUF is COPY of BUF which is written to on recieve method

        private void Protocol()
        {
            do
            {
                int x = 0;
                byte[] RBuffer = new byte[266];
                byte RBbytes = 0;

                Monitor.Enter(bufLock);
                if (buf.Count > 0)
                {
                    // Count is read under the lock, which stays held while Tbuf is examined.
                    x = buf.Count;

                    Tbuf.AddRange(buf.GetRange(0, x));
                    // mybuf keeps everything received since the last request, for the hex dump
                    // built on timeout.
                    mybuf.AddRange(buf.GetRange(0, x));
                    buf.RemoveRange(0, x);

                    // At least 5 bytes, the size of a frame with an empty payload.
                    if (Tbuf.Count > 4)
                    {
                        // Cleared whenever enough bytes are present, so a waiting sender cannot
                        // take an earlier reply as done.
                        isMsgDone = false;
                        isMsgOK = false;

                        if (Tbuf.Count >= Tbuf[2] + 5)
                        {
                            // All of Tbuf is copied, so bytes past the frame end land in RxData
                            // too. Clearing Tbuf afterwards drops them from the buffer.
                            RBuffer = Tbuf.ToArray();
                            RBbytes = (byte)(RBuffer[2] + 5);

                            // INV_GOOD_RESULT is the value an intact frame gives when its CRC bytes
                            // are included.
                            if (CRC16_calcCrc(ref RBuffer, RBbytes) == INV_GOOD_RESULT)
                            {
                                Console.WriteLine("Serial Recieve: " + string.Join(",", (IEnumerable<byte>)RBuffer) + "\r\n");

                                RxData.Clear();
                                RxData.AddRange(RBuffer);
                                isMsgOK = true;
                                isMsgDone = true;
                            }
                            else
                            {
                                // Responses with a bad CRC are thrown out.
                                RxData.Clear();
                            }
                            Tbuf.Clear();
                        }
                        // A 20 byte stream is kept as RxStream and the buffer is purged.
                        else if (Tbuf.Count == 20)
                        {
                            if (Tbuf[0] == 0x93 & Tbuf[2] == 0x6c)
                            {
                                RxStream = Tbuf.ToArray();

                                Tbuf.Clear();
                                isMsgStream = true;
                            }
                        }
                    }
                }
                Monitor.Exit(bufLock);

                // Set by Receive after each read and by the close paths.
                procproto.WaitOne();
            }
            while (isRun.WaitOne(0));
        }

        // Wrapper for closing threads and open port.
        public void FinalizeChRp()
        {
            try
            {
                // Same shutdown order as CloseComPort, but both threads are always joined and
                // every exception is swallowed.
                this.isRun.Reset();
                this.rcvd.Set();
                this.procproto.Set();
                this.rcvdThrd.Join();
                this.procprotoThrd.Join();
                if (this.sp.IsOpen)
                {
                    this.sp.Close();
                }
            }
            catch (Exception ex)
            {
            }
        }

        // Major Call to Write Method

        public bool SendGetChRpMessage(ref byte[] Msg, int Len)
        {
            // Sends Msg, then busy-waits until Protocol flags a complete reply or the timer fires.
            // Returns true only for a reply with a good CRC, which is then copied to RxMsg.
            bool result = false;
            UInt32 counter = 0;
            StringBuilder sb = new StringBuilder();

            sb.Append(Len.ToString("X"));       // Debug when string is rejected or no response.

            // Set up wait timer to expire after 1 second (1.5 seconds for DZC), will check the flag before
            // attempting to exit.

            if (!MainWindow.controllerIsDZC)
            {
                // A new one-shot timer on each call: 1 s, or 1.5 s for a DZC.
                waitTimer = new System.Timers.Timer(1000);
            }
            else
            {
                waitTimer = new System.Timers.Timer(1500);
            }
            waitTimer.Elapsed += new ElapsedEventHandler(TimeOutEvent);
            waitTimer.AutoReset = false;
            waitTimer.Enabled = true;
            // The expired flag is static and shared with TimeOutEvent. It is cleared for this
            // request only after the timer starts.
            isWaitTimerExpired = false;

            isMsgDone = false;
            isMsgOK = false;

            if (PritaFen.MainWindow.controllerIsDZC)
            {
                lock (bufLock)
                {
                    buf.Clear();    // Clear byte buffers dirtied from stream reception.

                    Tbuf.Clear();
                }
            }
            else
            {
                // Otherwise only a single leftover byte is dropped. Longer partial data is kept
                // and may run into the reply.
                lock (bufLock)
                {
                    if (Tbuf.Count == 1)
                    {
                        Tbuf.Clear();
                    }
                }
            }

            // Call Write to serial port - processessed query sent to Device
            WriteChRp(ref Msg, (byte)Len);

            // Wait for response
            while (!isMsgDone)
            {
                // The loop spins without sleeping. counter only wraps at 1000 and has no other
                // effect.
                counter++;
                if (counter > 1000)
                    counter = 0;
                if (isWaitTimerExpired)
                {
                    break;
                }
            }


            if (!MainWindow.controllerIsDZC)
            {
                Thread.Sleep(0);
            }

            if ((this.isMsgOK == true) && (isMsgDone))
            {
                ChRp.RxMsg = ChRp.RxData.ToArray();
                result = true;

                waitTimer.Enabled = false;
                waitTimer.Stop();
            }
            else if (isWaitTimerExpired)
            {
                // On timeout, the hex of every byte received since the last request is appended to
                // sb.
                for (int i = 0; i < this.mybuf.Count; i++)
                {
                    sb.Append(this.mybuf[i].ToString("X"));
                }
            }
            else
            {
                if (MainWindow.controllerIsDZC)
                {
                    waitTimer.Enabled = false;
                    waitTimer.Stop();
                }
            }

            // Both buffers are cleared on every exit so the next request starts empty.
            lock (bufLock)
            {
                mybuf.Clear();
                Tbuf.Clear();
            }
            return result;
        }


        // Wait Timer With Call back function 
        private static void TimeOutEvent(Object source, ElapsedEventArgs e)
        {
            // Runs on a thread-pool thread and only sets the flag the wait loop polls.
            isWaitTimerExpired = true;
            waitTimer.Enabled = false;
            waitTimer.Stop();
        }
    }
}
