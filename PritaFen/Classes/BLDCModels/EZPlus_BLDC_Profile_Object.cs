namespace PritaFen.Classes.BLDCModels
{
    /// <summary>
    /// Values of these enums are the codes of the BLDC profile's bit fields, as
    /// BLDCController.Write_Profile_Object_To_Module packs them and
    /// Copy_Response_To_BLDC_Profile_Object reads them back. A setting screen's list index is the
    /// value (the motor model list starts at 1).
    /// </summary>
    public enum BLDC_Motor_Model_e : int
    {
        _033_06025_27W = 0,
        _033_09024_48W = 1,
        _033_09025_60W = 2
    }

    /// <summary>
    /// Bits 4-5 of profile byte 0; 0 is the standard E24 spool.
    /// </summary>
    public enum Conveyor_Spool_Type_e : int
    {
        _e24_Speed_Up = 1,
        _3_OD_Spool = 2,
        _4_PD_Spool = 3
    }

    /// <summary>
    /// Bits 6-7 of profile byte 0; 0 is the plain 1.9 roller.
    /// </summary>
    public enum Roller_Diameter_Type_e : int
    {
        _17_Plastisol = 1,
        _19_Plastisol = 2
    }

    /// <summary>
    /// Bit 6 of profile byte 2; 0 is clockwise.
    /// </summary>
    public enum Motor_Default_Rotation_e : int
    {
        CounterClockwise = 1
    }

    public enum Speed_Setpoint_Tolerance_e : int
    {
        Setpoint_Tolerance_5 = 0,
        Setpoint_Tolerance_10 = 1,
        Setpoint_Tolerance_25 = 2
    }

    public enum Motor_Brake_Mode_e : int
    {
        Brake_Mode_Coast = 0,
        Brake_Mode_Dynamic = 1
    }

    public enum Motor_Hold_Mode_e : int
    {
        Hold_Mode_No_Hold = 0,
        Hold_Mode_Zero_Motion = 1
    }

    public enum Motor_Accel_Ramp_e : int
    {
        Accel_Ramp_Full = 0,
        Accel_Ramp_075 = 1,
        Accel_Ramp_050 = 2,
        Accel_Ramp_025 = 3
    }

    public enum Motor_Decel_Ramp_e : int
    {
        Decel_Ramp_Full = 0,
        Decel_Ramp_075 = 1,
        Decel_Ramp_050 = 2,
        Decel_Ramp_025 = 3
    }

    public enum Motor_Restart_Mode_e : int
    {
        Restart_Mode_Auto = 0,
        Restart_Mode_Semi = 1,
        Restart_Mode_Manual = 2
    }

    /// <summary>
    /// The BLDC motor profile of one zone. Field order is that of the profile payload; the enum
    /// fields are int-sized, so the memory image is not the byte layout.
    /// </summary>
    public struct EZPlus_BLDC_Profile_Object
    {
        public BLDC_Motor_Model_e Motor_Model_ID;
        public Conveyor_Spool_Type_e Conveyor_Spool_Type;
        public Roller_Diameter_Type_e Roller_Diameter;
        public Speed_Setpoint_Tolerance_e Set_Point_Tolerance;
        public Motor_Brake_Mode_e Brake_Mode;
        public Motor_Hold_Mode_e Hold_Mode;
        public Motor_Accel_Ramp_e Accel_Ramp;
        public Motor_Decel_Ramp_e Decel_Ramp;
        public Motor_Restart_Mode_e Restart_Mode;
        public Motor_Default_Rotation_e Motor_Forward_Rotation;
        public byte Max_Motor_Current;                  // tenths of an amp
        public ushort Speed_Set_Point;                  // RPM
    }
}
