/*
 * Reads and writes controller configuration files through open and save dialogs. It picks either a
 * Gen3 layout or a raw Dual Zone Controller layout, based on the connection state and the offline
 * selection held as statics on MainWindow. Loading hands Gen3 files to the shared configFiles
 * reader, or slices DZC files into 69-byte response buffers that dualZoneController and
 * bldcController copy into their Loaded objects. Saving reverses this: Gen3 values are copied
 * field by field into configFiles and serialized by SaveData, while DZC data is gathered as
 * response buffers and joined into a 207- or 276-byte file. The two model-file methods read a .ezd
 * file from the defaults folder into MainWindow.MyFileBytes and switch on PreviewMode.
 */
using PritaFen.Classes.BLDCModels;
using Microsoft.Win32;
using System;
using System.IO;
using System.Threading;
using System.Windows.Input;

namespace PritaFen.Classes
{
    /// <summary>
    /// Holds no instance state apart from the static isOpen flag; everything else it reads and
    /// writes lives in static MainWindow fields.
    /// </summary>
    public class LoadAndSaveConfigurations
    {
        /// <summary>
        /// Set to true once a save path is chosen, and back to false when the save dialog is cancelled.
        /// </summary>
        public static bool isOpen = false;
        /// <summary>
        /// Loads a configuration file and verifies that its a valid configuration file for the selected controller
        /// Populates the loaded file bytes or the loaded module objects
        /// </summary>
        /// <returns>True if successfully loaded, False if not</returns>
        public bool LoadConfigurationFile()
        {
            // Returns false in three cases: the dialog is cancelled, the file length does not fit
            // the selected layout, or an exception is thrown. In the exception case the message is
            // logged through logFile.AddToXMLIfException before returning.
            OpenFileDialog openFileDialog = new OpenFileDialog();
            string fileName;

            try
            {
                fileName = "";
                string results = "";
                openFileDialog.InitialDirectory = Environment.SpecialFolder.Personal.ToString();
                openFileDialog.Filter = "GEN3 Config Files (*.ezl)|*.ezl|All files (*.*)|*.*";
                // The filter choice mirrors SaveConfigurationFile. B-DZC (.bdezl) is used for a
                // BLDC controller or offline selection 4, D-DZC (.dezl) for a DZC or selection 3,
                // and Gen3 (.ezl) otherwise. The BLDC test comes first, so it wins when both flags
                // are set.
                if(MainWindow.controllerIsBLDC || MainWindow.offlineControllerSelected == 4)
                {
                    openFileDialog.Filter = "B-DZC Config Files (*.bdezl)|*.bdezl|All files (*.*)|*.*";
                }
                else if(MainWindow.controllerIsDZC || MainWindow.offlineControllerSelected == 3)
                {
                    openFileDialog.Filter = "D-DZC Config Files (*.dezl)|*.dezl|All files (*.*)|*.*";

                }

                if (openFileDialog.ShowDialog() == true)
                {
                    results = openFileDialog.FileName;
                    // Keeps only the text after the last backslash, so folder\a.ezl gives a.ezl.
                    // With no backslash, LastIndexOf gives -1, the start index becomes 0 and the
                    // whole string is kept.
                    fileName = results.Substring(results.LastIndexOf("\\") + 1);
                }
                else
                {
                    // Cancelling clears any override cursor before reporting failure.
                    Mouse.OverrideCursor = Cursors.Arrow;
                    return false;
                }


                // Gen3 branch: a connected controller that is not a DZC, or an offline selection
                // other than 3, 4 and 0. The second half does not test ControllerConnected, so the
                // offline selection alone can choose this branch.
                if ((ZoneController.ControllerConnected && !MainWindow.controllerIsDZC) || (MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4 && MainWindow.offlineControllerSelected != 0))
                {
                    if (String.IsNullOrEmpty(results) == false)
                    {
                        byte[] byteArray;
                        byteArray = Microsoft.VisualBasic.FileIO.FileSystem.ReadAllBytes(results);
                        // A 207-byte file is the DZC layout written by SaveConfigurationFile, so
                        // it is refused here. Any other length is passed to configFiles.FileBytes,
                        // which reads the file again by its path.
                        if (byteArray.Length != 207)
                        {
                            MainWindow.MyFileBytes = MainWindow.configFiles.FileBytes(results);
                            MainWindow.configFileName = fileName;
                        }
                        else 
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Selected file is not valid. Please select the Gen3 configurations file");
                            Mouse.OverrideCursor = Cursors.Arrow;
                            return false;
                        }
                    }
                    // EditMode is cleared only on the Gen3 path; the DZC path below leaves it as
                    // it was.
                    MainWindow.EditMode = false;

                }
                else
                {
                    if (string.IsNullOrEmpty(results) == false)
                    {
                        byte[] byteArray;
                        byteArray = Microsoft.VisualBasic.FileIO.FileSystem.ReadAllBytes(results);
                        // Accepts only the two DZC sizes: 207 = 3 × 69 bytes, or 276 = 4 × 69
                        // bytes with a BLDC profile. A 276-byte file is also accepted when no BLDC
                        // controller is selected, and its profile bytes are then ignored.
                        if (byteArray.Length == 207 || byteArray.Length == 276)
                        {
                            byte[] parameterResponse = new byte[69];
                            byte[] configurationResponse = new byte[69];
                            byte[] logicBlockResponse = new byte[69];
                            byte[] BLDCProfileResponse = new byte[69];
                            // Reading starts at offset 1, so offset 0 of the file is skipped.
                            // Parameters come from offsets 1–69, configuration from 70–138 and the
                            // logic block from 139–206.
                            int byteArrayIndex = 1;
                            for (int x = 0; x <= 68; x++)
                            {
                                parameterResponse[x] = byteArray[byteArrayIndex];
                                byteArrayIndex = byteArrayIndex + 1;
                            }
                            for (int x = 0; x <= 68; x++)
                            {
                                configurationResponse[x] = byteArray[byteArrayIndex];
                                byteArrayIndex = byteArrayIndex + 1;
                            }
                            // Only 68 bytes are copied here (x ≤ 67), so logicBlockResponse[68]
                            // stays zero. For a 207-byte file this ends exactly on the last
                            // offset, 206.
                            for (int x = 0; x <= 67; x++)
                            {
                                logicBlockResponse[x] = byteArray[byteArrayIndex];
                                byteArrayIndex = byteArrayIndex + 1;

                            }
                            if (MainWindow.controllerIsBLDC || MainWindow.offlineControllerSelected == 4)
                            {
                                // Skips offset 207, so the profile comes from offsets 208–275 and
                                // its last slot stays zero. A 207-byte file reaches index 208 and
                                // throws IndexOutOfRangeException, which the catch below logs
                                // before returning false.
                                byteArrayIndex++;
                                for (int x = 0; x <= 67; x++)
                                {
                                    BLDCProfileResponse[x] = byteArray[byteArrayIndex];
                                    byteArrayIndex = byteArrayIndex + 1;

                                }

                                // The profile is copied before the other objects, so if this copy
                                // throws, logicBlock and the dualZoneController Loaded objects
                                // keep their previous values.
                                MainWindow.bldcController.Copy_Response_To_BLDC_Profile_Object(ref BLDCProfileResponse, ref MainWindow.bldcController.Loaded_BLDC_Profile_Object);
                            }
                            // MainWindow.logicBlock references the same array that is passed below
                            // to Copy_Response_To_Logic_Block_Object.
                            MainWindow.logicBlock = null;
                            MainWindow.logicBlock = logicBlockResponse;
                            MainWindow.dualZoneController.Copy_Response_To_Parameter_Object(ref parameterResponse, ref MainWindow.dualZoneController.Loaded_Module_Parameter_Object);
                            MainWindow.dualZoneController.Copy_Response_To_Configuration_Object(ref configurationResponse, ref MainWindow.dualZoneController.Loaded_Module_Configuration_Object);
                            MainWindow.dualZoneController.Copy_Response_To_Logic_Block_Object(ref logicBlockResponse, ref MainWindow.dualZoneController.Loaded_Module_Logic_Block_Object);
                        }
                        else
                        {
                            // Wrong-size files are rejected before any Loaded object or logicBlock
                            // is touched.
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Selected file is not valid. Please select the Dual Zone Controller(DZC) configurations file");
                            return false;
                        }
                    }
                }
                Mouse.OverrideCursor = Cursors.Arrow;
                return true;

            }
            catch (Exception ex)
            {
                // Logged with the model number and the method name; the exception is not rethrown
                // and the caller only sees false.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "LoadConfigurationFile - LoadAndSaveConfigurations", " ", ex.Message, DateTime.Now.ToString());
                return false;
            }
        }

