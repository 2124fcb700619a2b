/*
 * Builds a plain-text diagnostic report for the connected controller and saves it as a .txt file.
 * WriteFile checks MainWindow.controllerIsDZC and picks one of two builders.
 * CreateDiagnosticReport reads MainWindow.MyZoneController, while CreateDiagnosticReportDZC reads
 * a DualZoneController and appends up to four optional sections through the private static
 * helpers. Every builder grows a single string by concatenation and returns it. Label values come
 * from control and screen instances created inside each call, and controller details come from
 * static fields on MainWindow. Exceptions are logged to MainWindow.logFile instead of being
 * thrown, so callers get whatever text was built before the failure.
 */
using System;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Controls;
using PritaFen.Controls;
using PritaFen.Screens.Controller;

namespace PritaFen.Classes
{
    /// <summary>
    /// Has no fields, so calls share no instance state; everything it reads lives on MainWindow or
    /// in objects created inside each method.
    /// </summary>
    public class GenerateDiagnosticInformation
    {
        /// <summary>
        /// Builds the report for the current controller kind and writes it to
        /// MainWindow.fileSaveLocation. Any exception, whether from the dialog object, the
        /// directory or the file, is logged by the catch below and goes no further.
        /// </summary>
        public void WriteFile()
        {
            try
            {
                string strReport = "";
                string filename;
                // The flag picks both the builder and the source of the file-name suffix. The
                // Whois model number is used for a zone controller, and whoIsData index 2 for a
                // DZC, which is the entry the DZC report prints as the model number.
                if (!MainWindow.controllerIsDZC)
                {
                    strReport = CreateDiagnosticReport().ToString();
                    filename = MainWindow.MyZoneController.Whois.ModelNumber;
                }
                else
                {
                    strReport = CreateDiagnosticReportDZC(MainWindow.dualZoneController);
                    filename = MainWindow.dualZoneController.whoIsData[2];
                }

                // The dialog object only holds the initial FileName; the filter and extension play
                // no part in building the path below.
                var dlg = new Microsoft.Win32.SaveFileDialog
                {
                    FileName = "DiagnosticReport-" + filename,
                    DefaultExt = ".text",
                    Filter = "Text documents (.txt)|*.txt"
                };
                // FileName reads back the value set in the initializer. For a model number M1,
                // this gives DiagnosticReport-M1.
                string diagnosticInformationFilename = dlg.FileName.ToString();

                // CreateDirectory does nothing if the folder already exists, and it creates any
                // missing parent folders, so the StreamWriter below has a folder to write into.
                Directory.CreateDirectory(MainWindow.fileSaveLocation);
                // The path is joined with a literal backslash and ".txt", giving for example
                // fileSaveLocation\DiagnosticReport-M1.txt. The single-path StreamWriter
                // constructor replaces any existing file of that name instead of appending to it.
                StreamWriter diagFile = new StreamWriter(MainWindow.fileSaveLocation + @"\" + diagnosticInformationFilename + ".txt");
                // WriteLine adds one line break after the report text. Close flushes the buffered
                // text to disk and releases the file.
                diagFile.WriteLine(strReport);
                diagFile.Close();


            }
            catch (Exception ex)
            {
                // Passes the exception message, a label naming this method and the current time to
                // the application's log, using MainWindow.modelNum as the model even when a DZC is
                // connected.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteFile - DiagnosticInformation", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Builds the report for a non-DZC zone controller in a fixed order: version and date,
        /// controller information, configuration, special logic, IOP assignments for enhanced
        /// controllers only, then diagnostics. It needs MainWindow.MyZoneController and its Whois
        /// to be set. A failure at any step is logged, and the text built up to that step is
        /// returned.
        /// </summary>
        public string CreateDiagnosticReport()
        {
            // These are new instances, not the ones shown on screen. The report therefore holds
            // whatever these objects contain after construction.
            Gen3ConfigControl para1Controls = new Gen3ConfigControl();
            ControllerItemsControl controlInfoControls = new ControllerItemsControl();
            DiagnosticInformation scrnDiag = new DiagnosticInformation();

            // This line is outside the try block, so even when the first step fails the caller
            // still gets at least this separator line.
            string str = "**********************************************" + Environment.NewLine;
            try
            {
                string strLogic = null;

                str = str + "PritaFen version: " + Assembly.GetExecutingAssembly().GetName().Version.Major.ToString()
                    + "." + Assembly.GetExecutingAssembly().GetName().Version.Minor.ToString()
                    + "." + Assembly.GetExecutingAssembly().GetName().Version.Build.ToString();
                str += Environment.NewLine;

                str = str + "Date: " + DateTime.Now.ToString() + Environment.NewLine + Environment.NewLine;


                str = str + "*** Controller Information:" + Environment.NewLine + Environment.NewLine;
                str = str + "Model Number: " + MainWindow.MyZoneController.Whois.ModelNumber + Environment.NewLine;
                str = str + "Firmware Revision: " + MainWindow.MyZoneController.Whois.FirmwareRevision + Environment.NewLine;
                str = str + "Hardware Revision: " + MainWindow.MyZoneController.Whois.HardwareRevision + Environment.NewLine;
                str = str + "Date of Manufacture: " + MainWindow.MyZoneController.Whois.DOM + Environment.NewLine;

                if (MainWindow.MyZoneController.Whois.IsEnhanced)
                {
                    str = str + "Controller Type: Enhanced" + Environment.NewLine;
                }
                else
                {
                    str = str + "Controller Type: Standard" + Environment.NewLine;
                }

                // The ?. operator makes a null Content print as nothing after the label, not
                // throw; the same holds for every configuration line below.
                str = str + "Clone Protection: " + controlInfoControls.cloneProtectionLbl.Content?.ToString() + Environment.NewLine + Environment.NewLine;


                str = str + "*** Configuration Information:" + Environment.NewLine + Environment.NewLine;
                str = str + "Sleep Timer: " + para1Controls.lblSleepTimer.Content?.ToString() + Environment.NewLine;
                str = str + "Singulate/Slug: " + para1Controls.lblSingulateSlug.Content?.ToString() + Environment.NewLine;
                str = str + "Zone Output Mode: " + para1Controls.lblZoneOutputMode.Content?.ToString() + Environment.NewLine;
                str = str + "Jam Protection Status: " + para1Controls.lblJamProtectionStatus.Content?.ToString() + Environment.NewLine;
                str = str + "Diffuse Range Setting: " + para1Controls.lblDiffuseSensitivity.Content?.ToString() + Environment.NewLine;
                str = str + "Zone Operating Mode: " + para1Controls.lblZoneOperatingMode.Content?.ToString() + Environment.NewLine;
                str = str + "Sensor Configuration: " + para1Controls.lblSensorConfig.Content?.ToString() + Environment.NewLine;
                str = str + "Accumulation Delay: " + para1Controls.lblAccumulationDelay.Content?.ToString() + Environment.NewLine;
                str = str + "Loading Zone Function: " + para1Controls.lblLoadingZoneFunc.Content?.ToString() + Environment.NewLine;
                str = str + "Unloading Zone Function: " + para1Controls.lblUnloadingZoneFunc.Content?.ToString() + Environment.NewLine;
                str = str + "Auxiliary Input Mode: " + para1Controls.lblAuxInputMode.Content?.ToString() + Environment.NewLine;
                str = str + "Auxiliary Ouput Mode: " + para1Controls.lblAuxOutputMode.Content?.ToString() + Environment.NewLine;
                str += Environment.NewLine;

                str += "Special Logic: ";
                // When IdentifyCurrentLogic returns "Empty", the heading line itself ends in
                // "Empty". Otherwise the heading ends with a line break, and the entries follow on
                // their own lines.
                if (MainWindow.controllerInfo.IdentifyCurrentLogic() == "Empty")
                {
                    str = str + "Empty" + Environment.NewLine;
                }
                else
                {
                    str += Environment.NewLine;
                }

                // Lists every entry of loadedSplLogics except the "Empty" and "DoNotDisplay"
                // placeholders, each indented three spaces. For the list A, Empty, DoNotDisplay,
                // B, it adds "   A" and "   B".
                if (MainWindow.controllerInfo.IdentifyCurrentLogic() != "Empty")
                {
                    for (int i = 0; i < MainWindow.loadedSplLogics.Count; i++)
                    {
                        if (MainWindow.loadedSplLogics[i]!= "Empty" && MainWindow.loadedSplLogics[i] != "DoNotDisplay")
                        {
                            strLogic = MainWindow.loadedSplLogics[i];
                            str = str + "   " + strLogic + Environment.NewLine;
                        }
                    }
                }

                // The IOP section appears only for enhanced controllers, matching the Controller
                // Type line printed above.
                if (MainWindow.MyZoneController.Whois.IsEnhanced)
                {
                    str += Environment.NewLine;
                    str = str + "*** IOP Information:" + Environment.NewLine + Environment.NewLine;
                    // Reads IOP indices 0 to 7 and labels them IOP 1 to IOP 8, so
                    // Configuration.IOP needs at least eight entries.
                    for (int i = 0; i <= 7; i++)
                    {
                        str = str + "IOP " + (i + 1).ToString() + ": ";
                        Configuration confInfo = MainWindow.MyZoneController.Configuration;

                        // Each code in the switch adds its label and a line break. A code with no
                        // case (6, 7, or anything above 15) adds nothing, not even a line break,
                        // so the next "IOP n:" label continues on the same line.
                        switch (confInfo.IOP[i])
                        {
                            case 0:
                                str = str + "Disabled" + Environment.NewLine;
                                break;
                            case 1:
                                str = str + "Zone Stop Input" + Environment.NewLine;
                                break;
                            case 2:
                                str = str + "Slug Control Input" + Environment.NewLine;
                                break;
                            case 3:
                                str = str + "Wake-Up Input" + Environment.NewLine;
                                break;
                            case 4:
                                str = str + "Logic Input" + Environment.NewLine;
                                break;
                            case 5:
                                str = str + "Directional Input" + Environment.NewLine;
                                break;
                            case 8:
                                str = str + "Transducer Output" + Environment.NewLine;
                                break;
                            case 9:
                                str = str + "Blocked/Stopped" + Environment.NewLine;
                                break;
                            case 10:
                                str = str + "Directional Output" + Environment.NewLine;
                                break;
                            case 11:
                                str = str + "Logic Output" + Environment.NewLine;
                                break;
                            case 12:
                                str = str + "Jam Detected" + Environment.NewLine;
                                break;
                            case 13:
                                str = str + "Short Circuit" + Environment.NewLine;
                                break;
                            case 14:
                                str = str + "Low Voltage" + Environment.NewLine;
                                break;
                            case 15:
                                str = str + "Over Current" + Environment.NewLine;
                                break;
                        }
                    }


                }

                str += Environment.NewLine;

                // Each diagnostics line joins a caption TextBlock and its value TextBlock from the
                // new DiagnosticInformation instance, separated by one space.
                str = str + "*** Diagnostics Information:" + Environment.NewLine + Environment.NewLine;
                str = str + scrnDiag.lifeTimePowerUpText.Text + " " + scrnDiag.lifeTimePowerUp.Text + Environment.NewLine;
                str = str + scrnDiag.lastResetOccuredText.Text + " " + scrnDiag.lastResetOccured.Text + Environment.NewLine;
                str = str + scrnDiag.lastUpstreamCommText.Text + " " + scrnDiag.lastUpstreamComm.Text + Environment.NewLine;
                str = str + scrnDiag.lastDownstreamCommText.Text + " " + scrnDiag.lastDownstreamComm.Text + Environment.NewLine;
                str = str + scrnDiag.lastShortCircuitText.Text + " " + scrnDiag.lastShortCircuit.Text + Environment.NewLine;
                str = str + scrnDiag.lifeTimeZoneActuationsText.Text + " " + scrnDiag.lifeTimeZoneActuations.Text + Environment.NewLine;
                str = str + scrnDiag.upstreamReceiveErrText.Text + " " + scrnDiag.upstreamReceiveErr.Text + Environment.NewLine;
                str = str + scrnDiag.upstreamTransmitErrText.Text + " " + scrnDiag.upstreamTransmitErr.Text + Environment.NewLine;
                str = str + scrnDiag.downstreamReceiveErrText.Text + " " + scrnDiag.downstreamReceiveErr.Text + Environment.NewLine;
                str = str + scrnDiag.downstreamTransmitErrText.Text + " " + scrnDiag.downstreamTransmitErr.Text + Environment.NewLine;
                str = str + scrnDiag.numOfTripsText.Text + " " + scrnDiag.numOfTrips.Text + Environment.NewLine;
                str = str + scrnDiag.numOfTimespoweredUpText.Text + " " + scrnDiag.numOfTimespoweredUp.Text + Environment.NewLine;
                str = str + scrnDiag.numOfBrownOutsText.Text + " " + scrnDiag.numOfBrownOuts.Text + Environment.NewLine;
                str += Environment.NewLine + "*** End of Report ***";

            }
            catch (Exception ex)
            {
                // Because the return sits after the catch, a failure anywhere above still returns
                // the partial report. The last line of the partial report is then any incomplete
                // line, and there is no end marker.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CreateDiagnosticReport - DiagnosticInformation", " ", ex.Message, DateTime.Now.ToString());
            }

            return str;
        }

        /// <summary>
        /// Builds the report for a dual-zone controller from the whoIs array and parameter objects
        /// of dualZone. The report argument picks the trailing sections: "" (the default) adds
        /// diagnostic, historical, performance and reset data in that order. "Performance",
        /// "Historical" or "ResetData" adds just that one section. Any other value, including null,
        /// adds none of them. Comparisons are exact and case-sensitive. Several headings and lines
        /// also depend on MainWindow.controllerIsDZC, which this method reads directly instead of
        /// taking it as an argument.
        /// </summary>
        public string CreateDiagnosticReportDZC(DualZoneController dualZone, string report = "")
        {
            // The fixed whoIs indices used below are those of UpdateWhoIsDZC: 0 PCB assembly, 1
            // hardware revision, 2 model number, 3 serial number, 4 application firmware, 5
            // application CRC, 6 bootloader firmware, 7 device name, 8 description. The array needs
            // at least nine entries, or the method stops at the first line that reads past its end.
            string[] whoIsArray = dualZone.whoIsData;

            // All of these are created before the try block, so an exception thrown while
            // constructing any of them is not caught here. It reaches the caller, which in
            // WriteFile is its own catch.
            Gen3ConfigControl para1Controls = new Gen3ConfigControl();
            ControllerItemsControl controlInfoControls = new ControllerItemsControl();
            DZCItemsControl dzcControlInfoControls = new DZCItemsControl();
            SWDParametersItemsControl swdControlInfoControls = new SWDParametersItemsControl();
            HistoricalDataScreen dzcHistorical = new HistoricalDataScreen();
            // Thread.Sleep(0) only gives up the rest of the current time slice to any other ready
            // thread; it adds no real delay between constructions.
            Thread.Sleep(0);
            PerformanceDataScreen dzcPerformance = new PerformanceDataScreen();
            Thread.Sleep(0);
            ResetDataScreen dzcResetData = new ResetDataScreen();
            Thread.Sleep(0);
            DZCDiagnosticInformationScreen dzcDiagnostic = new DZCDiagnosticInformationScreen();
            Thread.Sleep(0);

            // Like the other builder, the separator is set before the try block, so a failure in
            // the first step still returns this line.
            string str = "**********************************************" + Environment.NewLine;
            try
            {
                str = str + "PritaFen version: " + Assembly.GetExecutingAssembly().GetName().Version.Major.ToString()
                    + "." + Assembly.GetExecutingAssembly().GetName().Version.Minor.ToString()
                    + "." + Assembly.GetExecutingAssembly().GetName().Version.Build.ToString();
                str += Environment.NewLine;

                str = str + "Date: " + DateTime.Now.ToString() + Environment.NewLine + Environment.NewLine;


                str = str + "*** Controller Information:" + Environment.NewLine + Environment.NewLine;
                str = str + "Description: " + whoIsArray[8] + Environment.NewLine;
                str = str + "Model Number: " + whoIsArray[2] + Environment.NewLine;
                str = str + "Device Name: " + whoIsArray[7] + Environment.NewLine;
                str = str + "Serial Number: " + whoIsArray[3] + Environment.NewLine;
                str = str + "Application Firmware: " + whoIsArray[4] + Environment.NewLine;
                str = str + "Application CRC: " + whoIsArray[5] + Environment.NewLine;
                str = str + "Bootloader Firmware: " + whoIsArray[6] + Environment.NewLine;
                str = str + "PCB Assembly: " + whoIsArray[0] + Environment.NewLine;
                str = str + "Hardware Revision: " + whoIsArray[1] + Environment.NewLine;
                str = str + "Controller Type: Dual Zone Controller (DZC)" + Environment.NewLine;
                // Unlike the non-DZC report, no blank line follows Clone Protection. When the flag
                // below is false, the configuration lines follow it directly with no heading.
                str = str + "Clone Protection: " + controlInfoControls.cloneProtectionLbl.Content?.ToString() + Environment.NewLine;
                
                // When controllerIsDZC is true, the heading is added, Zone Output Mode is left
                // out, and the seven DZC-only lines below are added. When it is false, the
                // opposite applies.
                if (MainWindow.controllerIsDZC)
                {
                    str = str + "*** Configuration Information:" + Environment.NewLine + Environment.NewLine;
                }
                
                str = str + "Sleep Timer: " + para1Controls.lblSleepTimer.Content?.ToString() + Environment.NewLine;
                str = str + "Singulate/Slug: " + para1Controls.lblSingulateSlug.Content?.ToString() + Environment.NewLine;
                if (!MainWindow.controllerIsDZC)
                {
                    str = str + "Zone Output Mode: " + para1Controls.lblZoneOutputMode.Content?.ToString() + Environment.NewLine;
                }
                str = str + "Jam Protection Status: " + para1Controls.lblJamProtectionStatus.Content?.ToString() + Environment.NewLine;
                str = str + "Diffuse Sensitivity Setting: " + para1Controls.lblDiffuseSensitivity.Content?.ToString() + Environment.NewLine;
                str = str + "Zone Operating Mode: " + para1Controls.lblZoneOperatingMode.Content?.ToString() + Environment.NewLine;
                str = str + "Sensor Configuration: " + para1Controls.lblSensorConfig.Content?.ToString() + Environment.NewLine;
                str = str + "Zone Stop Mode:" + para1Controls.lblZoneStopMode.Content?.ToString() + Environment.NewLine;
                str = str + "Accumulation Delay: " + para1Controls.lblAccumulationDelay.Content?.ToString() + Environment.NewLine;
                str = str + "Loading Zone Function: " + para1Controls.lblLoadingZoneFunc.Content?.ToString() + Environment.NewLine;
                str = str + "Unloading Zone Function: " + para1Controls.lblUnloadingZoneFunc.Content?.ToString() + Environment.NewLine;
                // The first three lines come from Gen3ConfigControl, and the next four come from
                // DZCItemsControl. Both are the fresh instances created at the top of this method.
                if (MainWindow.controllerIsDZC)
                {
                    str = str + "Cascade Release Timer: " + para1Controls.lblCascadeReleaseDelayTimer.Content?.ToString() + Environment.NewLine;
                    str = str + "Reflex Operation: " + para1Controls.lblReflexOperation.Content?.ToString() + Environment.NewLine;
                    str = str + "Singulation Mode: " + para1Controls.lblSingulationMode.Content?.ToString() + Environment.NewLine;
                    str = str + "Reverse Operation: " + dzcControlInfoControls.lblReverseOperation.Content?.ToString() + Environment.NewLine;
                    str = str + "Jam Timer: " + dzcControlInfoControls.lblJamTimer.Content?.ToString() + Environment.NewLine;
                    str = str + "Conveyor Speed: " + dzcControlInfoControls.lblConveyorSpeed.Content?.ToString() + Environment.NewLine;
                    str = str + "Zone Length: " + dzcControlInfoControls.lblZoneLength.Content?.ToString() + Environment.NewLine;
                }
                str = str + Environment.NewLine + "*** Special Logic Functions: " + Environment.NewLine + Environment.NewLine;

                // A Logic_ID whose integer value is 0 counts as an unused block. Only when all
                // four blocks are 0 is the single "Empty" line written.
                if ((int)dualZone.Module_Parameter_Object.Standard_Logic_Block_1.Logic_ID == 0 &&
                    (int)dualZone.Module_Parameter_Object.Standard_Logic_Block_2.Logic_ID == 0 &&
                    (int)dualZone.Module_Parameter_Object.Standard_Logic_Block_3.Logic_ID == 0 &&
                    (int)dualZone.Module_Parameter_Object.Standard_Logic_Block_4.Logic_ID == 0)
                {

                    str = str + "Standard Special Logic Functions: Empty" + Environment.NewLine + Environment.NewLine;
                }
                else
                {
                    str = str + "Standard Special Logic Functions: " + Environment.NewLine;
                    // Each non-zero block is printed by its ToString text with underscores turned
                    // into spaces, one per line, in block order 1 to 4. An ID whose name is A_B
                    // prints as "A B".
                    if ((int)dualZone.Module_Parameter_Object.Standard_Logic_Block_1.Logic_ID != 0)
                    {
                        str = str + dualZone.Module_Parameter_Object.Standard_Logic_Block_1.Logic_ID.ToString().Replace('_', ' ') + Environment.NewLine;
                    }
                    if ((int)dualZone.Module_Parameter_Object.Standard_Logic_Block_2.Logic_ID != 0)
                    {
                        str = str + dualZone.Module_Parameter_Object.Standard_Logic_Block_2.Logic_ID.ToString().Replace('_', ' ') + Environment.NewLine;
                    }
                    if ((int)dualZone.Module_Parameter_Object.Standard_Logic_Block_3.Logic_ID != 0)
                    {
                        str = str + dualZone.Module_Parameter_Object.Standard_Logic_Block_3.Logic_ID.ToString().Replace('_', ' ') + Environment.NewLine;
                    }
                    if ((int)dualZone.Module_Parameter_Object.Standard_Logic_Block_4.Logic_ID != 0)
                    {
                        str = str + dualZone.Module_Parameter_Object.Standard_Logic_Block_4.Logic_ID.ToString().Replace('_', ' ') + Environment.NewLine;
                    }
                    str += Environment.NewLine;
                }
                                
                // The decision to show custom logic only looks at indices 0 to 4. A non-empty list
                // must therefore hold at least five entries, or the read past its end stops the
                // report and the catch returns the text built so far.
                bool displayCustomLogic = false;
                if (MainWindow.loadedSplLogics.Count > 0)
                {
                    // Stops at the first real entry, meaning any entry that is neither "Empty" nor
                    // "DoNotDisplay".
                    for (int i = 0; i < 5; i++)
                    {
                        if (MainWindow.loadedSplLogics[i] != "Empty" && MainWindow.loadedSplLogics[i] != "DoNotDisplay")
                        {
                            displayCustomLogic = true;
                            break;
                        }
                    }
                }
                else
                {
                    displayCustomLogic = false;
                }
                if (displayCustomLogic)
                {
                    str = str + "Custom Special Logic Functions:" + Environment.NewLine;
                    // Once the section is shown, this loop covers the whole list, not just the
                    // first five entries. A real entry beyond index 4 is printed only if one of
                    // the first five entries was real as well.
                    for (int i = 0; i < MainWindow.loadedSplLogics.Count; i++)
                    {
                        if (MainWindow.loadedSplLogics[i] != "Empty" && MainWindow.loadedSplLogics[i] != "DoNotDisplay")
                        {
                            str = str + MainWindow.loadedSplLogics[i].ToString() + Environment.NewLine;
                        }
                    }
                    str += Environment.NewLine;
                }
                else
                {
                    str = str + "Custom Special Logic Functions: Empty" + Environment.NewLine + Environment.NewLine;
                }

                // The SWD section appears only when controllerIsDZC is true, and ends with a blank
                // line.
                if (MainWindow.controllerIsDZC)
                {
                    str = str + "*** SWD Parameters Information:" + Environment.NewLine + Environment.NewLine;
                    str = str + "SWD Parameter Protect: " + swdControlInfoControls.lblSWDParameterProtect.Content?.ToString() + Environment.NewLine;
                    str = str + "Accumulation Control Engine(ACE) Operation: " + swdControlInfoControls.lblAceOperation.Content?.ToString() + Environment.NewLine;
                    str = str + "Logical Placement/Orientation: " + swdControlInfoControls.lblHardwarePort.Content?.ToString() + Environment.NewLine;
                    str = str + "Default Product Flow: " + swdControlInfoControls.lbldefaultFlow.Content?.ToString() + Environment.NewLine;
                    str = str + "Zone Placement: " + swdControlInfoControls.lblZoneLocation.Content?.ToString() + Environment.NewLine;
                    str = str + "Zone Control Mode: " + swdControlInfoControls.lblZoneControlMode.Content?.ToString() + Environment.NewLine;
                    str = str + "Zone Actuation Type: " + swdControlInfoControls.lblZoneActuationType.Content?.ToString() + Environment.NewLine;
                    // Both PSS channel values come from MainWindow.dualZoneController, not from
                    // the dualZone argument. They describe the same controller only when the
                    // argument is that object.
                    str = str + "Produced Signal Source(PSS) Channel 1: " + MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_1.Signal.ToString() + Environment.NewLine;
                    str = str + "Produced Signal Source(PSS) Channel 2: " + MainWindow.dualZoneController.Module_Configuration_Object.PCS_Channel_2.Signal.ToString() + Environment.NewLine + Environment.NewLine;




                }

                // str is reassigned from each helper. If a helper throws, str keeps the text from
                // before that call, and the catch returns it without the end marker.
                if (report == "")
                {
                    str = GetDiagnosticData(dzcDiagnostic, str);
                    str = GetHistoricalData(dzcHistorical, str);
                    str = GetPerformance(dzcPerformance, str);
                    str = GetResetData(dzcResetData, str);
                }
                else if (report == "Performance")
                {
                    str = GetPerformance(dzcPerformance, str);
                }
                else if (report == "Historical")
                {
                    str = GetHistoricalData(dzcHistorical, str);
                }
                else if (report == "ResetData")
                {
                    str = GetResetData(dzcResetData, str);
                }


                // Two line breaks come before the end marker. The last helper line already ends in
                // a line break, so the marker follows one blank line.
                str += Environment.NewLine + Environment.NewLine + "*** End of Report ***";
            }
            catch (Exception ex)
            {
                // Logs the failure under this method's label with the current time. The partial
                // report is then returned by the line after the catch.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CreateDiagnosticReportDZC - DiagnosticInformation", " ", ex.Message, DateTime.Now.ToString());
            }

            return str;
        }

        /// <summary>
        /// Appends the DZC-wide fault flags followed by the Zone A and Zone B fault flags, and
        /// returns the extended text. Content.ToString() has no null check here, so a label with
        /// null Content throws NullReferenceException, and the calling builder's catch deals with
        /// it.
        /// </summary>
        private static string GetDiagnosticData(DZCDiagnosticInformationScreen dzcDiagnostic, string str)
        {
            // Every helper begins with a line break. After text that already ends in a line break,
            // this leaves one blank line before the section heading.
            str += Environment.NewLine;

            str = str + "*** Diagnostic Information:" + Environment.NewLine + Environment.NewLine;
            str = str + "DZC Diagnostics" + Environment.NewLine;
            str = str + "24V SWD Bus Undervolt: " + dzcDiagnostic.swdBusUndervolt.Content.ToString() + Environment.NewLine;
            str = str + "24F Aux/Xdcr Rail Overcurrent: " + dzcDiagnostic.railOvercurrent.Content.ToString() + Environment.NewLine;
            // Each group ends with two line breaks. That blank line separates it from the next
            // group, and the last group in this section leaves the same gap before the next
            // section heading.
            str = str + "24V Ext Act Undervolt: " + dzcDiagnostic.extActUndervolt.Content.ToString() + Environment.NewLine + Environment.NewLine;
            str = str + "Zone A Diagnostics" + Environment.NewLine;
            str = str + "Jammed: " + dzcDiagnostic.jammedA.Content.ToString() + Environment.NewLine;
            str = str + "Actuator open: " + dzcDiagnostic.actuatorOpenA.Content.ToString() + Environment.NewLine;
            str = str + "Actuator SCP: " + dzcDiagnostic.actuatorScpA.Content.ToString() + Environment.NewLine;
            str = str + "Brake Open: " + dzcDiagnostic.brakeOpenA.Content.ToString() + Environment.NewLine;
            str = str + "Brake SCP: " + dzcDiagnostic.brakeScpA.Content.ToString() + Environment.NewLine;
            str = str + "Internal Actuator Fault: " + dzcDiagnostic.intActFaultA.Content.ToString() + Environment.NewLine;
            str = str + "ChA Alignment: " + dzcDiagnostic.chAalignmentA.Content.ToString() + Environment.NewLine;
            str = str + "ChB Alignment: " + dzcDiagnostic.chBalignmentA.Content.ToString() + Environment.NewLine + Environment.NewLine;
            str = str + "Zone B Diagnostics" + Environment.NewLine;
            str = str + "Jammed: " + dzcDiagnostic.jammedB.Content.ToString() + Environment.NewLine;
            str = str + "Actuator open: " + dzcDiagnostic.actuatorOpenB.Content.ToString() + Environment.NewLine;
            str = str + "Actuator SCP: " + dzcDiagnostic.actuatorScpB.Content.ToString() + Environment.NewLine;
            str = str + "Brake Open: " + dzcDiagnostic.brakeOpenB.Content.ToString() + Environment.NewLine;
            str = str + "Brake SCP: " + dzcDiagnostic.brakeScpB.Content.ToString() + Environment.NewLine;
            str = str + "Internal Actuator Fault: " + dzcDiagnostic.intActFaultB.Content.ToString() + Environment.NewLine;
            str = str + "ChA Alignment: " + dzcDiagnostic.chAalignmentB.Content.ToString() + Environment.NewLine;
            str = str + "ChB Alignment: " + dzcDiagnostic.chBalignmentB.Content.ToString() + Environment.NewLine + Environment.NewLine;

            return str;
        }

        /// <summary>
        /// Appends the DZC-wide figures, then Zone A and Zone B statistics, from the
        /// PerformanceDataScreen instance it is given. Unlike the diagnostic section, it ends with
        /// a single line break, so the next section's leading line break makes exactly one blank
        /// line.
        /// </summary>
        private static string GetPerformance(PerformanceDataScreen dzcPerformance, string str)
        {
            str += Environment.NewLine;

            str = str + "*** Performance Data:" + Environment.NewLine + Environment.NewLine;
            str = str + "DZC Statistics" + Environment.NewLine;
            // Every value is read from label Content with no null check, so an unset label throws.
            // The caller keeps its text from before this call.
            str = str + "Runtime: " + dzcPerformance.runtime.Content.ToString() + Environment.NewLine;
            str = str + "Temperature: " + dzcPerformance.temperature.Content.ToString() + Environment.NewLine;
            str = str + "24V Rail: " + dzcPerformance.vRail.Content.ToString() + Environment.NewLine;
            str = str + "24F Rail: " + dzcPerformance.fRail.Content.ToString() + Environment.NewLine;
            str = str + "24V EXT: " + dzcPerformance.vExt.Content.ToString() + Environment.NewLine + Environment.NewLine;
            str = str + "Zone A Statistics" + Environment.NewLine;
            str = str + "Detections: " + dzcPerformance.detectionsA.Content.ToString() + Environment.NewLine;
            str = str + "Actuations: " + dzcPerformance.actuationsA.Content.ToString() + Environment.NewLine;
            str = str + "Actuator Runtime: " + dzcPerformance.actuatorRuntimeA.Content.ToString() + Environment.NewLine;
            str = str + "Actuator Current: " + dzcPerformance.actuatorCurrentA.Content.ToString() + Environment.NewLine;
            str = str + "Actuator Temperature: " + dzcPerformance.actuatorTempA.Content.ToString() + Environment.NewLine;
            str = str + "Actuator Overloads: " + dzcPerformance.actuatorOverloadsA.Content.ToString() + Environment.NewLine + Environment.NewLine;
            str = str + "Zone B Statistics" + Environment.NewLine;
            str = str + "Detections: " + dzcPerformance.detectionsB.Content.ToString() + Environment.NewLine;
            str = str + "Actuations: " + dzcPerformance.actuationsB.Content.ToString() + Environment.NewLine;
            str = str + "Actuator Runtime: " + dzcPerformance.actuatorRuntimeB.Content.ToString() + Environment.NewLine;
            str = str + "Actuator Current: " + dzcPerformance.actuatorCurrentB.Content.ToString() + Environment.NewLine;
            str = str + "Actuator Temperature: " + dzcPerformance.actuatorTempB.Content.ToString() + Environment.NewLine;
            str = str + "Actuator Overloads: " + dzcPerformance.actuatorOverloadsB.Content.ToString() + Environment.NewLine;

            return str;
        }

       /// <summary>
       /// Appends DZC lifetime runtime, temperature and 24V rail minimum and maximum, then
       /// detections, actuations and actuator runtime for each zone. It reads from the
       /// HistoricalDataScreen instance it is given and follows the same rules on Content and line
       /// breaks as GetPerformance.
       /// </summary>
       private static string GetHistoricalData(HistoricalDataScreen dzcHistorical, string str)
        {
            str += Environment.NewLine;

            str = str + "*** Historical Data:" + Environment.NewLine + Environment.NewLine;
            str = str + "DZC Lifetime" + Environment.NewLine;
            str = str + "Runtime: " + dzcHistorical.runtime.Content.ToString() + Environment.NewLine;
            str = str + "Minimum temperature: " + dzcHistorical.minTemp.Content.ToString() + Environment.NewLine;
            str = str + "Maximum temperature: " + dzcHistorical.maxTemp.Content.ToString() + Environment.NewLine;
            str = str + "Minimum 24V Rail: " + dzcHistorical.minRail.Content.ToString() + Environment.NewLine;
            str = str + "Maximum 24V Rail: " + dzcHistorical.maxRail.Content.ToString() + Environment.NewLine + Environment.NewLine;
            str = str + "Zone A Lifetime" + Environment.NewLine;
            str = str + "Detections: " + dzcHistorical.detectionsA.Content.ToString() + Environment.NewLine;
            str = str + "Actuations: " + dzcHistorical.actuationsA.Content.ToString() + Environment.NewLine;
            str = str + "Actuator Runtime: " + dzcHistorical.actuatorRuntimeA.Content.ToString() + Environment.NewLine + Environment.NewLine;
            str = str + "Zone B Lifetime" + Environment.NewLine;
            str = str + "Detections: " + dzcHistorical.detectionsB.Content.ToString() + Environment.NewLine;
            str = str + "Actuations: " + dzcHistorical.actuationsB.Content.ToString() + Environment.NewLine;
            str = str + "Actuator Runtime: " + dzcHistorical.actuatorRuntimeB.Content.ToString() + Environment.NewLine;

            return str;
        }

        /// <summary>
        /// Appends the reset counters and timings from the ResetDataScreen instance, one labelled
        /// line each, in a fixed order.
        /// </summary>
        private static string GetResetData(ResetDataScreen dzcResetData, string str)
        {
            str += Environment.NewLine;

            str = str + "*** Reset Data:" + Environment.NewLine + Environment.NewLine;
            // These fields are read through Text, not Content. Concatenating a null or empty
            // string adds nothing, so this section prints bare labels where values are missing
            // instead of throwing.
            str = str + "Low Power Reset Count: " + dzcResetData.lowPowerResetCountTB.Text + Environment.NewLine;
            str = str + "Seconds since last LPR: " + dzcResetData.secondsSinceLastLPRTB.Text + Environment.NewLine;
            str = str + "WWatchdog Reset Count: " + dzcResetData.wWatchdogResetCountTB.Text + Environment.NewLine;
            str = str + "Seconds since last WWDR: " + dzcResetData.secondsSinceLastWWDRTB.Text + Environment.NewLine;
            str = str + "IWatchdog Reset Count: " + dzcResetData.iWatchdogResetCountTB.Text + Environment.NewLine;
            str = str + "Seconds since last IWDR: " + dzcResetData.secondsSinceLastIWDRTB.Text + Environment.NewLine;
            str = str + "SWR Reset Count: " + dzcResetData.swrResetCountTB.Text + Environment.NewLine;
            str = str + "Seconds since last SWR: " + dzcResetData.secondsSinceLastSWRTB.Text + Environment.NewLine;
            str = str + "Power On Reset Count: " + dzcResetData.powerOnResetCountTB.Text + Environment.NewLine;
            str = str + "Seconds since last POR: " + dzcResetData.secondsSinceLastPORTB.Text + Environment.NewLine;
            str = str + "NRST Pin Reset Count: " + dzcResetData.nrstPinResetCountTB.Text + Environment.NewLine;
            str = str + "Seconds since last NRST: " + dzcResetData.secondsSinceLastNRSTTB.Text + Environment.NewLine;
            str = str + "Unknown Count: " + dzcResetData.unknownCountTB.Text + Environment.NewLine;
            str = str + "Last Reset Event: " + dzcResetData.lastResetEventTB.Text + Environment.NewLine;
            // The register value is copied exactly as shown in its field; no formatting or
            // decoding is applied here.
            str = str + "CSR Register: " + dzcResetData.csrRegisterTB.Text + Environment.NewLine;
            str = str + "Seconds since last Restore: " + dzcResetData.secondsSinceLastRestoreTB.Text + Environment.NewLine;
            str = str + "Seconds since last Rst Error: " + dzcResetData.secondsSinceLastRstErrorTB.Text + Environment.NewLine;
            str = str + "Restore Count: " + dzcResetData.restoreCountTB.Text + Environment.NewLine;
            str = str + "Restore Exit Code: " + dzcResetData.restoreExitCodeTB.Text + Environment.NewLine;
            str = str + "Reset Error Count: " + dzcResetData.rstErrorCntTB.Text + Environment.NewLine;
            // The section ends with one line break, so when this is the last section the builder's
            // two line breaks leave a single blank line before the end marker.
            str = str + "Device ID Exit Code: " + dzcResetData.deviceIDExitCodeTB.Text + Environment.NewLine;

            return str;
        }

    }

}
