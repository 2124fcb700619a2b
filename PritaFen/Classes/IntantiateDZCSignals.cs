namespace PritaFen.Classes
{
    /// <summary>
    /// Display strings for the DZC signal option lists. Each list is indexed by the value of the
    /// enum its combo boxes cast to, so entry n stands for value n. The per-control lists share
    /// their base list's entries: every combo casts its index straight to the same enum.
    /// </summary>
    public static class IntantiateDZCSignals
    {
        #region Class Enums

        /// <summary>
        /// Follows Inverted_Type_e.
        /// </summary>
        public static string[] InvertedType = { "Normal", "Inverted" };
        /// <summary>
        /// Follows Produced_Signal_Source_e.
        /// </summary>
        public static string[] producedSignalSourceValues = { "Disabled", "Zone Run", "Zone Box", "Upstream Run", "Upstream Box", "Downstream Run",
                                                              "Downstream Box", "PLC Q0", "PLC Q1", "PLC Q2", "PLC Q3", "Logic Block Output",
                                                              "Block N Stop", "Aux Input" };
        public static string[] producedSignalSourceValuesD = producedSignalSourceValues;
        public static string[] producedSignalSourceValuesZB = producedSignalSourceValues;
        public static string[] producedSignalSourceValuesZD = producedSignalSourceValues;
        /// <summary>
        /// Follows Control_Signal_Source_e, which BLDC_Control_Signal_Source_e mirrors value for
        /// value, so the BLDC servo signal names serve here too.
        /// </summary>
        public static string[] zoneControlSignalValues = BLDCModels.InstantiateBLDCSignals.BLDCServoSignals;
        public static string[] zoneControlSignalValuesSC = zoneControlSignalValues;
        public static string[] zoneControlSignalValuesAI = zoneControlSignalValues;
        public static string[] zoneControlSignalValuesZK = zoneControlSignalValues;
        public static string[] zoneControlSignalValuesD = zoneControlSignalValues;
        public static string[] zoneControlSignalValuesTC = zoneControlSignalValues;
        public static string[] zoneControlSignalValuesLB = zoneControlSignalValues;
        public static string[] zoneControlSignalValuesX = zoneControlSignalValues;
        /// <summary>
        /// Follows System_Signal_Channel_e; entry 0 leaves the channel unused.
        /// </summary>
        public static string[] consumingSignalSourceValues = { "Disabled", "PSS Ch0", "PSS Ch1", "PSS Ch2", "PSS Ch3", "Box Feedback",
                                                               "Run Feedback", "Transducer ChA", "Transducer ChB", "Actuator Input",
                                                               "Aux Input", "Divert ID 0", "Divert ID 1" };
        #endregion
    }
}
