/*
 * Defines the enums and plain structs that model an EZPlus zone controller's settings.
 * EZPlus_Configuration_Object and EZPlus_Parameter_Object group the settings, and
 * EZPLus_Logic_Block_Object holds five logic blocks. The smaller structs and the enums give each
 * field its allowed values. The types hold data only and declare no methods. Most enums count up
 * from zero in declaration order, so inserting or reordering a member shifts the numeric value of
 * every member after it.
 */
using System;

namespace PritaFen.Classes
{
    /// <summary>
    /// Values run 0 to 2, and Disabled is 0, so the Accumulate_Mode of a new
    /// EZPlus_Parameter_Object reads as Disabled.
    /// </summary>
    public enum Accumulation_Mode_e : int
    {
        Disabled = 0,
        Fixed_Length_Accumulation = 1,
        Dynamic_Length_Accumulation = 2
    }

    public enum Singulation_Edge_Type_e : int
    {

        Trailing_Edge_Singulation = 0,                                                 
        Leading_Edge_Singulation = 1                                                       
    }

    public enum Zone_Kill_Type_e : int
    {
        Standard_Mode = 0,                                               
        Timed_Mode = 1,
    }

    public enum ZPA_Window_Type_e : int
    {
        Window_Size_Normal = 0,											
        Window_Size_Sensitive = 1,											
        Window_Size_Very_Sensitive = 2,							
    }

    public enum ZPA_Offset_Type_e : int
    {
        Offset_White = 0,													
        Offset_Clear = 1,													
        Offset_Black = 2,													
    }

    /// <summary>
    /// Byte-backed, unlike most of these enums; Accumulate_Delay and Transport_Delay take 1 and 2
    /// from their position.
    /// </summary>
    public enum Transport_Delay_e : byte
    {
        No_Delay = 0,												 
        Accumulate_Delay,
        Transport_Delay
    }

    public enum Inverted_Type_e : int
    {
        Normal = 0,
        Inverted = 1
    }

    public enum Slug_Mode_e : int
    {
        Follow = 0,
        Singulate_Only = 1,
        Slug_Only = 2,
    }

    public enum Smart_PR_Type_e : int
    {
        PR_Type_G3 = 0,
        PR_Type_G4 = 1,
        /// <summary>
        /// Takes 2 implicitly, following PR_Type_G4.
        /// </summary>
        PR_Type_Align,
    }

    /// <summary>
    /// Members after Channel_A_Only count up from 0, so ChA_AND_ChB is 3.
    /// </summary>
    public enum Transducer_Logic_e : int
    {
        Channel_A_Only = 0,												// Run only on A
        Channel_B_Only,													// Run only on B
        ChA_OR_ChB,														// A or B, but no speed until results match
        ChA_AND_ChB,													    // A and B speeds committed
    }

    /// <summary>
    /// Only 0x55 and 0xAA are named, so the zero value of Zone_Length_Mode in a default
    /// EZPlus_Parameter_Object matches neither member, and Enum.IsDefined returns false for it.
    /// </summary>
    public enum Zone_Length_e : int
    {
        Zone_Length_Cal = 0x55,
        Zone_Length_Use = 0xAA
    }

    public enum ACE_Operation_Type_e : int
    {
        ACE_Disabled = 0,													
        ACE_Enabled,												
        ACE_Logic,
    }

    public enum ACE_Swap_Logic_Type_e : int
    {
        Normal = 0,
        Swapped = 1,
    }

    
    /// <summary>
    /// Byte-backed, with explicit values 0x00 and 0x01.
    /// </summary>
    public enum Solenoid_Polarity_e : byte
    {
        Air_To_Drive = 0x00,
        Air_To_Brake = 0x01
    }

    /// <summary>
    /// Values run 0 to 8 in declaration order, so Smart_Singulate is 8.
    /// </summary>
    public enum Logic_Block_Function_e : int
    {
        No_Function = 0,
        Delay_Upstream_Zone_Release,
        High_Performance_Brake_Pulse,
        High_Speed_Accumulation,
        PE_Off_Delay,
        PE_On_Delay,
        Brake_Pulse,
        Slide_Through_Accumulation,
        Smart_Singulate,
    }

