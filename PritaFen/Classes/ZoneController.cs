/*
 * Groups the objects used to talk to a zone controller. Each instance gets its own command
 * objects, while Commands, Addressing and the SendReceiveUSB link are static and shared by every
 * instance and by code such as EnhancedLogic. Static field initializers run before the static
 * constructor body, so SendReceive already exists when it is handed over. The handover happens the
 * first time any member of ZoneController is touched.
 */
using System.Runtime.CompilerServices;

namespace PritaFen.Classes
{
    public class ZoneController
    {
        public static bool ControllerConnected;
        // Genesis2Track's transport classes read its ZoneController's RemoteMode and SendReceive,
        // so this flag is that one and the static constructor hands SendReceive to it.
        public static bool RemoteMode { get => Genesis2Track.ZoneController.RemoteMode; set => Genesis2Track.ZoneController.RemoteMode = value; }

        public WhoIs Whois = new WhoIs();
        public DeviceStatus DeviceStatus = new DeviceStatus();
        public RunDiagnostic RunDiagnostic = new RunDiagnostic();
        public G3Parameters G3Parameters = new G3Parameters();
        public ReadDiagnostics ReadDiagnostics = new ReadDiagnostics();
        public Configuration Configuration = new Configuration();
        public EnhancedLogic EnhancedLogic = new EnhancedLogic();
        public static Commands Commands = new Commands();                
        public static Addressing Addressing = new Addressing();                
        public static SendReceiveUSB SendReceive = new SendReceiveUSB();

        static ZoneController()
        {
            Genesis2Track.ZoneController.SendReceive = SendReceive;
        }

        public enum eQueryType : byte
        {
            eQueryStatus = 0x11
        }

        /// <summary>
        /// One bit each in device-status reply bytes 2, 3 and 4.
        /// </summary>
        public enum eStatusMask : byte
        {
            /// <summary>
            /// Masks repeat across bytes; for example, 1 is eMaskDriverOpen, eMaskDown2Drive and
            /// eMaskZoneIsInfeed. A mask therefore means something only against its own status
            /// byte, and Enum.ToString on such a value may return any of the names that share it.
            /// </summary>
            eMaskDriverOpen = 1, eMaskUnderVoltage = 2, eMaskShortCircuit = 4, eMaskDriveStatus = 8,
            eMaskSleepStatus = 16, eMaskJamStatus = 32, eMaskZoneFull = 64, eMaskLongBox = 128,
            eMaskDown2Drive = 1, eMaskDown2Full = 2, eMaskDown1Drive = 4, eMaskDown1Full = 8,
            eMaskUp2Drive = 16, eMaskUp2Full = 32, eMaskUp1Drive = 64, eMaskUp1Full = 128,
            eMaskZoneIsInfeed = 1, eMaskZoneIsDischarge = 2, eMaskStandardEnhanced = 4, eMaskActiveSlug = 8,
            eMaskSlugNode = 16, eMaskDirectionNode = 32, eMaskSlugSignalType = 64, eMaskDirectionState = 128
        }
    }
}
