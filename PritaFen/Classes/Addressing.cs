/*
 * Builds fixed-layout command byte arrays for a remote MID execute, an MID status check and reset,
 * and an upstream or downstream addressing initialization. The setters split a 16-bit address into
 * low and high bytes held in fields. Each getter writes its command bytes plus those stored bytes
 * into a preallocated array. So RemoteSizeByte and RemoteAddress must be set before
 * ExecuteMIDatAddress is read, and StartingAddress before either InitializeAddressing array is
 * read. Each getter returns its own field array, so a second read rewrites contents a caller may
 * still hold.
 */
using PritaFen.Windows;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Automation.Peers;
using System.Windows.Controls;

namespace PritaFen.Classes
{
    public class Addressing
    {
        /// <summary>
        /// Array lengths match the frames their getters fill: five bytes for the execute and
        /// initialize commands, two for the status check and reset.
        /// </summary>
        protected byte[] m_ExecuteMIDatAddress = new byte[5];
        protected byte[] m_CheckRemoteMIDStatus = new byte[2];
        protected byte[] m_ResetRemoteMIDStatus = new byte[2];
        protected byte[] m_InitializeAddressingUpstream = new byte[5];
        protected byte[] m_InitializeAddressingDownstream = new byte[5];
        protected byte m_RemoteSizeByte;
        protected int m_RemoteAddress;
        protected byte m_RemoteAddressLow;
        protected byte m_RemoteAddressHigh;
        protected int m_StartingAddress;
        protected byte m_StartingAddressLow;
        protected byte m_StartingAddressHigh;

        /// <summary>
        /// These status bytes are exposed read-only. m_PARM_SUCCESS has no initializer and no code
        /// here assigns it, so PARM_SUCCESS reads 0 unless a derived class sets it.
        /// </summary>
        protected byte m_PARM_WAITING = 0xE0;
        protected byte m_PARM_NOT_WAITING = 0xE1;
        protected byte m_PARM_SUCCESS;
        public byte[] ExecuteMIDatAddress
        {
            get
            {
                m_ExecuteMIDatAddress[0] = 0x23;
                m_ExecuteMIDatAddress[1] = 0x01;
                // The frame is two command bytes, then the size byte, then the address low byte
                // before the high byte.
                m_ExecuteMIDatAddress[2] = m_RemoteSizeByte;
                m_ExecuteMIDatAddress[3] = m_RemoteAddressLow;
                m_ExecuteMIDatAddress[4] = m_RemoteAddressHigh;
                return m_ExecuteMIDatAddress;
            }
        }
        public byte PARM_WAITING
        {
            get
            {
                return m_PARM_WAITING;
            }
        }
        public byte PARM_NOT_WAITING
        {
            get
            {
                return m_PARM_NOT_WAITING;
            }
        }
        public byte PARM_SUCCESS
        {
            get { return m_PARM_SUCCESS; }
        }

        public byte RemoteSizeByte
        {
            set
            {
                m_RemoteSizeByte = value;
            }
        }
        /// <summary>
        /// The masks keep only the low 16 bits, and dividing by 0x100 moves the high byte down.
        /// 0x1234 gives low 0x34 and high 0x12, while 0x12345 gives low 0x45 and high 0x23,
        /// dropping the top bits.
        /// </summary>
        public int RemoteAddress
        {
            set
            {
                m_RemoteAddressLow = (byte)(value & 0x00FF);
                m_RemoteAddressHigh = (byte)((value & 0xFF00) / 0x100);
            }
        }
        public int StartingAddress
        {
            set
            {
                m_StartingAddressLow = (byte)(value & 0x00FF);
                m_StartingAddressHigh = (byte)((value & 0xFF00) / 0x100);
            }
        }
        public byte[] CheckRemoteMIDStatus
        {
            get
            {
                m_CheckRemoteMIDStatus[0] = 0x23;
                m_CheckRemoteMIDStatus[1] = 0x02;
                return m_CheckRemoteMIDStatus;
            }
        }
        public byte[] ResetRemoteMIDStatus
        {
            get
            {
                m_ResetRemoteMIDStatus[0] = 0x23;
                m_ResetRemoteMIDStatus[1] = 0x03;
                return m_ResetRemoteMIDStatus;
            }
        }
        public byte[] InitializeAddressingUpstream
        {
            get
            {
                // The upstream and downstream frames differ only in their second byte, 0x01
                // against 0x02. Both carry the starting address with the low byte first.
                m_InitializeAddressingUpstream[0] = 0x26;
                m_InitializeAddressingUpstream[1] = 0x01;
                m_InitializeAddressingUpstream[2] = 0x02;
                m_InitializeAddressingUpstream[3] = m_StartingAddressLow;
                m_InitializeAddressingUpstream[4] = m_StartingAddressHigh;
                return m_InitializeAddressingUpstream;
            }
        }
        public byte[] InitializeAddressingDownstream
        {
            get
            {
                m_InitializeAddressingDownstream[0] = 0x26;
                m_InitializeAddressingDownstream[1] = 0x02;
                m_InitializeAddressingDownstream[2] = 0x02;
                m_InitializeAddressingDownstream[3] = m_StartingAddressLow;
                m_InitializeAddressingDownstream[4] = m_StartingAddressHigh;
                return m_InitializeAddressingDownstream;
            }
        }
    }//addressing end
}//namespace end