    /// <summary>
    /// Fourteen members numbered 0 to 13; ePSS_AUX_INPUT_HW is 13, and zero means the signal is
    /// disabled.
    /// </summary>
    public enum Produced_Signal_Source_e : int
    {
        ePSS_SIGNAL_DISABLED = 0,
        ePSS_ZONE_RUN,
        ePSS_ZONE_BOX,
        ePSS_UP1_RUN,
        ePSS_UP1_BOX,
        ePSS_DN1_RUN,
        ePSS_DN1_BOX,
        ePSS_PLC_Q0,
        ePSS_PLC_Q1,
        ePSS_PLC_Q2,
        ePSS_PLC_Q3,
        ePSS_LOGIC_BLK_OUT,					
        ePSS_BLOCK_N_STOP,
        ePSS_AUX_INPUT_HW
    }

    /// <summary>
    /// Eighteen members, 0 to 17, named and ordered like BLDC_Control_Signal_Source_e, so a plain
    /// cast carries a value between the two; for example, (BLDC_Control_Signal_Source_e)eCSS_PLC_Q3
    /// gives Q3_CMD, and both are 17.
    /// </summary>
    public enum Control_Signal_Source_e : int
    {
        eCSS_SIGNAL_DISABLED = 0,							
        eCSS_AUX_INPUT_HW,											
        eCSS_LOGIC_BLK_OUT,											
        eCSS_XDCR_CHB_HW,											
        eCSS_SCS_SLUG_MODE,							
        eCSS_SCS_DIRECTION,							
        eCSS_SCS_ZONE_KILL,							
        eCSS_SCS_CH1,
        eCSS_SCS_CH2,
        eCSS_SCS_CH3,
        eCSS_PCS_CH0,
        eCSS_PCS_CH1,
        eCSS_PCS_CH2,
        eCSS_PCS_CH3,
        eCSS_PLC_Q0,
        eCSS_PLC_Q1,
        eCSS_PLC_Q2,
        eCSS_PLC_Q3,
    }

    /// <summary>
    /// eSSC_INVALID_SIGNAL is 0, so the Signal of a default EZPlus_scs_Channel_Object reads as
    /// invalid; the listed signals take 1 to 12.
    /// </summary>
    public enum System_Signal_Channel_e: int    
    {
        eSSC_INVALID_SIGNAL = 0,
        eSSC_PSS_CH0,               // Produced Signal Source Channel 0
        eSSC_PSS_CH1,               // Produced Signal Source Channel 1
        eSSC_PSS_CH2,               // Produced Signal Source Channel 2
        eSSC_PSS_CH3,               // Produced Signal Source Channel 3
        eSSC_BOX_FBK,           	// Upstream Zone Box Status
        eSSC_RUN_FBK,                   // Upstream Zone Run Status
        eSSC_XC_CHA,                    // This Zone Transducer Channel A
        eSSC_XC_CHB,                    // This Zone Transducer Channel B
        eSSC_ACT_IN,                    // This Zone Actuator Status
        eSSC_AUX_IN,                    // This Zone Aux Input Status
        eSSC_DV_ID_0,                   // This Zone Divert ID Input 0
        eSSC_DV_ID_1                    // This Zone Divert ID Input 1
    }

    public enum BLDC_Control_Signal_Source_e : int
    {
        Disabled = 0,
        Aux_Input,
        Logic_Block_Output,
        Transducer_ChB,
        SSC_Slug_Control,
        SSC_Direction,
        SSC_Zone_Kill,
        SSC_1,
        SSC_2,
        SSC_3,
        PCS_Ch0,
        PCS_Ch1,
        PCS_Ch2,
        PCS_Ch3,
        Q0_CMD,
        Q1_CMD,
        Q2_CMD,
        Q3_CMD
    }

    /// <summary>
    /// Values 0 to 3 in declaration order.
    /// </summary>
    public enum Actuator_Drive_Type_e : int
    {
        ABEZ = 0,					
        E24EZ,  
        CREZD,  
        NBEZ

    }

    public enum Enable_Type_e : byte
    {
        Disabled = 0x00,
        Enabled = 0x01
    }