        /// <summary>
        /// Save a configuration file to disk
        /// Populates the configuration file data from the current controller
        /// </summary>
        /// <returns>True if successfully saved, False if not</returns>
        public bool SaveConfigurationFile()
        {
            string fileName = "";
            string path = "";
            // No try/catch here, so a failure in the dialog, in the data copy or in
            // File.WriteAllBytes propagates to the caller. The filter choice repeats
            // LoadConfigurationFile, so a saved file carries the extension the load dialog lists.
            SaveFileDialog fileDialog = new SaveFileDialog() { FileName = "Configuration", Filter = "GEN3 Configuration File (*.ezl)|*.ezl|All files (*.*)|*.*" };
            if (MainWindow.controllerIsBLDC || MainWindow.offlineControllerSelected == 4)
            {
                fileDialog.Filter = "B-DZC Configuration File (*.bdezl)|*.bdezl|All files (*.*)|*.*";
            }
            else if (MainWindow.controllerIsDZC || MainWindow.offlineControllerSelected == 3)
            {
                fileDialog.Filter = "D-DZC Configuration File (*.dezl)|*.dezl|All files (*.*)|*.*";
            }

            if (fileDialog.ShowDialog() == true)
            {
                path = fileDialog.FileName;
                fileName = path.Substring(path.LastIndexOf("\\") + 1);
                isOpen = true;
            }
            else
            {
                isOpen = false;
                return false;
            }

            // fileName is the text after the last backslash, so a dialog result ending in a
            // backslash gives an empty name and the save stops before any data is gathered.
            if (String.IsNullOrEmpty(fileName))
            {
                return false;
            }

            // Gen3 branch: connected to a non-DZC controller, or disconnected with offline
            // selection 1 or 2. Every other case, such as a connected DZC or offline selection 0,
            // 3 or 4, writes the DZC layout.
            if ((ZoneController.ControllerConnected && !MainWindow.controllerIsDZC) || (!ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 1 || MainWindow.offlineControllerSelected == 2)))
            {
                // These header fields get the same values on every Gen3 save. Only Type differs: 4
                // when disconnected, 0 when connected.
                MainWindow.configFiles.MajorVersion = 2;
                MainWindow.configFiles.MinorVersion = 0;
                MainWindow.configFiles.EOHPtr = 5;
                MainWindow.configFiles.Checksum = 0;
                if (ZoneController.ControllerConnected == false)
                {
                    MainWindow.configFiles.Type = 4;

                }
                else
                {
                    MainWindow.configFiles.Type = 0;
                }

                G3Parameters tempPara = null;
                Configuration tempConfig = null;
                EnhancedLogic tempLogic = null;

                // Source of the values: the edit copy when editing a connected controller, the
                // offline controller when disconnected, and otherwise MyZoneController.
                if (MainWindow.EditMode && ZoneController.ControllerConnected)
                {
                    tempPara = MainWindow.EditController.G3Parameters;
                    tempConfig = MainWindow.EditController.Configuration;
                    tempLogic = MainWindow.EditController.EnhancedLogic;
                }//else if offline and a controller is selected
                else if (!ZoneController.ControllerConnected)
                {
                    tempPara = MainWindow.OfflineController.G3Parameters;
                    tempConfig = MainWindow.OfflineController.Configuration;
                    tempLogic = MainWindow.OfflineController.EnhancedLogic;
                }
                else
                {
                    tempPara = MainWindow.MyZoneController.G3Parameters;
                    tempConfig = MainWindow.MyZoneController.Configuration;
                    tempLogic = MainWindow.MyZoneController.EnhancedLogic;
                }

                // DataLength comes from the parameter object's SizeByte, and the rest of the
                // section copies values one to one. A null source object throws
                // NullReferenceException to the caller.
                MainWindow.configFiles.DataLength = tempPara.SizeByte;
                MainWindow.configFiles.SleepTimer = tempPara.SleepTimer;
                MainWindow.configFiles.SingulateSlug = tempPara.SingulateSlug;
                MainWindow.configFiles.ZoneOutputMode = tempPara.ZoneOutputMode;
                MainWindow.configFiles.JamProtection = tempPara.JamProtection;
                MainWindow.configFiles.DiffuseSensitivity = tempPara.DiffuseSensitivity;
                MainWindow.configFiles.ZoneOperatingMode = tempPara.ZoneOperatingMode;
                MainWindow.configFiles.SensorConfiguration = tempPara.SensorConfiguration;
                MainWindow.configFiles.ZoneStopMode = tempPara.ZoneStopMode;
                MainWindow.configFiles.AccumulationDelay = tempPara.AccumulationDelay;
                MainWindow.configFiles.LoadingTimer = tempPara.LoadingTimer;
                MainWindow.configFiles.UnloadingTimer = tempPara.UnloadingTimer;
                // Parameter registers are copied for indices 0–3, so both sides must hold at least
                // four entries.
                for (int i = 0; i <= 3; i++)
                {
                    MainWindow.configFiles.SetMask[i] = tempPara.SetMask[i];
                    MainWindow.configFiles.SetPattern[i] = tempPara.SetPattern[i];
                    MainWindow.configFiles.ClearMask[i] = tempPara.ClearMask[i];
                    MainWindow.configFiles.ClearPattern[i] = tempPara.ClearPattern[i];
                    MainWindow.configFiles.StateMask[i] = tempPara.StateMask[i];
                    MainWindow.configFiles.StatePattern[i] = tempPara.StatePattern[i];
                    MainWindow.configFiles.OutDelay[i] = tempPara.OutDelay[i];
                    MainWindow.configFiles.OutState[i] = tempPara.OutState[i];
                    MainWindow.configFiles.Flags[i] = tempPara.Flags[i];
                    MainWindow.configFiles.Timer[i] = tempPara.Timer[i];
                }

                MainWindow.configFiles.AuxInMode = tempConfig.AuxInMode;
                MainWindow.configFiles.AuxOutMode = tempConfig.AuxOutMode;
                MainWindow.configFiles.TransOutPolarity = tempConfig.TransOutPolarity;
                MainWindow.configFiles.BlockedStoppedPolarity = tempConfig.BlockedStoppedPolarity;
                MainWindow.configFiles.LogicOutPolarity = tempConfig.LogicOutPolarity;
                MainWindow.configFiles.AuxOutPolarity = tempConfig.AuxOutPolarity;
                MainWindow.configFiles.ZoneStopPolarity = tempConfig.ZoneStopPolarity;
                // IOP copies eight entries; DivertID below copies four.
                for (int i = 0; i <= 7; i++)
                {
                    MainWindow.configFiles.IOP[i] = tempConfig.IOP[i];
                }

                for (int i = 0; i <= 3; i++)
                {
                    MainWindow.configFiles.DivertID[i] = tempConfig.DivertID[i];
                }
                MainWindow.configFiles.IOPOperationMode = tempConfig.IOPOperationMode;
                MainWindow.configFiles.ForceIOP = tempConfig.ForceIOP;
                MainWindow.configFiles.ChanAPolarity = tempConfig.ChanAPolarity;
                MainWindow.configFiles.ChanBPolarity = tempConfig.ChanBPolarity;

                MainWindow.configFiles.ZoneLength = tempLogic.ZoneLength;
                MainWindow.configFiles.SpeedCode = tempLogic.SpeedCode;
                for (int i = 0; i <= 3; i++)
                {
                    MainWindow.configFiles.DivertIDMask[i] = tempLogic.DivertIDMask[i];
                }
                // Logic registers are copied for indices 0–2 into the T-prefixed fields.
                // QualifierMask and QualifierPattern land in TStateMask and TStatePattern.
                for (int i = 0; i <= 2; i++)
                {
                    MainWindow.configFiles.InputSelectRegister1[i] = tempLogic.InputSelectRegister1[i];
                    MainWindow.configFiles.InputSelectRegister2[i] = tempLogic.InputSelectRegister2[i];
                    MainWindow.configFiles.OutputSelectRegister1[i] = tempLogic.OutputSelectRegister1[i];
                    MainWindow.configFiles.OutputSelectRegister2[i] = tempLogic.OutputSelectRegister2[i];

                    MainWindow.configFiles.TSetMask[i] = tempLogic.SetMask[i];
                    MainWindow.configFiles.TSetPattern[i] = tempLogic.SetPattern[i];
                    MainWindow.configFiles.TClearMask[i] = tempLogic.ClearMask[i];
                    MainWindow.configFiles.TClearPattern[i] = tempLogic.ClearPattern[i];
                    MainWindow.configFiles.TStateMask[i] = tempLogic.QualifierMask[i];
                    MainWindow.configFiles.TStatePattern[i] = tempLogic.QualifierPattern[i];
                    MainWindow.configFiles.TOutDelay[i] = tempLogic.OutDelay[i];
                    MainWindow.configFiles.TOutState[i] = tempLogic.OutState[i];
                    MainWindow.configFiles.TFlags[i] = tempLogic.Flags[i];
                    MainWindow.configFiles.TTimer[i] = tempLogic.Timer[i];
                }

                // The 207-byte allocation is replaced by the array SaveData returns, so SaveData
                // alone decides the written length.
                byte[] ConfigFile = new byte[207];
                ConfigFile = MainWindow.configFiles.SaveData();

                File.WriteAllBytes(path, ConfigFile);
                // RefillFormConfig runs only after a Gen3 save; the DZC branch never calls it.
                MainWindow.controllerInfo.RefillFormConfig();
            }
            else
            { 
                EZPlus_Parameter_Object tempParameterObject;
                EZPlus_Configuration_Object tempConfigurationObject;
                EZPLus_Logic_Block_Object tempLogicBlockObject;

                // Connected saves read the live module objects, and disconnected saves read the
                // Offline copies. In both cases the zone address and DZC id still come from
                // systemMap.
                if (ZoneController.ControllerConnected == true)
                {
                    tempParameterObject = MainWindow.dualZoneController.Module_Parameter_Object;
                    tempConfigurationObject = MainWindow.dualZoneController.Module_Configuration_Object;
                    tempLogicBlockObject = MainWindow.dualZoneController.Module_Logic_Block_Object;
                }
                else
                {
                    tempParameterObject = MainWindow.dualZoneController.Offline_Module_Parameter_Object;
                    tempConfigurationObject = MainWindow.dualZoneController.Offline_Module_Configuration_Object;
                    tempLogicBlockObject = MainWindow.dualZoneController.Offline_Module_Logic_Block_Object;

                }
                EZPlus_BLDC_Profile_Object tempBLDCObject;
                byte[] parameterResponse = new byte[69];
                byte[] configurationResponse = new byte[69];
                byte[] logicBlockResponse = new byte[69];
                byte[] BLDCProfileResponse = new byte[69];
                
                // Each write call fills its response buffer by ref, and those buffers, not the
                // objects themselves, are what end up in the file. Thread.Sleep(0) only gives up
                // the rest of the time slice between calls.
                MainWindow.dualZoneController.Write_Parameter_Object_To_Module(ref parameterResponse, (byte)MainWindow.systemMap.ConnectedZoneAddress, ref tempParameterObject, MainWindow.systemMap.ConnectedDZCId);
                Thread.Sleep(0);
                MainWindow.dualZoneController.Write_Configuration_Object_To_Module(ref configurationResponse, (byte)MainWindow.systemMap.ConnectedZoneAddress, ref tempConfigurationObject, MainWindow.systemMap.ConnectedDZCId);
                Thread.Sleep(0);
                MainWindow.dualZoneController.Write_Logic_Block_Object_To_Module(ref logicBlockResponse, (byte)MainWindow.systemMap.ConnectedZoneAddress, ref tempLogicBlockObject, MainWindow.systemMap.ConnectedDZCId);
                Thread.Sleep(0);

                // Same test as the filter above: a B-DZC, connected or offline selection 4, gets
                // the profile, taken from the offline copy when disconnected.
                bool isBLDC = MainWindow.controllerIsBLDC || MainWindow.offlineControllerSelected == 4;
                if (isBLDC)
                {
                    tempBLDCObject = ZoneController.ControllerConnected ? MainWindow.bldcController.BLDC_Profile_Object : MainWindow.bldcController.Offline_BLDC_Profile_Object;
                    MainWindow.bldcController.Write_Profile_Object_To_Module(ref BLDCProfileResponse, (byte)MainWindow.systemMap.ConnectedZoneAddress, ref tempBLDCObject, MainWindow.systemMap.ConnectedDZCId);
                    Thread.Sleep(0);

                }
                // File layout: parameters at offsets 0–68, configuration at 69–137, logic block at
                // 138–206 and, for BLDC, the profile at 207–275. That gives 3 × 69 = 207 or 4 × 69
                // = 276 bytes.
                byte[] ConfigFile = new byte[207];
                if(isBLDC)
                {
                    ConfigFile = new byte[276];
                }
                
                int byteArrayIndex = 0;
                for (int i = 0; i <= 68; i++)
                {
                    ConfigFile[byteArrayIndex] = parameterResponse[i];
                    byteArrayIndex++;
                }
                for (int i = 0; i <= 68; i++)
                {
                    ConfigFile[byteArrayIndex] = configurationResponse[i];
                    byteArrayIndex++;
                }
                for (int i = 0; i <= 68; i++)
                {
                    ConfigFile[byteArrayIndex] = logicBlockResponse[i];
                    byteArrayIndex++; ;
                }
                if (isBLDC)
                {
                    for (int i = 0; i <= 68; i++)
                    {
                        ConfigFile[byteArrayIndex] = BLDCProfileResponse[i];
                        byteArrayIndex++; ;
                    }
                }


                // Replaces any existing file at the chosen path.
                File.WriteAllBytes(path, ConfigFile);
            }
            // Both branches report true once the file is written; failures surface as exceptions
            // instead of false.
            return true;

        }

        /// <summary>
        /// Switches on PreviewMode, names the configuration after the model and reads
        /// BaseDirectory\defaults\&lt;model&gt;.ezd through configFiles.FileBytes. It returns the
        /// shared configFiles instance itself, so callers hold the same object that later loads
        /// change.
        /// </summary>
        public ConfigFiles LoadModelFile(string ModelFileName)
        {

            MainWindow.PreviewMode = true;

            MainWindow.configFileName = ModelFileName;

            MainWindow.MyFileBytes = MainWindow.configFiles.FileBytes(AppDomain.CurrentDomain.BaseDirectory + @"\defaults\" + ModelFileName + ".ezd");
            return MainWindow.configFiles;
        }


        /// <summary>
        /// Performs the same read as LoadModelFile, then clears EditMode. The copy into
        /// MyZoneController through copyInfo runs only after MyFileBytes has been replaced.
        /// </summary>
        public void LoadSelectedDefaults(string ModelFileName)
        {
            MainWindow.PreviewMode = true;

            MainWindow.configFileName = ModelFileName;

            MainWindow.MyFileBytes = MainWindow.configFiles.FileBytes(AppDomain.CurrentDomain.BaseDirectory + @"\defaults\" + ModelFileName + ".ezd");
            MainWindow.EditMode = false;
            MainWindow.copyInfo.CopySavedConfigurationToMyZoneController();

        }




    }
}
