namespace PritaFen.Classes
{
    /// <summary>
    /// One logic block of a special logic function, as read from its XML file.
    /// </summary>
    public class SpecialLogicRegisters
    {
        public byte SetMask { get; set; }

        public byte SetPattern { get; set; }

        public byte ClearMask { get; set; }

        public byte ClearPattern { get; set; }

        public byte StateMask { get; set; }

        public byte StatePattern { get; set; }

        public byte OutDelayPattern { get; set; }

        public byte OutStatePattern { get; set; }

        public byte Flags { get; set; }

        public int Timer { get; set; }
    }
}
