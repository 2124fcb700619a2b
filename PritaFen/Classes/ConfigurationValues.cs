namespace PritaFen.Classes
{
    /// <summary>
    /// This class is used to return a printable string for certain configuration selections
    /// </summary>
    public class ConfigurationValues
    {
        #region Public Methods

        /// <summary>
        /// This method will get the printable string for the Sleep Timer configuration
        /// </summary>
        /// <param name="sleepTimer">The Sleep Timer as a value from the radio button</param>
        /// <returns>The string representing the sleep timer</returns>
        public string GetSleepTimerString(int sleepTimer)
        {
            // Only zero maps to "Disabled"; every other value, including a negative one, is
            // printed unscaled with " Seconds", so 30 becomes "30 Seconds". The cascade and jam
            // timers below scale their values.
            string sleepTimerString = string.Empty;
            //Zero will be "Disabled"
            if (sleepTimer == 0)
                sleepTimerString = "Disabled";
            else
                //Add " Seconds" to the radio button value
                sleepTimerString = System.Convert.ToString(sleepTimer) + " Seconds";
            return sleepTimerString;
        }

        /// <summary>
        /// This method will get the printable string for the Singulate Slug configuration
        /// </summary>
        /// <param name="singulateSlug">The Singulate Slug as an integer from the radio button</param>
        /// <returns>The string representing the singulate slug</returns>
        public string GetSingulateSlugString(int singulateSlug)
        {
            // 0 and 1 are matched exactly. Every other value falls through to "Slug Only",
            // including out-of-range ones such as 7 or -1, so this never returns an empty string.
            string singulateSlugString = string.Empty;
            //If the value is 0, return "Follow External Signal"
            if (singulateSlug == 0)
                singulateSlugString = "Follow External Signal";
            //If the value is 1, return "Singulate Only"
            else if (singulateSlug == 1)
                singulateSlugString = "Singulate Only";
            //Otherwise, return "Slug Only"
            else
                singulateSlugString = "Slug Only";
            return singulateSlugString;
        }

        /// <summary>
        /// This method will get the printable string for the Zone Output Mode configuration
        /// </summary>
        /// <param name="zoneOutputMode">The Zone Output Mode as an integer from the radio button</param>
        /// <returns>The string representing the Zone Output Mode</returns>
        public string GetZoneOutputModeString(int zoneOutputMode)
        {
            // Only zero is "Off To Stop"; any nonzero value reads as "On To Stop".
            string zoneOutputModeString = string.Empty;
            //If the value is 0, return "Off To Stop"
            if (zoneOutputMode == 0)
                zoneOutputModeString = "Off To Stop";
            //Otherwise, return "On To Stop"
            else
                zoneOutputModeString = "On To Stop";
            return zoneOutputModeString;
        }

        /// <summary>
        /// This method will get the printable string for the Jam Detection configuration
        /// </summary>
        /// <param name="status">The Jam Detection status as an integer from the radio button</param>
        /// <returns>The string representing the Jam Detection</returns>
        public string GetStatusString(int status)
        {
            // Any nonzero value reads as "Enabled", so 2 is shown the same as 1. The Enable_Type_e
            // overload below treats everything but Disabled the same way.
            string statusString = string.Empty;
            //If the value is 0, return "Disabled"
            if (status == 0)
                statusString = "Disabled";
            //Otherwise, return "Enabled"
            else
                statusString = "Enabled";
            return statusString;
        }

        /// <summary>
        /// This method will get the printable string for the Zone Operating Mode configuration
        /// </summary>
        /// <param name="zoneOperatingMode">The Zone Operating Mode as an integer from the radio button</param>
        /// <returns>The string representing the Zone Operating Mode</returns>
        public string GetZoneOperatingModeString(int zoneOperatingMode)
        {
            // Only zero is "Fixed Zone Length"; every other value reads as "Dynamic Zone Length".
            string zoneOperatingModeString = string.Empty;
            //If the value is 0, return "Fixed Zone Length"
            if (zoneOperatingMode == 0)
                zoneOperatingModeString = "Fixed Zone Length";
            //Otherwise, return "Dynamic Zone Length"
            else
                zoneOperatingModeString = "Dynamic Zone Length";
            return zoneOperatingModeString;
        }

        /// <summary>
        /// This method will get the printable string for the Sensor Configuration
        /// </summary>
        /// <param name="sensorConfiguration">The Sensor Configuration as an integer from the radio button</param>
        /// <returns>The string representing the Sensor Configuration</returns>
        public string GetSensorConfigurationString(int sensorConfiguration)
        {
            // Values 0 to 2 are matched exactly. 3 and anything outside 0 to 3 fall through to the
            // AND configuration.
            string sensorConfigString = string.Empty;
            //If the value is 0, return "Transducer ChA Only"
            if (sensorConfiguration == 0)
                sensorConfigString = "Transducer ChA Only";
            //If the value is 1, return "Transducer ChB Only"
            else if (sensorConfiguration == 1)
                sensorConfigString = "Transducer ChB Only";
            //If the value is 2, return "Transducer ChA OR ChB"
            else if (sensorConfiguration == 2)
                sensorConfigString = "Transducer ChA OR ChB";
            //Otherwise, return "Transducer ChA AND ChB"
            else
                sensorConfigString = "Transducer ChA AND ChB";
            return sensorConfigString;
        }

        /// <summary>
        /// This method will get the printable string for the Zone Stop Mode configuration
        /// </summary>
        /// <param name="zoneStopMode">The Zone Stop Mode as an integer from the radio button</param>
        /// <returns>The string representing the Zone Stop Mode</returns>
        public string GetZoneStopModeString(int zoneStopMode)
        {
            // Zero is the static stop. Any other value is printed as a box count, so 2 becomes "2
            // Box Release".
            string zoneStopModeString = string.Empty;
            //If the value is 0, return "Static"
            if (zoneStopMode == 0)
                zoneStopModeString = "Static";
            else
                //Add " Box Release" to the number of boxes
                zoneStopModeString = System.Convert.ToString(zoneStopMode) + " Box Release";
            return zoneStopModeString;
        }

        /// <summary>
        /// This method will get the printable string for the Accumulation Delay
        /// </summary>
        /// <param name="accumulationDelay">The Accumulation Delay as an integer from the radio button</param>
        /// <returns>The string representing the Accumulation Delay</returns>
        public string GetAccumulationDelayString(int accumulationDelay)
        {
            // 0 and 1 are matched exactly; every other value reads as "Delay During Transport
            // Only".
            string accumulationDelayString = string.Empty;
            //If the value is 0, return "Disabled"
            if (accumulationDelay == 0)
                accumulationDelayString = "Disabled";
            //If the value is 1, return "Delay Zone Accumulation"
            else if (accumulationDelay == 1)
                accumulationDelayString = "Delay Zone Accumulation";
            //Otherwise, return "Delay During Transport Only"
            else
                accumulationDelayString = "Delay During Transport Only";
            return accumulationDelayString;
        }

        /// <summary>
        /// This method will get the printable string for Timers
        /// </summary>
        /// <param name="timerValue">The timer as an integer from the radio button</param>
        /// <returns>The string representing the timer</returns>
        public string GetTimerString(int timerValue)
        {
            // Same format as the sleep timer: zero is "Disabled", otherwise the unscaled value
            // plus " Seconds", so 5 becomes "5 Seconds".
            string timerValueString = string.Empty;
            //If the value is 0, return "Disabled"
            if (timerValue == 0)
                timerValueString = "Disabled";
            else
                //Add " Seconds" to the radio button value
                timerValueString = System.Convert.ToString(timerValue) + " Seconds";
            return timerValueString;
        }

        /// <summary>
        /// This method will get the printable string for the Aux In Mode
        /// </summary>
        /// <param name="auxInMode">The Aux In Mode as an integer from the radio button</param>
        /// <param name="zoneStopPolarity">The Zone Stop Polarity as an integer from the radio button</param>
        /// <returns>The string representing the Auxiliary Input configuration</returns>
        public string GetAuxInModeString(int auxInMode, int zoneStopPolarity)
        {
            // The polarity suffix is worked out first, but only Zone Stop mode (0) appends it. The
            // other modes ignore zoneStopPolarity.
            string auxInModeString = string.Empty;
            // With a controller connected, the suffix is added only when the firmware revision is
            // above 1.97 or below 1. Revisions from 1 through 1.97 get an empty suffix, so at 1.5
            // the text is plain "Zone Stop".
            string polarityString = string.Empty;
            //Check to see if the controller is connected
            if (ZoneController.ControllerConnected)
            {
                //If the controller does not support zone stop polarity, return blank
                if (System.Convert.ToSingle(MainWindow.MyZoneController.Whois.FirmwareRevision) > 1.97f || System.Convert.ToSingle(MainWindow.MyZoneController.Whois.FirmwareRevision) < 1f)
                {
                    // Polarity 0 is Active to Stop; any other value is Active to Run.
                    if (zoneStopPolarity == 0)
                        polarityString = " (Active to Stop)";
                    else
                        polarityString = " (Active to Run)";
                }
                else
                    polarityString = "";
            }
            else
            {
                // Offline there is no firmware revision to check, so the suffix is always added.
                if (zoneStopPolarity == 0)
                    polarityString = " (Active to Stop)";
                else
                    polarityString = " (Active to Run)";
            }

            //If the value is 0, return "Zone Stop"
            if (auxInMode == 0)
                auxInModeString = "Zone Stop" + polarityString;
            //If the value is 1, return "Slug Control"
            else if (auxInMode == 1)
                auxInModeString = "Slug Control";
            //If the value is 2, return "Zone Wake-Up"
            else if (auxInMode == 2)
                auxInModeString = "Zone Wake-Up";
            //If the value is 3, return "Special Logic Input"
            else if (auxInMode == 3)
                auxInModeString = "Special Logic Input";
            //Otherwise, return "Directional Control"
            else
                auxInModeString = "Directional Control";
            // auxInMode values 0 to 3 are matched exactly. Anything else has already been shown as
            // "Directional Control", so the result is never empty.
            return auxInModeString;
        }

        /// <summary>
        /// This method will get the printable string for the Aux Out Mode
        /// </summary>
        /// <param name="auxOutMode">The Aux Out Mode as an integer from the combo box</param>
        /// <param name="transOutPolarity">The Transducer Output Polarity as an integer from the combo box</param>
        /// <param name="blockedStoppedPolarity">The Blocked Stopped Polarity as an integer from the combo box</param>
        /// <param name="logicOutPolarity">The Logic Output Polarity as an integer from the combo box</param>
        /// <returns>The string representing the Auxiliary Output configuration</returns>
        public string GetAuxOutModeString(int auxOutMode, int transOutPolarity, int blockedStoppedPolarity, int logicOutPolarity)
        {
            // All three polarity suffixes are built, but each is used only by its own mode.
            // Transducer Output takes transOutPolarity, Blocked/Stopped takes
            // blockedStoppedPolarity, Special Logic takes logicOutPolarity, and Directional Output
            // takes none.
            string auxOutModeString = string.Empty;
            // For each polarity, zero reads as NO and any other value as NC.
            string tranOutString = string.Empty;
            string blockedStoppedString = string.Empty;
            string logicOutString = string.Empty;
            //If the transducer output polarity is 0, set polarity select to NO
            if (transOutPolarity == 0)
                tranOutString = " (NO)";
            else
                tranOutString = " (NC)";
            //If the blocked stopped polarity is 0, set polarity select to NO
            if (blockedStoppedPolarity == 0)
                blockedStoppedString = " (NO)";
            else
                blockedStoppedString = " (NC)";
            //If the logic output polarity is 0, set polarity select to NO
            if (logicOutPolarity == 0)
                logicOutString = " (NO)";
            else
                logicOutString = " (NC)";
            //If the value is 0, return "Transducer Output
            if (auxOutMode == 0)
                auxOutModeString = "Transducer Output" + tranOutString;
            //If the value is 1, return "Blocked/Stopped Output"
            else if (auxOutMode == 1)
                auxOutModeString = "Blocked/Stopped Output" + blockedStoppedString;
            //If the value is 2, return "Directional Output"
            else if (auxOutMode == 2)
                auxOutModeString = "Directional Output";
            //Otherwise, return "Special Logic Output"
            else
                auxOutModeString = "Special Logic Output" + logicOutString;
            // Mode 3 and every value outside 0 to 2 show as Special Logic Output with the logic
            // polarity. For example, mode 3 with logicOutPolarity 1 gives "Special Logic Output
            // (NC)".
            return auxOutModeString;
        }

        /// <summary>
        /// This method will get the printable string for the Cascade Release Timer
        /// </summary>
        /// <param name="cascadeTimer">The Cascade Release Timer as a byte</param>
        /// <returns>The string representing the Cascade Release Timer</returns>
        public string GetCascadeReleaseTimerString(byte cascadeTimer)
        {
            // The stored byte counts 10 ms steps, so 25 is shown as "250 Milliseconds" and the
            // largest value, 255, as "2550 Milliseconds". The product is an int, so it does not
            // wrap at the byte limit.
            string cascadeTimerString = string.Empty;
            //Zero means "Disabled"
            if (cascadeTimer != 0)
                //Add " Milliseconds", to the radio button value
                cascadeTimerString = (cascadeTimer * 10).ToString() + " Milliseconds";
            else
                cascadeTimerString = "Disabled";
            return cascadeTimerString;
        }

        /// <summary>
        /// This method will get the printable string for the Jam Timer
        /// </summary>
        /// <param name="jamTimer">The Jam Timer as a byte</param>
        /// <returns>The string representing the Jam Timer</returns>
        public string GetJamTimerString(byte jamTimer)
        {
            // The stored byte counts 100 ms steps, so 12 is shown as "1200 Milliseconds" and 255
            // as "25500 Milliseconds". The product is an int and does not wrap.
            string jamTimerString = string.Empty;
            //Zero means "Disabled"
            if (jamTimer != 0)
                //Add " Milliseconds", to the radio button value
                jamTimerString = (jamTimer * 100).ToString() + " Milliseconds";
            else
                jamTimerString = "Disabled";
            return jamTimerString;
        }

        /// <summary>
        /// This method will get the printable string for the ReFlex Operation
        /// </summary>
        /// <param name="reflexOp">The Reflex Operation as an enumerator</param>
        /// <returns>The string representing the ReFlex Operation</returns>
        public string GetReflexOperationString(Smart_PR_Type_e reflexOp)
        {
            // There is no default branch, so any value other than the three listed cases returns
            // an empty string.
            string reflexOperationString = string.Empty;
            switch (reflexOp)
            {
                case Smart_PR_Type_e.PR_Type_G3:
                    reflexOperationString = "G3 Compatible";
                    break;
                case Smart_PR_Type_e.PR_Type_G4:
                    reflexOperationString = "G4 Signal";
                    break;
                case Smart_PR_Type_e.PR_Type_Align:
                    reflexOperationString = "G4 Alignment";
                    break;
            }
            return reflexOperationString;
        }

        /// <summary>
        /// This method will get the printable string for the Zone Travel Timer
        /// </summary>
        /// <param name="zoneTravelTimer">The Zone Travel Timer as an unsigned short</param>
        /// <returns>The string representing the Zone Travel Timer</returns>
        public string GetZoneTravelTimerString(ushort zoneTravelTimer)
        {
            // This value is already in milliseconds and is printed without scaling, so 1500 is
            // "1500 Milliseconds". Zero is "Disabled".
            string zoneTravelTimerString = string.Empty;
            //Zero means "Disabled"
            if (zoneTravelTimer != 0)
                //Add " Milliseconds", to the radio button value
                zoneTravelTimerString = zoneTravelTimer.ToString() + " Milliseconds";
            else
                zoneTravelTimerString = "Disabled";
            return zoneTravelTimerString;
        }

        /// <summary>
        /// This method will get the printable string for the Zone Length
        /// </summary>
        /// <param name="zoneLength">The Zone Length as a byte</param>
        /// <returns>The string representing the Zone Length</returns>
        public string GetZoneLengthString(byte zoneLength)
        {
            //Return the Zone Length plus " inches" as a string
            return zoneLength.ToString() + " inches";
        }

        /// <summary>
        /// This method will get the printable string for the Conveyor Speed
        /// </summary>
        /// <param name="conveyorSpeed">The Conveyor Speed as an unsigned short</param>
        /// <returns>The string representing the Conveyor Speed</returns>
        public string GetConveyorSpeedString(ushort conveyorSpeed)
        {
            //Return the Conveyor Speed plus " fpm" as a string
            return conveyorSpeed.ToString() + " fpm";
        }

        /// <summary>
        /// This method will get the printable string for the Zone Kill Mode
        /// </summary>
        /// <param name="zoneKillMode">The Zone Kill Mode as an enumerator</param>
        /// <returns>The string representing the Zone Kill Mode</returns>
        public string GetZoneKillModeString(Zone_Kill_Type_e zoneKillMode)
        {
            // Only Disabled and Active are matched by name. Every other value, including an
            // undefined one, is shown as "Active Run".
            string zoneKillModeString = string.Empty;
            switch (zoneKillMode)
            {
                case Zone_Kill_Type_e.Standard_Mode:
                    zoneKillModeString = "Disabled";
                    break;
                case Zone_Kill_Type_e.Timed_Mode:
                    zoneKillModeString = "Active Kill";
                    break;
                default:
                    zoneKillModeString = "Active Run";
                    break;
            }
            return zoneKillModeString;
        }

        /// <summary>
        /// This method will get the printable string for the Singulation Mode
        /// </summary>
        /// <param name="singulationMode">The Singulation Mode as an enumerator</param>
        /// <returns>The string representing the Singulation Mode</returns>
        public string GetSingulationModeString(Singulation_Edge_Type_e singulationMode)
        {
            // Only Trailing_Edge_Singulation is matched; any other value reads as "Leading Edge".
            string singulationModeString = string.Empty;
            switch (singulationMode)
            {
                case Singulation_Edge_Type_e.Trailing_Edge_Singulation:
                    singulationModeString = "Trailing Edge";
                    break;
                default:
                    singulationModeString = "Leading Edge";
                    break;
            }
            return singulationModeString;
        }

        /// <summary>
        /// This method will get the printable string for the ACE Operation
        /// </summary>
        /// <param name="aceOperation">The ACE operation as an enumerator</param>
        /// <returns>The string representing the ACE operation</returns>
        public string GetAceOperationString(ACE_Operation_Type_e aceOperation)
        {
            // Disabled and Enabled are matched; every other value reads as "Logic Only".
            string aceOperationString = string.Empty;
            switch (aceOperation)
            {
                case ACE_Operation_Type_e.ACE_Disabled:
                    aceOperationString = "Disabled";
                    break;
                case ACE_Operation_Type_e.ACE_Enabled:
                    aceOperationString = "Enabled";
                    break;
                default:
                    aceOperationString = "Logic Only";
                    break;
            }
            return aceOperationString;
        }

        /// <summary>
        /// This method will get the printable string for the ACE Logical Placement
        /// </summary>
        /// <param name="swapLogic">The swaplogic bit as an enumerator</param>
        /// <returns>The string representing the ACE Logical Placement</returns>
        public string GetLogicalPlacementString(ACE_Swap_Logic_Type_e swapLogic)
        {
            // Only the Normal value gives "Normal - A/B"; every other value reads as swapped.
            string swapLogicString = string.Empty;
            switch (swapLogic)
            {
                case ACE_Swap_Logic_Type_e.Normal:
                    swapLogicString = "Normal - A/B";
                    break;
                default:
                    swapLogicString = "Swapped B/A";
                    break;
            }
            return swapLogicString;
        }

        /// <summary>
        /// This method will get the printable string for the ACE Default Product Flow
        /// </summary>
        /// <param name="productFlow">The product flow as an enumerator</param>
        /// <returns>The string representing the ACE Default Product Flow</returns>
        public string GetDefaultProductFlowString(Inverted_Type_e productFlow)
        {
            // Only Normal is "Normal"; every other value reads as "Inverted".
            string productFlowString = string.Empty;
            switch (productFlow)
            {
                case Inverted_Type_e.Normal:
                    productFlowString = "Normal";
                    break;
                default:
                    productFlowString = "Inverted";
                    break;
            }
            return productFlowString;
        }

        /// <summary>
        /// This method will get the printable string for the Zone Placement
        /// </summary>
        /// <param name="zonePlacement">The zone placement as an enumerator</param>
        /// <returns>The string representing the Zone Placement</returns>
        public string GetZoneLocationString(Zone_Placement_Type_e zonePlacement)
        {
            // Discharge and Infeed are matched. Any other placement, defined or not, reads as
            // "Standard Zone".
            string zonePlacementString = string.Empty;
            switch (zonePlacement)
            {
                case Zone_Placement_Type_e.Discharge:
                    zonePlacementString = "Discharge Zone";
                    break;
                case Zone_Placement_Type_e.Infeed:
                    zonePlacementString = "Infeed Zone";
                    break;
                default:
                    zonePlacementString = "Standard Zone";
                    break;
            }
            return zonePlacementString;
        }

        /// <summary>
        /// This method will get the printable string for the Zone Control Mode
        /// </summary>
        /// <param name="zoneControlMode">The control mode as an enumerator</param>
        /// <returns>The string representing the Zone Control Mode</returns>
        public string GetZoneControlModeString(Zone_Control_Type_e zoneControlMode)
        {
            // Override and PLC Only are matched; every other value falls back to "ZPA Only".
            string zoneControlString = string.Empty;
            switch (zoneControlMode)
            {
                case Zone_Control_Type_e.Zone_Control_Override:
                    zoneControlString = "Override";
                    break;
                case Zone_Control_Type_e.Zone_Control_PLC_Only:
                    zoneControlString = "PLC Only";
                    break;
                default:
                    zoneControlString = "ZPA Only";
                    break;
            }
            return zoneControlString;
        }

        /// <summary>
        /// This method will get the printable string for the Zone Actuation Type
        /// </summary>
        /// <param name="zoneActuationType">The actuation type as an enumerator</param>
        /// <returns>The string representing the Zone Actuation Type</returns>
        public string GetZoneActuationTypeString(Actuator_Drive_Type_e zoneActuationType)
        {
            // Three drive types are named. Any other value, including an undefined one, is shown
            // as "NBEZ".
            string zoneActuationTypeString = string.Empty;
            switch (zoneActuationType)
            {
                case Actuator_Drive_Type_e.ABEZ:
                    zoneActuationTypeString = "ABEZ";
                    break;
                case Actuator_Drive_Type_e.CREZD:
                    zoneActuationTypeString = "CREZD";
                    break;
                case Actuator_Drive_Type_e.E24EZ:
                    zoneActuationTypeString = "E24EZ";
                    break;
                default:
                    zoneActuationTypeString = "NBEZ";
                    break;
            }
            return zoneActuationTypeString;
        }

        /// <summary>
        /// This method will get the printable string for enablements
        /// </summary>
        /// <param name="status">The enablement as an enumerator</param>
        /// <returns>The string representing the enablement</returns>
        public string GetStatusString(Enable_Type_e status)
        {
            // Only Disabled is matched; any other value of the enum reads as "Enabled".
            string enableString = string.Empty;
            if (status == Enable_Type_e.Disabled)
                enableString = "Disabled";
            else
                enableString = "Enabled";
            return enableString;
        }

        /// <summary>
        /// This method will get the printable string for NBEZ timers
        /// </summary>
        /// <param name="timerVal">The NBEZ timer value as a byte</param>
        /// <returns>The string representing the NBEZ timer</returns>
        public string GetNBEZTimerString(byte timerVal)
        {
            // Same format as the other second-based timers: zero is "Disabled", otherwise the byte
            // plus " Seconds", so 10 is "10 Seconds".
            string returnString = string.Empty;
            if (timerVal == 0)
                returnString = "Disabled";
            else
                returnString = timerVal.ToString() + " Seconds";
            return returnString;
        }

        /// <summary>
        /// This method will get the printable string for PSS signal sources
        /// </summary>
        /// <param name="pcsChannel">The PCS channel as an enumerator</param>
        /// <returns>The string representing the PCS Signal source</returns>
        public string GetPssChannelString(Produced_Signal_Source_e pcsChannel)
        {
            // The enum's integer value is the index into producedSignalSourceValues. If the lookup
            // throws for any reason, such as an index past the end, the bare number is shown
            // instead (for example "12"), so unknown sources still print.
            string pssChannelString = string.Empty;
            //Try to resolve an array value to the enumerator
            try
            {
                pssChannelString = IntantiateDZCSignals.producedSignalSourceValues[System.Convert.ToInt32(pcsChannel)];
            }
            //If no array value exists, return the enumeration
            catch
            {
                pssChannelString = System.Convert.ToString(System.Convert.ToInt32(pcsChannel));
            }
            return pssChannelString;
        }

        /// <summary>
        /// This method will get the printable string for Zone Control signal sources
        /// </summary>
        /// <param name="zoneControlSignal">The zone control signal as an enumerator</param>
        /// <param name="polarity">The polarity as an enumerator</param>
        /// <returns>The string representing the Zone Control signal and polarity</returns>
        public string GetZoneControlSignalString(Control_Signal_Source_e zoneControlSignal, Inverted_Type_e polarity)
        {
            string zoneControlString = string.Empty;
            // The enum's integer value indexes zoneControlSignalValues directly with no catch, so
            // a lookup failure goes to the caller. The polarity suffix is skipped only when the
            // table text is exactly "Disabled", compared case-sensitively.
            zoneControlString = IntantiateDZCSignals.zoneControlSignalValues[System.Convert.ToInt32(zoneControlSignal)];
            //If the control signal is not disabled, append the polarity
            if (zoneControlString != "Disabled")
            {
                //Normal polarity is NO
                if (polarity == Inverted_Type_e.Normal)
                    zoneControlString += " (Normal)";
                //Inverted polarity is NC
                else
                    zoneControlString += " (Inverted)";
            }
            return zoneControlString;
        }

        /// <summary>
        /// This method will get the printable string for consuming signal channel sources
        /// </summary>
        /// <param name="channel">The consuming source channel as an enumerator</param>
        /// <returns>The string representing the consuming signal source</returns>
        public string GetChannelSignalString(System_Signal_Channel_e channel)
        {
            // Same rule as the produced signal source: the enum's integer value indexes
            // consumingSignalSourceValues, and any failure falls back to the bare number.
            string channelString = string.Empty;
            //Try to resolve an array value to the enumerator
            try
            {
                channelString = IntantiateDZCSignals.consumingSignalSourceValues[System.Convert.ToInt32(channel)];
            }
            //If no array value exists, return the enumeration
            catch
            {
                channelString = System.Convert.ToString(System.Convert.ToInt32(channel));
            }
            return channelString;
        }

        /// <summary>
        /// This method will get the printable string for motor model values
        /// </summary>
        /// <param name="motor_model">The motor model as an enumerator</param>
        /// <returns>The string representing the motor model</returns>
        public string GetMotorModelString(BLDCModels.BLDC_Motor_Model_e motor_model)
        {
            // Only the two listed models print "48W"; every other value prints "60W".
            string motorModelString = "";
            if (motor_model == BLDCModels.BLDC_Motor_Model_e._033_06025_27W || motor_model == BLDCModels.BLDC_Motor_Model_e._033_09024_48W)
                motorModelString = "48W";
            else
                motorModelString = "60W";
            return motorModelString;
        }

        /// <summary>
        /// This method will get the printable string for motor speed set point tolerance values
        /// </summary>
        /// <param name="setpoint_tolerance">The tolerance as an enumerator</param>
        /// <returns>The string representing the speed tolerance</returns>
        public string GetSetPointToleranceString(BLDCModels.Speed_Setpoint_Tolerance_e setpoint_tolerance)
        {
            // Only the 5 and 10 values are matched; every other value reads as "+/- 25%".
            string setpointToleranceString = "";
            if (setpoint_tolerance == BLDCModels.Speed_Setpoint_Tolerance_e.Setpoint_Tolerance_5)
                setpointToleranceString = "+/- 5%";
            else if (setpoint_tolerance == BLDCModels.Speed_Setpoint_Tolerance_e.Setpoint_Tolerance_10)
                setpointToleranceString = "+/- 10%";
            else
                setpointToleranceString = "+/- 25%";
            return setpointToleranceString;
        }

        /// <summary>
        /// This method will get the printable string for the motor acceleration values
        /// </summary>
        /// <param name="accel_ramp">The acceleration level as an enumerator</param>
        /// <returns>The string representing the motor acceleration</returns>
        public string GetAccelRampString(BLDCModels.Motor_Accel_Ramp_e accel_ramp)
        {
            // The quarter steps are matched by name; anything else, including an undefined value,
            // reads as "Full Speed".
            string accelRampString = "";
            if (accel_ramp == BLDCModels.Motor_Accel_Ramp_e.Accel_Ramp_025)
                accelRampString = "1/4 Speed";
            else if (accel_ramp == BLDCModels.Motor_Accel_Ramp_e.Accel_Ramp_050)
                accelRampString = "1/2 Speed";
            else if (accel_ramp == BLDCModels.Motor_Accel_Ramp_e.Accel_Ramp_075)
                accelRampString = "3/4 Speed";
            else
                accelRampString = "Full Speed";
            return accelRampString;
        }

        /// <summary>
        /// This method will get the printable string for the motor deceleration values
        /// </summary>
        /// <param name="decel_ramp">The deceleration level as an enumerator</param>
        /// <returns>The string representing the motor deceleration</returns>
        public string GetDecelRampString(BLDCModels.Motor_Decel_Ramp_e decel_ramp)
        {
            // The quarter steps are matched by name; anything else, including an undefined value,
            // reads as "Full Speed".
            string decelRampString = "";
            if (decel_ramp == BLDCModels.Motor_Decel_Ramp_e.Decel_Ramp_025)
                decelRampString = "1/4 Speed";
            else if (decel_ramp == BLDCModels.Motor_Decel_Ramp_e.Decel_Ramp_050)
                decelRampString = "1/2 Speed";
            else if (decel_ramp == BLDCModels.Motor_Decel_Ramp_e.Decel_Ramp_075)
                decelRampString = "3/4 Speed";
            else
                decelRampString = "Full Speed";
            return decelRampString;
        }

        /// <summary>
        /// This method will get the printable string for the motor brake mode values
        /// </summary>
        /// <param name="brake_mode">The brake mode as an enumerator</param>
        /// <returns>The string representing the motor brake mode</returns>
        public string GetBrakeModeString(BLDCModels.Motor_Brake_Mode_e brake_mode)
        {
            // Only Coast is matched; every other value reads as "Dynamic Mode".
            string brakeModeString = "";
            if (brake_mode == BLDCModels.Motor_Brake_Mode_e.Brake_Mode_Coast)
                brakeModeString = "Coast Mode";
            else
                brakeModeString = "Dynamic Mode";
            return brakeModeString;
        }

        /// <summary>
        /// This method will get the printable string for the motor hold mode values
        /// </summary>
        /// <param name="hold_mode">The hold mode as an enumerator</param>
        /// <returns>The string representing the motor hold mode</returns>
        public string GetHoldModeString(BLDCModels.Motor_Hold_Mode_e hold_mode)
        {
            // Only No_Hold is matched; every other value reads as "Zero Motion".
            string holdModeString = "";
            if (hold_mode == BLDCModels.Motor_Hold_Mode_e.Hold_Mode_No_Hold)
                holdModeString = "No Hold";
            else
                holdModeString = "Zero Motion";
            return holdModeString;
        }

        /// <summary>
        /// This method will get the printable string for the motor restart mode values
        /// </summary>
        /// <param name="restart_mode">The restart mode as an enumerator</param>
        /// <returns>The string representing the motor restart mode</returns>
        public string GetRestartModeString(BLDCModels.Motor_Restart_Mode_e restart_mode)
        {
            // Auto and Manual are matched; any other value reads as "Semi-Auto".
            string restartModeString = "";
            if (restart_mode == BLDCModels.Motor_Restart_Mode_e.Restart_Mode_Auto)
                restartModeString = "Auto";
            else if (restart_mode == BLDCModels.Motor_Restart_Mode_e.Restart_Mode_Manual)
                restartModeString = "Manual";
            else
                restartModeString = "Semi-Auto";
            return restartModeString;
        }

        /// <summary>
        /// This method will get the printable string for the motor forward rotation values
        /// </summary>
        /// <param name="forward_rotation">The forward rotation as an enumerator</param>
        /// <returns>The string representing the motor forward rotation</returns>
        public string GetForwardRotationString(BLDCModels.Motor_Default_Rotation_e forward_rotation)
        {
            // Clockwise is the starting value, so only CounterClockwise changes the text.
            string forwardRotationString = "Clockwise";
            if (forward_rotation == BLDCModels.Motor_Default_Rotation_e.CounterClockwise)
                forwardRotationString = "Counter Clockwise";
            return forwardRotationString;
        }
        #endregion
    }
}
