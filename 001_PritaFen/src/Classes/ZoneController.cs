using System.Runtime.CompilerServices;

namespace PritaFen.Classes
{
    /// <summary>
    /// Per-zone parameter objects are instance fields. The connection flags and transport objects
    /// are static, so every ZoneController shares one USB link and one remote-mode setting.
    /// </summary>
    public class ZoneController
    {
        public static bool ControllerConnected;
        public static bool RemoteMode;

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
    }
}
