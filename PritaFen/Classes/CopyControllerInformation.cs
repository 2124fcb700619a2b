/*
 * Copies zone-controller settings between the controller models kept on MainWindow and, when a
 * controller is connected, sends changed settings to it. CopyParameters is the shared
 * field-by-field copier: it fills the target's G3Parameters, Configuration and EnhancedLogic from
 * the source and returns the target, or null after logging an exception.
 * CopySavedConfigurationToMyZoneController loads values from MainWindow.configFiles into
 * EditController when connected or OfflineController when not. Outside edit mode it then either
 * writes each differing group to the device and reads it back, or copies the offline model into
 * MyZoneController. CopyOfflineParametersToEditController seeds the edit model from the offline
 * one, and CopyRegisters copies the G3 registers back from edit to offline; every method logs
 * exceptions through MainWindow.logFile instead of rethrowing.
 */
namespace PritaFen.Classes
{
    /// <summary>
    /// This class provides methods for copying information between various controller information instances
    /// </summary>
    public class CopyControllerInformation
    {
        #region Public Methods

        /// <summary>
        /// This method will copy the parameters of one controller to another
        /// </summary>
        /// <param name="fromController">The controller to copy the parameters from</param>
        /// <param name="toController">The controller to copy the parameters to</param>
        /// <returns>The updated controller, or null on failure</returns>
        public ZoneController CopyParameters(ZoneController fromController, ZoneController toController)
        {
            // The assignments below run in order inside this try. An exception partway leaves the
            // target with every field before the failing line already copied, and the method then
            // returns null instead of the target.
            try
            {
                //Loop through all G3 parameter settings
                toController.G3Parameters.SizeByte = fromController.G3Parameters.SizeByte;
                toController.G3Parameters.SingulateSlug = fromController.G3Parameters.SingulateSlug;
                toController.G3Parameters.AccumulationDelay = fromController.G3Parameters.AccumulationDelay;
                toController.G3Parameters.ZoneOutputMode = fromController.G3Parameters.ZoneOutputMode;
                toController.G3Parameters.JamProtection = fromController.G3Parameters.JamProtection;
                toController.G3Parameters.SensorConfiguration = fromController.G3Parameters.SensorConfiguration;
                toController.G3Parameters.ZoneOperatingMode = fromController.G3Parameters.ZoneOperatingMode;
                toController.G3Parameters.DiffuseSensitivity = fromController.G3Parameters.DiffuseSensitivity;
                toController.G3Parameters.SleepTimer = fromController.G3Parameters.SleepTimer;
                toController.G3Parameters.UnloadingTimer = fromController.G3Parameters.UnloadingTimer;
                toController.G3Parameters.LoadingTimer = fromController.G3Parameters.LoadingTimer;
                toController.G3Parameters.ZoneStopMode = fromController.G3Parameters.ZoneStopMode;
                // The ten G3 register arrays are copied for indices 0 through 3, four entries
                // each, under one shared index, so entry i of each mask, pattern, delay, state,
                // flag and timer array stays aligned with the others.
                for (int i = 0; i <= 3; i++)
                {
                    toController.G3Parameters.SetMask[i] = fromController.G3Parameters.SetMask[i];
                    toController.G3Parameters.SetPattern[i] = fromController.G3Parameters.SetPattern[i];
                    toController.G3Parameters.ClearMask[i] = fromController.G3Parameters.ClearMask[i];
                    toController.G3Parameters.ClearPattern[i] = fromController.G3Parameters.ClearPattern[i];
                    toController.G3Parameters.StateMask[i] = fromController.G3Parameters.StateMask[i];
                    toController.G3Parameters.StatePattern[i] = fromController.G3Parameters.StatePattern[i];
                    toController.G3Parameters.OutDelay[i] = fromController.G3Parameters.OutDelay[i];
                    toController.G3Parameters.OutState[i] = fromController.G3Parameters.OutState[i];
                    toController.G3Parameters.Flags[i] = fromController.G3Parameters.Flags[i];
                    toController.G3Parameters.Timer[i] = fromController.G3Parameters.Timer[i];
                }

                //Loop through all configuration parameter settings
                toController.Configuration.SizeByte = fromController.Configuration.SizeByte;
                // DeviceAddress, CloneProtection and AppCodeByte are copied here.
                // CopySavedConfigurationToMyZoneController does not load them from configFiles, so
                // there the chosen model keeps its own values for them.
                toController.Configuration.DeviceAddress = fromController.Configuration.DeviceAddress;
                toController.Configuration.AuxOutMode = fromController.Configuration.AuxOutMode;
                toController.Configuration.ZoneStopPolarity = fromController.Configuration.ZoneStopPolarity;
                toController.Configuration.CloneProtection = fromController.Configuration.CloneProtection;
                toController.Configuration.AuxInMode = fromController.Configuration.AuxInMode;

                //Auxiliary polarity parameters are added here.
                toController.Configuration.AuxOutPolarity = fromController.Configuration.AuxOutPolarity;
                toController.Configuration.TransOutPolarity = fromController.Configuration.TransOutPolarity;
                toController.Configuration.BlockedStoppedPolarity = fromController.Configuration.BlockedStoppedPolarity;
                toController.Configuration.LogicOutPolarity = fromController.Configuration.LogicOutPolarity;

                // All eight I/O point entries, indices 0 through 7, are copied as one block.
                for (int i = 0; i <= 7; i++)
                    toController.Configuration.IOP[i] = fromController.Configuration.IOP[i];
                toController.Configuration.AppCodeByte = fromController.Configuration.AppCodeByte;
                toController.Configuration.ChanAPolarity = fromController.Configuration.ChanAPolarity;
                toController.Configuration.ChanBPolarity = fromController.Configuration.ChanBPolarity;
                // The four divert IDs are always copied here, whereas
                // CopySavedConfigurationToMyZoneController loads them from configFiles only when
                // no controller is connected.
                for (int i = 0; i <= 3; i++)
                    toController.Configuration.DivertID[i] = fromController.Configuration.DivertID[i];
                toController.Configuration.ForceIOP = fromController.Configuration.ForceIOP;
                toController.Configuration.IOPOperationMode = fromController.Configuration.IOPOperationMode;

                //Loop through all enhanced logic parameter settings
                toController.EnhancedLogic.ZoneLength = fromController.EnhancedLogic.ZoneLength;
                toController.EnhancedLogic.SpeedCode = fromController.EnhancedLogic.SpeedCode;
                // Four divert ID mask entries are copied, one for each of the four divert IDs
                // above.
                for (int i = 0; i <= 3; i++)
                    toController.EnhancedLogic.DivertIDMask[i] = fromController.EnhancedLogic.DivertIDMask[i];
                // The enhanced logic registers hold three entries each, indices 0 through 2, one
                // fewer than the G3 registers copied earlier.
                for (int i = 0; i <= 2; i++)
                {
                    // Both input select registers and both output select registers are copied per
                    // index, together with the logic masks and patterns for that same index.
                    toController.EnhancedLogic.InputSelectRegister1[i] = fromController.EnhancedLogic.InputSelectRegister1[i];
                    toController.EnhancedLogic.InputSelectRegister2[i] = fromController.EnhancedLogic.InputSelectRegister2[i];
                    toController.EnhancedLogic.OutputSelectRegister1[i] = fromController.EnhancedLogic.OutputSelectRegister1[i];
                    toController.EnhancedLogic.OutputSelectRegister2[i] = fromController.EnhancedLogic.OutputSelectRegister2[i];
                    toController.EnhancedLogic.SetMask[i] = fromController.EnhancedLogic.SetMask[i];
                    toController.EnhancedLogic.SetPattern[i] = fromController.EnhancedLogic.SetPattern[i];
                    toController.EnhancedLogic.ClearMask[i] = fromController.EnhancedLogic.ClearMask[i];
                    toController.EnhancedLogic.ClearPattern[i] = fromController.EnhancedLogic.ClearPattern[i];
                    toController.EnhancedLogic.QualifierMask[i] = fromController.EnhancedLogic.QualifierMask[i];
                    toController.EnhancedLogic.QualifierPattern[i] = fromController.EnhancedLogic.QualifierPattern[i];
                    toController.EnhancedLogic.OutDelay[i] = fromController.EnhancedLogic.OutDelay[i];
                    toController.EnhancedLogic.OutState[i] = fromController.EnhancedLogic.OutState[i];
                    toController.EnhancedLogic.Flags[i] = fromController.EnhancedLogic.Flags[i];
                    toController.EnhancedLogic.Timer[i] = fromController.EnhancedLogic.Timer[i];
                }

                // The target passed in is returned on success, so a caller can assign the result
                // straight back to the field it passed as the target.
                return toController;
            }
            catch (System.Exception ex)
            {
                //Add the exception to the XML log file
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CopyParameters - CopyControllerInformation"," ", ex.Message, System.DateTime.Now.ToString());
                //Return null
                return null;
            }
        }