    /// <summary>
    /// Each value is a selector code, not the factor itself: Multiplier_X20 is stored as 3 and
    /// Multiplier_X80 as 5, so code that needs the factor must map the member rather than use its
    /// number.
    /// </summary>
    public enum Time_Base_Mulitplier_e :int
    {
        Multiplier_X2 = 0,
        Multiplier_X4 = 1,
        Multiplier_X8 = 2,
        Multiplier_X20 = 3,
        Multiplier_X40 = 4,
        Multiplier_X80 = 5,
    }

    /// <summary>
    /// Values 0 to 2, in the same order as InstantiateBLDCSignals.BLDCServoModes.
    /// </summary>
    public enum Motor_Servo_Mode_e : int
    {
        Servo_One_Direction = 0,
        Servo_Two_Direction = 1,
        Servo_PLC_Control = 2,
    }

    // New definitions for Enhanced Logic
    public struct EZPlus_Logic_Function
    {
        /// <summary>
        /// One standard logic-block setting: the function it runs, a time-base multiplier code and
        /// a time base.
        /// </summary>
        public Logic_Block_Function_e Logic_ID;
        public Time_Base_Mulitplier_e Multiplier;
        /// <summary>
        /// A byte, so the time base ranges from 0 to 255.
        /// </summary>
        public byte Time_Base;
    }

    /// <summary>
    /// Holds nine bytes of logic-block settings as one bool per bit, with each byte's bits declared
    /// from D7 down to D0, followed by a 16-bit Timer; the bits are kept unpacked, one field each.
    /// </summary>
    public struct Logic_Block
    {
        // Byte 0
        public bool SetMask_D7;
        public bool SetMask_D6;
        public bool SetMask_D5;
        public bool SetMask_D4;
        public bool SetMask_D3;
        public bool SetMask_D2;
        public bool SetMask_D1;
        public bool SetMask_D0;

        // Byte 1
        public bool SetPattern_D7;
        public bool SetPattern_D6;
        public bool SetPattern_D5;
        public bool SetPattern_D4;
        public bool SetPattern_D3;
        public bool SetPattern_D2;
        public bool SetPattern_D1;
        public bool SetPattern_D0;

        // Byte 2
        public bool ClearMask_D7;
        public bool ClearMask_D6;
        public bool ClearMask_D5;
        public bool ClearMask_D4;
        public bool ClearMask_D3;
        public bool ClearMask_D2;
        public bool ClearMask_D1;
        public bool ClearMask_D0;

        // Byte 3
        public bool ClearPattern_D7;
        public bool ClearPattern_D6;
        public bool ClearPattern_D5;
        public bool ClearPattern_D4;
        public bool ClearPattern_D3;
        public bool ClearPattern_D2;
        public bool ClearPattern_D1;
        public bool ClearPattern_D0;

        // Byte 4
        public bool StateMask_D7;
        public bool StateMask_D6;
        public bool StateMask_D5;
        public bool StateMask_D4;
        public bool StateMask_D3;
        public bool StateMask_D2;
        public bool StateMask_D1;
        public bool StateMask_D0;

        // Byte 5
        public bool StatePattern_D7;
        public bool StatePattern_D6;
        public bool StatePattern_D5;
        public bool StatePattern_D4;
        public bool StatePattern_D3;
        public bool StatePattern_D2;
        public bool StatePattern_D1;
        public bool StatePattern_D0;

        // Byte 6
        public bool OutputDelay_D7;
        public bool OutputDelay_D6;
        public bool OutputDelay_D5;
        public bool OutputDelay_D4;
        public bool OutputDelay_D3;
        public bool OutputDelay_D2;
        public bool OutputDelay_D1;
        public bool OutputDelay_D0;

        // Byte 7
        public bool OutputState_D7;
        public bool OutputState_D6;
        public bool OutputState_D5;
        public bool OutputState_D4;
        public bool OutputState_D3;
        public bool OutputState_D2;
        public bool OutputState_D1;
        public bool OutputState_D0;

        // Byte 8
        public bool Flags_D7;
        public bool Flags_D6;
        public bool Flags_D5;
        public bool Flags_D4;
        public bool Flags_D3;
        public bool Flags_D2;
        public bool Flags_D1;
        public bool Flags_D0;

        // Next two bytes
        public ushort Timer; 
    };

