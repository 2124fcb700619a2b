/*
 * Rebuilds MainWindow.splLogicList from the files in a logic folder under the application base
 * directory, one entry per file. The folder is DZC_SpecialLogic for a connected DZC or offline
 * selection 3 or 4, and Gen3_SpecialLogic otherwise. Each XML file supplies a name, a block count,
 * a description, a required flag and register sets. The element overload of WriteToRegisters
 * parses each set from bit strings, and the list overload pads short lists with default sets.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;


namespace PritaFen.Classes
{
    public class LoadSpecialLogicFunctions
    {
        public void LoadSpecialLogicFunctionDetails()
        {
            string folderName = "Gen3_SpecialLogic";
            if(ZoneController.ControllerConnected && MainWindow.controllerIsDZC || (!ZoneController.ControllerConnected && (MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)))
            {
                folderName = "DZC_SpecialLogic";
            }
            // A missing folder is created and the method returns at once, before splLogicList is
            // cleared, so the list keeps whatever it held.
            if (!Directory.Exists(AppDomain.CurrentDomain.BaseDirectory + "logic\\" + folderName))
            {
                Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory + "logic\\" + folderName);
                return;
            }
            // GetFiles returns every file in the folder, not only XML. With no exception handling
            // here, a file that does not parse, or lacks blocksRequired or description, stops the
            // loop. The list is then left holding only the entries added before it.
            string[] filePaths = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory + "logic\\" + folderName);
            int logicFunctionIndex = 0;
            MainWindow.splLogicList.Clear();

            foreach (string file in filePaths)
            {
                XElement loadedLogic = XElement.Load(file);

                SpecialLogicFunctionDetails logicDetails = new SpecialLogicFunctionDetails();
                // Drops the last four characters before taking the file name, so ...\Loading
                // Zone.xml gives Loading Zone; this matches a three-letter extension.
                logicDetails.Name = System.IO.Path.GetFileName(file.Substring(0, file.Length - 4));
                if(logicDetails.Name == "Loading Zone")
                {
                    // logicFunctionIndex counts every file that reaches the Add below, so it
                    // equals this entry's position in splLogicList.
                    MainWindow.loadingZoneFuntionNumber = logicFunctionIndex;
                }

                logicDetails.NumOfBlocks = Convert.ToInt32(loadedLogic.Element("blocksRequired").Value);
                logicDetails.Description = loadedLogic.Element("description").Value.ToString();
                if (loadedLogic.Element("elements") != null)
                {
                    var elements = from element in loadedLogic.Elements("elements") select element;
                    foreach (var element in elements.Elements())
                    {
                        // Only element4 decides IsRequired, and any non-empty text makes the
                        // function required. If several element4 nodes exist the last one wins;
                        // without one, IsRequired keeps its default.
                        if (element.Name.ToString() == "element4")
                        {
                            if (element.Value == null || element.Value == "")
                            {
                                logicDetails.IsRequired = false;
                            }
                            else
                            {
                                logicDetails.IsRequired = true;
                            }
                        }
                    }
                }



                int i = 0;
                List<SpecialLogicRegisters> regList = new List<SpecialLogicRegisters>();
                if (loadedLogic.Element("blocks") != null)
                {
                    var blocks = from block in loadedLogic.Elements("blocks") select block;
                    foreach (var block in blocks.Elements())
                    {
                        // Each child of blocks becomes one register set, and i counts how many
                        // were read.
                        SpecialLogicRegisters newRegister = WriteToRegisters(block.Elements(), i);
                        regList.Add(newRegister);
                        i++;
                    }
                }
                // Pads up to index 3 when fewer than four blocks are read. One block gives 1 + 3
                // padding = 4 registers, and three blocks give 3 + 1 padding = 4 registers.
                if(i <= 3)
                {
                    regList = WriteToRegisters(regList, i);
                }

                // Registers can hold more than four sets, because a file listing five blocks keeps
                // all five and gets no padding.
                logicDetails.Registers = regList;

                MainWindow.splLogicList.Add(logicDetails);
                logicFunctionIndex++;
            }


        }

        /// <summary>
        /// Appends one default set for each index from index up to 3, so an index above 3 adds
        /// nothing. Every field is zero except OutStatePattern, which is 240.
        /// </summary>
        private List<SpecialLogicRegisters> WriteToRegisters(List<SpecialLogicRegisters> registers, int index)
        {
            for (int i = index; i <= 3; i++)
            {
                SpecialLogicRegisters j = new SpecialLogicRegisters();
                j.SetMask = 0;
                j.SetPattern = 0;
                j.ClearMask = 0;
                j.ClearPattern = 0;
                j.StateMask = 0;
                j.StatePattern = 0;
                j.OutDelayPattern = 0;
                j.OutStatePattern = 240;
                j.Flags = 0;
                j.Timer = 0;
                registers.Add(j);
            }

            return registers;
        }

        /// <summary>
        /// Builds one register set from a block's children, matched by element name. Unknown names
        /// are skipped, and any field whose element is absent keeps its SpecialLogicRegisters
        /// default.
        /// </summary>
        private SpecialLogicRegisters WriteToRegisters(IEnumerable<XElement> registers, int index)
        {
            SpecialLogicRegisters tempReg = new SpecialLogicRegisters();

            foreach (var x in registers)
            {
                string elementName = x.Name.ToString();
                byte temp = 0;
                if (elementName != "timer")
                {
                    var value = x.Value;
                    // Each non-timer value is read as a bit string whose first character is the
                    // least significant bit. For example, 10000000 gives 1 and 00000011 gives 64 +
                    // 128 = 192.
                    string[] binChar = new string[value.Length];

                    for (int i = 0; i < value.Length; i++)
                    {
                        binChar[i] = value[i].ToString();
                    }



                    // Only the first eight characters count. A shorter value throws
                    // IndexOutOfRangeException and a non-digit throws FormatException, and both
                    // reach LoadSpecialLogicFunctionDetails uncaught.
                    temp = (byte)((Convert.ToInt32(binChar[0]) * 1) +
                         (Convert.ToInt32(binChar[1]) * 2) +
                         (Convert.ToInt32(binChar[2]) * 4) +
                         (Convert.ToInt32(binChar[3]) * 8) +
                         (Convert.ToInt32(binChar[4]) * 16) +
                         (Convert.ToInt32(binChar[5]) * 32) +
                         (Convert.ToInt32(binChar[6]) * 64) +
                         (Convert.ToInt32(binChar[7]) * 128)
                        );
                }

                if (elementName == "setMask")
                {
                    tempReg.SetMask = temp;
                }
                else if (elementName == "setPattern")
                {
                    tempReg.SetPattern = temp;
                }
                else if (elementName == "clearMask")
                {
                    tempReg.ClearMask = temp;
                }
                else if (elementName == "clearPattern")
                {
                    tempReg.ClearPattern = temp;
                }
                else if (elementName == "stateMask")
                {
                    tempReg.StateMask = temp;
                }
                else if (elementName == "statePattern")
                {
                    tempReg.StatePattern = temp;
                }
                else if (elementName == "outDelayPattern")
                {
                    tempReg.OutDelayPattern = temp;
                }
                else if (elementName == "outStatePattern")
                {
                    tempReg.OutStatePattern = temp;
                }
                else if (elementName == "flags")
                {
                    tempReg.Flags = temp;
                }
                else if (elementName == "timer")
                {
                    // The timer is parsed as a decimal number and divided by 5 with integer
                    // division, so 12 gives 2 and 4 gives 0.
                    tempReg.Timer = (Convert.ToInt32(x.Value))/5;
                }
            }




            return tempReg;
        }



    }
}
