using System.Collections.Generic;

namespace PritaFen.Classes
{
    /// <summary>
    /// The system map of the connected DZC chain, filled from a system map reply by
    /// CopyToSystemMapObject. A DZC count of 0 means every query stays local.
    /// </summary>
    public class DZCSystemMap
    {
        public int CountOfDZCDevices { get; set; }

        public int NumberOfZonesEnabled { get; set; }

        public int ConnectedDZCId { get; set; }

        public int ConnectedZoneAddress { get; set; }

        public int ConnectedZoneId { get; set; }

        public List<DZCZonesInformation> DzcZonesInformation { get; set; } = new List<DZCZonesInformation>();

        /// <summary>
        /// Looks the zone ID up in MainWindow.systemMap and returns its zone address, or 255 when
        /// no DZC holds that ID.
        /// </summary>
        public static byte GetZoneAddress(int zoneId)
        {
            foreach (DZCZonesInformation zone in MainWindow.systemMap.DzcZonesInformation)
            {
                if (zone.ZoneAId == zoneId)
                    return (byte)zone.ZoneAAddress;
                if (zone.ZoneBId == zoneId)
                    return (byte)zone.ZoneBAddress;
            }
            return 255;
        }

        /// <summary>
        /// Looks the zone address up in MainWindow.systemMap and returns its zone ID as text, or an
        /// empty string when the map has no such address.
        /// </summary>
        public static string GetZoneID(byte zoneAddress)
        {
            foreach (DZCZonesInformation zone in MainWindow.systemMap.DzcZonesInformation)
            {
                if (zone.ZoneAAddress == zoneAddress)
                    return zone.ZoneAId.ToString();
                if (zone.ZoneBAddress == zoneAddress)
                    return zone.ZoneBId.ToString();
            }
            return string.Empty;
        }
    }
}
