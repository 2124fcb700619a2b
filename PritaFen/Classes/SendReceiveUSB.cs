using Genesis2Track;
using System;
using System.Diagnostics;

namespace PritaFen.Classes
{
    /// <summary>
    /// Genesis2Track's SendReceiveUSB, plus the DZC exchange through the USB adapter.
    /// </summary>
    public class SendReceiveUSB : Genesis2Track.SendReceiveUSB
    {
        /// <summary>
        /// Opens the USB adapter; a serial cable has none, so nothing is opened then.
        /// </summary>
        public void OpenUSB()
        {
            if (AdapterIsUSB)
                OpenCom();
        }

        /// <summary>
        /// Writes a frame that ChRp has already closed with its CRC, then reads for up to 1.5 s
        /// until a whole reply frame (payload length in byte 2, plus 5) has come. The reply goes
        /// to ChRp.RxMsg, cut to the frame when whole and all zero when nothing came. True means a
        /// whole frame with a good CRC.
        /// </summary>
        public bool SendDZCDataUSB(byte[] TxData)
        {
            byte[] reply = new byte[266];
            int count = 0, queueStatus = 0, written = 0, read = 0, got = 0;
            USBDLLModule.SI_FlushBuffers(USBDLLModule.hUSBDevice, 1, 1);
            if (USBDLLModule.SI_Write(USBDLLModule.hUSBDevice, ref TxData[0], TxData.Length, ref written, IntPtr.Zero) == 0
                && written == TxData.Length)
            {
                Stopwatch timer = Stopwatch.StartNew();
                while ((got < 3 || got < reply[2] + 5) && timer.ElapsedMilliseconds < 1500)
                {
                    USBDLLModule.SI_CheckRXQueue(USBDLLModule.hUSBDevice, ref count, ref queueStatus);
                    if (count > 0 && USBDLLModule.SI_Read(USBDLLModule.hUSBDevice, ref reply[got], Math.Min(count, reply.Length - got), ref read, IntPtr.Zero) == 0)
                        got += read;
                }
            }
            bool whole = got >= 3 && got >= reply[2] + 5;
            if (whole)
                Array.Resize(ref reply, reply[2] + 5);
            ChRp.RxMsg = reply;
            // 3911 is what an intact frame gives when its own CRC bytes are included (see ChRp).
            return whole && MainWindow.channel.CRC16_calcCrc(ref reply, reply.Length) == 3911;
        }
    }
}
