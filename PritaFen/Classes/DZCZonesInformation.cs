namespace PritaFen.Classes
{
    /// <summary>
    /// One DZC of the system map: DZC n holds zone A at address n and zone B at n + 128. A zone ID
    /// of 255 marks a zone that is not there.
    /// </summary>
    public class DZCZonesInformation
    {
        public int DzcId { get; set; }

        public int ZoneAId { get; set; }

        public int ZoneBId { get; set; }

        public int ZoneAAddress { get; set; }

        public int ZoneBAddress { get; set; }
    }
}
