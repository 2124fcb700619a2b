namespace PritaFen.Classes
{
    /// <summary>
    /// Two-bit field in bits 2-3 of configuration byte 12; 0 is a standard zone. The value is the
    /// index of its button in ZoneLocationScreen's zoneLocationGrid.
    /// </summary>
    public enum Zone_Placement_Type_e : int
    {
        Infeed = 1,
        Discharge = 2
    }

    /// <summary>
    /// Two-bit field in bits 4-5 of configuration byte 12; 0 is ZPA only. The value is the index
    /// of its button in ZoneControlModeScreen's buttonGrid (zpaOnly, plcOnly, transport).
    /// </summary>
    public enum Zone_Control_Type_e : int
    {
        Zone_Control_PLC_Only = 1,
        Zone_Control_Override = 2
    }
}