    /// <summary>
    /// A default instance has Zone 0, Signal eSSC_INVALID_SIGNAL and Type 0.
    /// </summary>
    public struct EZPlus_scs_Channel_Object
    {
        public byte Zone;                       // used only for PCS_Channel settings
        public System_Signal_Channel_e Signal;   // All      
        public byte Type;                       // used only for SSC type settings
    }

    /// <summary>
    /// Gathers the zone's operating parameters, logic-block functions and SSC channel choices,
    /// ending with crc16; in memory the int-backed enum fields take four bytes each, while
    /// Transport_Mode, Jam_Enable, Tracking_Mode and Reverse_Operation are byte-backed.
    /// </summary>
    public struct EZPlus_Parameter_Object
    {
        public Slug_Mode_e Slug_Mode;
        public Transport_Delay_e Transport_Mode;
        public byte SPARE_BIT_00;
        public Enable_Type_e Jam_Enable;
        public Smart_PR_Type_e Smart_PR_Mode;
        public Transducer_Logic_e Transducer_Mode;
        public Zone_Length_e Zone_Length_Mode;
        public byte SPARE_BIT_01;
        public byte Diffuse_Attenuation;
        public byte Sleep_Timer;
        public byte Transport_Delay_Timer;
        public byte Zone_Stop_Mode;
        public byte Loading_Zone_Timer;
        public byte Cascaded_Release_Timer;
        public byte NBEZ_Brake_Timer;
        /// <summary>
        /// Travel_Zone_Timer and Conveyor_Speed are 16-bit (0 to 65535), while the other timers
        /// here are bytes (0 to 255).
        /// </summary>
        public ushort Travel_Zone_Timer;
        public ushort Conveyor_Speed;               // Normally FPM
        public byte Zone_Length;
        public byte e24_Speed;
        public ZPA_Window_Type_e ZPA_Window_Size;
        public ZPA_Offset_Type_e ZPA_Window_Offset;
        public Zone_Kill_Type_e Zone_Kill_Mode;
        public byte SPARE_BIT_03;
        public Singulation_Edge_Type_e Singulation_Mode;
        public Accumulation_Mode_e Accumulate_Mode;
        public Enable_Type_e Tracking_Mode;
        public Enable_Type_e Reverse_Operation;
        public byte Jam_Timer;
        /// <summary>
        /// Four standard logic-block settings, each holding a function ID, a multiplier code and a
        /// time base.
        /// </summary>
        public EZPlus_Logic_Function Standard_Logic_Block_1;
        public EZPlus_Logic_Function Standard_Logic_Block_2;
        public EZPlus_Logic_Function Standard_Logic_Block_3;
        public EZPlus_Logic_Function Standard_Logic_Block_4;
        /// <summary>
        /// Seven SSC channel assignments, each defaulting to eSSC_INVALID_SIGNAL in a new instance.
        /// </summary>
        public EZPlus_scs_Channel_Object SSC_Slug_Mode;
        public EZPlus_scs_Channel_Object SSC_Direction;
        public EZPlus_scs_Channel_Object SSC_Zone_Kill;
        public EZPlus_scs_Channel_Object SSC_Channel_1;
        public EZPlus_scs_Channel_Object SSC_Channel_2;
        public EZPlus_scs_Channel_Object SSC_Channel_3;
        public EZPlus_scs_Channel_Object SSC_Motor_Speed;
        public ushort Motor_Speed_FPM;              // same as above, only useful for BSM
        public byte SPARE_BYTE_06;
        public ushort crc16;
    }

    /// <summary>
    /// Five Logic_Block values numbered 0 to 4, while EZPlus_Parameter_Object holds four standard
    /// logic-block settings numbered 1 to 4.
    /// </summary>
    public struct EZPLus_Logic_Block_Object
    {
        public Logic_Block Logic_Block_0;
        public Logic_Block Logic_Block_1;
        public Logic_Block Logic_Block_2;
        public Logic_Block Logic_Block_3;
        public Logic_Block Logic_Block_4;

    }

