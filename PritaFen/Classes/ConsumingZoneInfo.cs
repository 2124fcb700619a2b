namespace PritaFen.Classes
{
    /// <summary>
    /// This class stores information used for the Advanced Ascii tab's
    /// consuming signals configuration
    /// </summary>
    public class ConsumingZoneInfo
    {
        /// <summary>
        /// A property representing the Zone ID
        /// </summary>
        public int ZoneID { get; set; }

        /// <summary>
        /// A property representing the Zone Address
        /// </summary>
        public int ZoneAddress { get; set; }

        /// <summary>
        /// A property representing the Zone Cloneability
        /// </summary>
        public bool IsCloneable { get; set; }

        /// <summary>
        /// A property representing the consuming zone channel
        /// </summary>
        public int SelectedChannel { get; set; }

        /// <summary>
        /// A property representing the consuming zone action to be taken
        /// </summary>
        public int SelectedAction { get; set; }
    }
}
