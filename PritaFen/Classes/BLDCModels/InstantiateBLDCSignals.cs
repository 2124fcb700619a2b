/*
 * Declares fixed text tables for BLDC motor settings as public static string arrays, and holds no
 * logic.
 */
using System.Windows;

namespace PritaFen.Classes.BLDCModels
{
    public static class InstantiateBLDCSignals
    {
        #region Class Enums 

        public static string[] BLDCMotorTypes = { "033.09024 48W", "033.09025 60W"};
        public static string[] BLDCRotationTypes = { "Clockwise (CW)", "Counter Clockwise (CCW)" };
        public static string[] BLDCPointTolerances = { "+/- 5%", "+/- 10%", "+/- 25%" };
        public static string[] BLDCRampSpeeds = { "Full Speed", "3/4 Speed", "1/2 Speed", "1/4 Speed" };
        public static string[] BLDCSignals = {"Disabled", "PSS_Ch1", "PSS_Ch2", "PSS_Ch3", "PSS_Ch4", "BOX_STAT", "ACT_FBK", "ChA_FBK", "ChB_FBK",
                                              "RUN_FBK", "AUX_FBK", "RUN_STAT", "DIR_STAT"};
        /// <summary>
        /// Same order as Motor_Servo_Mode_e, so the entry at index i names the member whose value
        /// is i.
        /// </summary>
        public static string[] BLDCServoModes = { "One Direction", "Two Direction", "PLC Control" };
        /// <summary>
        /// Eighteen entries in the same order as BLDC_Control_Signal_Source_e and
        /// Control_Signal_Source_e, so index i names the source with value i; reordering the array
        /// or either enum breaks that match.
        /// </summary>
        public static string[] BLDCServoSignals = { "Disabled", "Aux Input", "Logic Block Output", "Transducer ChB", "SSC Slug Control", "SSC Direction",
                                                     "SSC Zone Kill", "SSC 1", "SSC 2", "SSC 3", "PCS Ch0", "PCS Ch1", "PCS Ch2", "PCS Ch3",
                                                     "Q0 CMD", "Q1 CMD", "Q2 CMD", "Q3 CMD"};
        #endregion
    }
}