    /// <summary>
    /// Zone configuration: legacy address and type fields, the signal sources and polarities for
    /// ZCS inputs, PSS outputs and PCS channels, divert IDs and masks, and servo settings, ending
    /// with crc16.
    /// </summary>
    public struct EZPlus_Configuration_Object
    {
        public ushort Legacy_Address;
        public ushort Config_AppCode;
        public byte Legacy_ZC_Type;
        public byte Legacy_Flags;
        public byte SPARE_BYTE_01;
        /// <summary>
        /// Every ZCS_*_Source field uses Control_Signal_Source_e, so a zero value means
        /// eCSS_SIGNAL_DISABLED.
        /// </summary>
        public Control_Signal_Source_e ZCS_Zone_Stop_Source;
        public ACE_Operation_Type_e ACE_Zone_OpType;
        public Zone_Placement_Type_e Zone_Placement;
        public Zone_Control_Type_e Zone_Control_Mode;
        public Actuator_Drive_Type_e Zone_Actuation_Type;
        /// <summary>
        /// In a new instance the PSS sources default to ePSS_SIGNAL_DISABLED (0).
        /// </summary>
        public Produced_Signal_Source_e PSS_Channel_1;
        public Produced_Signal_Source_e PSS_Channel_2;
        /// <summary>
        /// In a new instance each Inverted_Type_e field defaults to Normal (0).
        /// </summary>
        public Inverted_Type_e ZCS_Zone_Stop_Polarity;
        public Inverted_Type_e Product_Flow;
        public ACE_Swap_Logic_Type_e ACE_Swap_Logic;
        public Inverted_Type_e PSS_Channel_0_Polarity;
        public Inverted_Type_e PSS_Channel_1_Polarity;
        public byte SPARE_BIT_02;
        public EZPlus_scs_Channel_Object PCS_Channel_1;
        public EZPlus_scs_Channel_Object PCS_Channel_2;
        public EZPlus_scs_Channel_Object PCS_Channel_3;
        public EZPlus_scs_Channel_Object PCS_Channel_4;
        public Produced_Signal_Source_e PSS_Channel_3;
        public Produced_Signal_Source_e PSS_Channel_4;
        public Produced_Signal_Source_e PSS_Aux_Port_Output;          // new Rev 1.12 only
        public Enable_Type_e Clone_Copy_Protect;
        public Enable_Type_e SWD_Parameter_Protect;
        public Enable_Type_e NBEZ_Brake_Zone;
        public Inverted_Type_e PSS_Aux_Port_Polarity;         // new Rev 1.12 only. SPARE_BIT_03 is legacy.
        public Control_Signal_Source_e ZCS_Slug_Mode_Source;
        public Control_Signal_Source_e ZCS_Zone_Kill_Source;
        public Control_Signal_Source_e ZCS_Direction_Source;
        public Control_Signal_Source_e ZCS_Xdcr_ChB_Source;
        public Control_Signal_Source_e ZCS_Logic_Block_Source;
        public Control_Signal_Source_e ZCS_Zone_Wake_Up_Source;
        public Inverted_Type_e ZCS_Slug_Mode_Polarity;
        public Inverted_Type_e ZCS_Zone_Kill_Polarity;
        public Inverted_Type_e ZCS_Direction_Polarity;
        public Inverted_Type_e ZCS_Xdcr_Chb_Polarity;
        public Inverted_Type_e ZCS_Logic_Block_Polarity;
        public Inverted_Type_e ZCS_Zone_Wake_Up_Polarity;
        public Inverted_Type_e PSS_Channel_2_Polarity;
        public Inverted_Type_e PSS_Channel_3_Polarity;
        public byte SPARE_BYTE_05;
        /// <summary>
        /// Two 32-bit divert IDs, each paired with a 32-bit mask.
        /// </summary>
        public uint Divert_ID_1;
        public uint Divert_ID_2;
        public uint Divert_Mask_1;
        public uint Divert_Mask_2;
        public ushort Servo_Rotation_Increment;
        /// <summary>
        /// Unlike the ZCS_*_Source fields, this uses BLDC_Control_Signal_Source_e, but the two
        /// enums share values, so a cast carries a setting across.
        /// </summary>
        public BLDC_Control_Signal_Source_e Servo_Mode_Source;
        public Motor_Servo_Mode_e Servo_Mode;           // final goof - this is 16 bits and should be 2 bytes
        public byte Servo_Mode_Polarity;                // addressed. different polarity
        public byte SPARE_BYTE_06;
        public ushort crc16;
    }
}