        /// <summary>
        /// This method will copy the saved configuration banks to the controller or my zone controller
        /// </summary>
        public void CopySavedConfigurationToMyZoneController()
        {
            // One try covers the whole transfer, so a failure at any step is logged and skips
            // everything after it, including the device writes and the final form refill. In the
            // offline branch near the end, a failed CopyParameters makes MyZoneController null,
            // because CopyParameters returns null from its catch.
            try
            {
                //Local definitions will exist to bypass the "Advanced Ascii" tab
                G3Parameters localG3Parameters;
                Configuration localConfiguration;
                EnhancedLogic localEnhancedLogic;

                //Based on the state of the controller connection, select the 
                //appropriate definitions instances
                if (ZoneController.ControllerConnected)
                {
                    //Bypass all "Advanced Ascii" tab information
                    localG3Parameters = MainWindow.EditController.G3Parameters;
                    // When connected, the file values go into EditController. Later,
                    // EditController is compared against MyZoneController to decide which writes
                    // to send to the device.
                    localConfiguration = MainWindow.EditController.Configuration;
                    localEnhancedLogic = MainWindow.EditController.EnhancedLogic;
                }
                else
                {
                    //Include all "Advanced Ascii" tab information
                    localG3Parameters = MainWindow.OfflineController.G3Parameters;
                    // When offline, the file values go into OfflineController, which is later
                    // copied into MyZoneController in a single CopyParameters call.
                    localConfiguration = MainWindow.OfflineController.Configuration;
                    localEnhancedLogic = MainWindow.OfflineController.EnhancedLogic;
                    //Set the configuration size when none is known yet
                    if (MainWindow.OfflineController.G3Parameters.SizeByte == 0)
                    {
                        // SizeByte is filled in only while it is still zero, so a size already
                        // known from the offline model is kept. Selection 1 gets 17, selection 2
                        // gets 50 and every other selection gets 30 here.
                        if (MainWindow.offlineControllerSelected == 1)
                        {
                            MainWindow.OfflineController.G3Parameters.SizeByte = 17;
                        }
                        else if (MainWindow.offlineControllerSelected == 2)
                        {
                            MainWindow.OfflineController.G3Parameters.SizeByte = 50;
                        }
                        else
                        {
                            MainWindow.OfflineController.G3Parameters.SizeByte = 30;
                        }
                    }
                }

                //Transfer G3 parameters
                localG3Parameters.SleepTimer = MainWindow.configFiles.SleepTimer;
                localG3Parameters.SingulateSlug = MainWindow.configFiles.SingulateSlug;
                localG3Parameters.ZoneOutputMode = MainWindow.configFiles.ZoneOutputMode;
                localG3Parameters.JamProtection = MainWindow.configFiles.JamProtection;
                localG3Parameters.DiffuseSensitivity = MainWindow.configFiles.DiffuseSensitivity;
                localG3Parameters.ZoneOperatingMode = MainWindow.configFiles.ZoneOperatingMode;
                localG3Parameters.SensorConfiguration = MainWindow.configFiles.SensorConfiguration;
                localG3Parameters.ZoneStopMode = MainWindow.configFiles.ZoneStopMode;
                localG3Parameters.AccumulationDelay = MainWindow.configFiles.AccumulationDelay;
                localG3Parameters.LoadingTimer = MainWindow.configFiles.LoadingTimer;
                localG3Parameters.UnloadingTimer = MainWindow.configFiles.UnloadingTimer;
                // The four-entry G3 registers come from configFiles arrays of the same names,
                // index for index.
                for (int i = 0; i <= 3; i++)
                {
                    localG3Parameters.SetMask[i] = MainWindow.configFiles.SetMask[i];
                    localG3Parameters.SetPattern[i] = MainWindow.configFiles.SetPattern[i];
                    localG3Parameters.ClearMask[i] = MainWindow.configFiles.ClearMask[i];
                    localG3Parameters.ClearPattern[i] = MainWindow.configFiles.ClearPattern[i];
                    localG3Parameters.StateMask[i] = MainWindow.configFiles.StateMask[i];
                    localG3Parameters.StatePattern[i] = MainWindow.configFiles.StatePattern[i];
                    localG3Parameters.OutDelay[i] = MainWindow.configFiles.OutDelay[i];
                    localG3Parameters.OutState[i] = MainWindow.configFiles.OutState[i];
                    localG3Parameters.Flags[i] = MainWindow.configFiles.Flags[i];
                    localG3Parameters.Timer[i] = MainWindow.configFiles.Timer[i];
                }

                //Transfer Configuration parameters
                localConfiguration.AuxInMode = MainWindow.configFiles.AuxInMode;
                localConfiguration.AuxOutMode = MainWindow.configFiles.AuxOutMode;

                //Auxiliary polarity parameters are added here.
                localConfiguration.TransOutPolarity = MainWindow.configFiles.TransOutPolarity;
                localConfiguration.BlockedStoppedPolarity = MainWindow.configFiles.BlockedStoppedPolarity;
                localConfiguration.LogicOutPolarity = MainWindow.configFiles.LogicOutPolarity;

                //Changed these parameters to Read Only in the UI to be saved as well
                localConfiguration.AuxOutPolarity = MainWindow.configFiles.AuxOutPolarity;
                localConfiguration.ZoneStopPolarity = MainWindow.configFiles.ZoneStopPolarity;
                
                // All eight I/O points are loaded from the file whether or not a controller is
                // connected.
                for (int i = 0; i <= 7; i++)
                    localConfiguration.IOP[i] = MainWindow.configFiles.IOP[i];
                //If the controller is not connected, transfer the divert IDs
                if (!ZoneController.ControllerConnected)
                {
                    // With a controller connected this loop is skipped, so the edit model keeps
                    // the divert IDs it already had.
                    for (int i = 0; i <= 3; i++)
                        localConfiguration.DivertID[i] = MainWindow.configFiles.DivertID[i];
                }
                localConfiguration.IOPOperationMode = MainWindow.configFiles.IOPOperationMode;
                localConfiguration.ForceIOP = MainWindow.configFiles.ForceIOP;
                localConfiguration.ChanAPolarity = MainWindow.configFiles.ChanAPolarity;
                localConfiguration.ChanBPolarity = MainWindow.configFiles.ChanBPolarity;

                //Transfer enhanced logic parameters
                localEnhancedLogic.ZoneLength = MainWindow.configFiles.ZoneLength;
                localEnhancedLogic.SpeedCode = MainWindow.configFiles.SpeedCode;
                // DivertIDMask is loaded in both the connected and the offline case, unlike
                // DivertID above.
                for (int i = 0; i <= 3; i++)
                    localEnhancedLogic.DivertIDMask[i] = MainWindow.configFiles.DivertIDMask[i];
                // The enhanced logic registers are filled from configFiles arrays whose names
                // start with T, three entries each. TStateMask and TStatePattern feed
                // QualifierMask and QualifierPattern, so the file's state fields become the
                // qualifier fields in this model.
                for (int i = 0; i <= 2; i++)
                {
                    localEnhancedLogic.InputSelectRegister1[i] = MainWindow.configFiles.InputSelectRegister1[i];
                    localEnhancedLogic.InputSelectRegister2[i] = MainWindow.configFiles.InputSelectRegister2[i];
                    localEnhancedLogic.OutputSelectRegister1[i] = MainWindow.configFiles.OutputSelectRegister1[i];
                    localEnhancedLogic.OutputSelectRegister2[i] = MainWindow.configFiles.OutputSelectRegister2[i];
                    localEnhancedLogic.SetMask[i] = MainWindow.configFiles.TSetMask[i];
                    localEnhancedLogic.SetPattern[i] = MainWindow.configFiles.TSetPattern[i];
                    localEnhancedLogic.ClearMask[i] = MainWindow.configFiles.TClearMask[i];
                    localEnhancedLogic.ClearPattern[i] = MainWindow.configFiles.TClearPattern[i];
                    localEnhancedLogic.QualifierMask[i] = MainWindow.configFiles.TStateMask[i];
                    localEnhancedLogic.QualifierPattern[i] = MainWindow.configFiles.TStatePattern[i];
                    localEnhancedLogic.OutDelay[i] = MainWindow.configFiles.TOutDelay[i];
                    localEnhancedLogic.OutState[i] = MainWindow.configFiles.TOutState[i];
                    localEnhancedLogic.Flags[i] = MainWindow.configFiles.TFlags[i];
                    localEnhancedLogic.Timer[i] = MainWindow.configFiles.TTimer[i];
                }

                //If the controller is not in edit mode
                if (!MainWindow.EditMode)
                {
                    //Check to see if the controller is connected
                    if (ZoneController.ControllerConnected)
                    {
                        //Check each parameter
                        for (int i = 0; i <= MainWindow.MyZoneController.G3Parameters.WriteParameters.GetUpperBound(0); i++)
                        {
                            //Write new parameters if there is a mismatch
                            if (MainWindow.MyZoneController.G3Parameters.WriteParameters[i] != MainWindow.EditController.G3Parameters.WriteParameters[i])
                            {
                                //Write the G3 parameters to the controller
                                MainWindow.writeToController.WriteParameterInfo();
                                // A single WriteParameterInfo call sends the whole G3 parameter
                                // set. The scan therefore stops at the first differing element
                                // instead of writing once for each mismatch; when no element
                                // differs, nothing is written.
                                break;
                            }
                        }

                        //Check the Input mode
                        if (MainWindow.MyZoneController.Configuration.AuxInMode != MainWindow.EditController.Configuration.AuxInMode)
                        {
                            //If they are different, write the configuration mode
                            MainWindow.writeToController.WriteAuxInModeInfo();
                        }

                        //Check the polarity of the zone stop
                        if (MainWindow.MyZoneController.Configuration.ZoneStopPolarity != MainWindow.EditController.Configuration.ZoneStopPolarity)
                        {
                            //If they are different, write the polarity
                            MainWindow.writeToController.WriteZoneStopPolarityInfo();
                        }

                        //Check the Output mode
                        if (MainWindow.MyZoneController.Configuration.AuxOutMode != MainWindow.EditController.Configuration.AuxOutMode)
                        {
                            //If they are different, write the configuration mode
                            MainWindow.writeToController.WriteAuxOutModeInfo();
                        }

                        //Check the polarity of the transducer output
                        if (MainWindow.MyZoneController.Configuration.TransOutPolarity != MainWindow.EditController.Configuration.TransOutPolarity)
                        {
                            //If they are different, write the polarity
                            MainWindow.writeToController.WriteTransOutPolarityInfo();
                        }

                        //Check the polarity of the blocked/stopped output
                        if (MainWindow.MyZoneController.Configuration.BlockedStoppedPolarity != MainWindow.EditController.Configuration.BlockedStoppedPolarity)
                        {
                            //If they are different, write the polarity
                            MainWindow.writeToController.WriteBlockedStoppedPolarityInfo();
                        }

                        //Check the polarity of the logic output
                        if (MainWindow.MyZoneController.Configuration.LogicOutPolarity != MainWindow.EditController.Configuration.LogicOutPolarity)
                        {
                            //If they are different, write the polarity
                            MainWindow.writeToController.WriteLogicOutPolarityInfo();
                        }

                        //Check to see if I/O points ever match, if not write the IOP
                        for (int i = 0; i <= 7; i++)
                        {
                            // Each of the eight I/O points is compared between MyZoneController
                            // and EditController, and any one difference sends all of them through
                            // WriteIOPInfo.
                            if (MainWindow.MyZoneController.Configuration.IOP[i] != MainWindow.EditController.Configuration.IOP[i])
                            {
                                // Sleep(0) gives up the rest of the current time slice to any
                                // other ready thread before the write; it adds no fixed delay.
                                System.Threading.Thread.Sleep(0);
                                //Write the I/O points
                                MainWindow.writeToController.WriteIOPInfo();
                                // Breaking here keeps the I/O points to one write even when
                                // several of them differ.
                                break;
                            }
                        }

                        //Get the latest parameter and configuration information
                        MainWindow.controllerInfo.GetParameterInfo();
                        // Both reads run after every write step and run even when no write was
                        // sent, so they happen on every connected transfer outside edit mode.
                        MainWindow.controllerInfo.GetConfigInfo();
                    }
                    else
                    {
                        //Transfer all of the parameters
                        MainWindow.MyZoneController = CopyParameters(MainWindow.OfflineController, MainWindow.MyZoneController);
                    }
                }

                //Refresh the information if new data
                MainWindow.controllerInfo.RefillFormConfig();
            }
            catch (System.Exception ex)
            {
                //Add the exception to the XML log file
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CopySavedConfigurationToMyZoneController - CopyControllerInformation"," ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// This method will perform an initial copy to the Edit Controller
        /// </summary>
        public void CopyOfflineParametersToEditController()
        {
            // Exceptions are logged and swallowed, so the caller gets no signal when the edit
            // controller was not seeded.
            try
            {
                // CopyParameters returns null if its copy throws. The next line then throws on the
                // null EditController, and that exception is the one the catch below logs.
                MainWindow.EditController = CopyParameters(MainWindow.OfflineController, MainWindow.EditController);
                // The edit model's size follows the offline model, including zero when the offline
                // size is not yet known.
                MainWindow.EditController.G3Parameters.SizeByte = MainWindow.OfflineController.G3Parameters.SizeByte;
                //Set the configuration size when none is known yet
                if (MainWindow.OfflineController.G3Parameters.SizeByte == 0)
                {
                    // Only selections 1 and 2 set a size here, 17 and 50, in both models; any
                    // other selection leaves both at zero, whereas
                    // CopySavedConfigurationToMyZoneController uses 30 for that case. For example,
                    // selection 2 with an offline size of 0 ends with 50 in both models.
                    if (MainWindow.offlineControllerSelected == 1)
                    {
                        // Both models get the same size, so they agree on it for later copies
                        // between them.
                        MainWindow.EditController.G3Parameters.SizeByte = 17;
                        MainWindow.OfflineController.G3Parameters.SizeByte = 17;
                    }
                    else if (MainWindow.offlineControllerSelected == 2)
                    {
                        // The offline model is updated as well as the edit model, so a later call
                        // finds a nonzero size and skips this block.
                        MainWindow.EditController.G3Parameters.SizeByte = 50;
                        MainWindow.OfflineController.G3Parameters.SizeByte = 50;
                    }
                }
            }
            catch (System.Exception ex)
            {
                //Add the exception to the XML log file
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CopyOfflineParametersToEditController - CopyControllerInformation"," ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// This method will copy the registers from the Edit Config/Param
        /// </summary>
        public void CopyRegisters()
        {
            // Any exception during the copy is logged, and entries copied before it stay copied.
            try
            {
                // Indices 0 through 4 give five entries per array. The copy runs from
                // EditController to OfflineController, the reverse direction of
                // CopyOfflineParametersToEditController.
                for (int i = 0; i <= 4; i++)
                {
                    // Only the ten G3 register arrays are copied; the offline model's scalar G3
                    // settings, its Configuration and its EnhancedLogic are left as they are.
                    MainWindow.OfflineController.G3Parameters.SetMask[i] = MainWindow.EditController.G3Parameters.SetMask[i];
                    MainWindow.OfflineController.G3Parameters.SetPattern[i] = MainWindow.EditController.G3Parameters.SetPattern[i];
                    MainWindow.OfflineController.G3Parameters.ClearMask[i] = MainWindow.EditController.G3Parameters.ClearMask[i];
                    MainWindow.OfflineController.G3Parameters.ClearPattern[i] = MainWindow.EditController.G3Parameters.ClearPattern[i];
                    MainWindow.OfflineController.G3Parameters.StateMask[i] = MainWindow.EditController.G3Parameters.StateMask[i];
                    MainWindow.OfflineController.G3Parameters.StatePattern[i] = MainWindow.EditController.G3Parameters.StatePattern[i];
                    MainWindow.OfflineController.G3Parameters.OutDelay[i] = MainWindow.EditController.G3Parameters.OutDelay[i];
                    MainWindow.OfflineController.G3Parameters.OutState[i] = MainWindow.EditController.G3Parameters.OutState[i];
                    MainWindow.OfflineController.G3Parameters.Flags[i] = MainWindow.EditController.G3Parameters.Flags[i];
                    MainWindow.OfflineController.G3Parameters.Timer[i] = MainWindow.EditController.G3Parameters.Timer[i];
                }
            }
            catch (System.Exception ex)
            {
                //Add the exception to the XML log file
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CopyRegisters - CopyControllerInformation"," ", ex.Message, System.DateTime.Now.ToString());
            }
        }
        #endregion
    }
}
