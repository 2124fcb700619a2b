/*
 * Plain data holder for a zone's ID, address, selected channel, producing signal and
 * IsSWDProtectDisabled flag.
 */
namespace PritaFen.Classes
{
    public class ProducingZoneInfo
    {
        public int ZoneID { get; set; }

        public int ZoneAddress { get; set; }

        public int SelectedChannel { get; set; }

        public int ProducingSignal { get; set; }

        public bool IsSWDProtectDisabled { get; set; }
    }
}
