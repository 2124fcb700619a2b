/*
 * Builds command frames for dual-zone controllers, sends them over a channel (a USB adapter or a
 * serial COM port) and reads the replies. Each command method follows the same path: open the
 * serial port if it is closed, send the unlock frame when the command needs it, and pick a local
 * or remote opcode by checking whether the target zone belongs to the directly connected
 * controller. It then fills a header of opcode, sub code and payload byte count, adds any payload,
 * and sends with WriteChRp on USB or SendGetChRpMessage on serial. Replies are read from the
 * shared static ChRp.RxMsg, so each result must be used before the next send. System-map queries
 * fill MainWindow.systemMap and then request further map pages into MainWindow.completeSysMap, and
 * small helpers decode integers, format run times and move objects between the online and offline
 * sets.
 */
using System;
using System.Collections.Generic;
using System.Windows.Controls;

namespace PritaFen.Classes
{
    public partial class DualZoneController
    {
        /// <summary>
        /// Reads one zone's logic blocks into logicBlockObj. The returned value is only the
        /// transport result, so it can be true even when nothing was copied because the reply
        /// failed the status or length check below.
        /// </summary>
        public bool ReadLogicBlocksFromZone(ChRp channel, int selectedZone, ref EZPLus_Logic_Block_Object logicBlockObj, int connectedDZCID) 
        {
            // Stays false when the port cannot be opened or the unlock is refused, so the caller
            // gets false and no read frame is sent.
            bool rdVal = false;
            try
            {
                // Scratch frame: byte 0 is the opcode, byte 1 the sub code, byte 2 the payload
                // byte count, and the payload starts at byte 3. Only as many bytes as the length
                // argument are sent.
                byte[] txBytearray = new byte[257];
                // Only the serial path opens the port. The USB adapter path never checks
                // channel.isOpen.
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }

                // Sleep(0) gives up the rest of the time slice to any other ready thread and adds
                // no fixed delay.
                System.Threading.Thread.Sleep(0);
                // Continues on USB in every case, and on serial only if the port is now open.
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    // The command is sent only after the unlock is accepted. A refused unlock
                    // skips the command and leaves rdVal false.
                    if (SendOpUnlock(channel))
                    {
                        // With at least one controller in the map, the target is remote when it is
                        // below 128 and not the connected controller's zone A address
                        // (connectedDZCID), or above 128 and not its zone B address
                        // (connectedDZCID + 128). Example with connectedDZCID 3: zone 5 is remote,
                        // zone 131 is local, and exactly 128 matches neither test, so it is
                        // treated as local.
                        if ((MainWindow.systemMap.CountOfDZCDevices != 0) &&
                            ((selectedZone != connectedDZCID && selectedZone < 128) ||
                                    (selectedZone != (connectedDZCID + 128) && selectedZone > 128)))
                        {
                            // The remote form sends the real zone address as the payload byte.
                            txBytearray[0] = 0x40;    // op code
                        }
                        else
                        {
                            // The local form addresses the connected controller, so the payload
                            // only picks its zone B (128) or zone A (1). For example, 131 becomes
                            // 128 and 3 becomes 1. Each remote opcode in this file is the local
                            // one plus 0x20.
                            txBytearray[0] = 0x20;    // op code
                            if (selectedZone >= 128)
                                selectedZone = 128;
                            else
                                selectedZone = 1;
                        }
                        txBytearray[1] = 0x02;       // sub code
                        txBytearray[2] = 1;         // byte count
                        // The cast keeps only the low 8 bits of the address.
                        txBytearray[3] = (byte)selectedZone;
                        // Four bytes are sent either way: the three header bytes plus one payload
                        // byte.
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            rdVal = channel.WriteChRp(ref txBytearray, 4);
                        }
                        else
                        {
                            rdVal = channel.SendGetChRpMessage(ref txBytearray, 4);
                        }
                        // The reply is copied only when byte 1 is zero and byte 2, the payload
                        // count, is 55. Otherwise logicBlockObj is left as it was.
                        if (rdVal == true && ChRp.RxMsg[1] == 0 && ChRp.RxMsg[2] == 55)
                        {
                            Copy_Response_To_Logic_Block_Object(ref ChRp.RxMsg, ref logicBlockObj);
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                // The exception is logged and not rethrown. rdVal keeps the value it had when the
                // throw happened, which is false if the throw came before the send.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadLogicBlocksFromZone - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }
            return (rdVal);
        }

        /// <summary>
        /// Writes logicBlockObj to a zone. Write_Logic_Block_Object_To_Module fills the whole frame
        /// and receives the zone and the connected controller id, so the local or remote choice is
        /// made there, not here.
        /// </summary>
        public bool WriteLogicBlocksToZone(ChRp channel, int selectedZone, ref EZPLus_Logic_Block_Object logicBlockObj, int connectedDZCID) 
        {
            bool rdVal = false;
            try
            {
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                        {
                            // The zone is cut to its low byte before the frame is built.
                            Write_Logic_Block_Object_To_Module(ref txBytearray, (byte)selectedZone, ref logicBlockObj, connectedDZCID);
                            if (ZoneController.SendReceive.AdapterIsUSB)
                            {
                                // Frame length is the payload count plus the three header bytes; a
                                // payload count of 55 gives 58 bytes. The USB overload takes the
                                // length as a byte.
                                rdVal = channel.WriteChRp(ref txBytearray, (byte)(txBytearray[2] + 3));
                            }
                            else
                            {
                                rdVal = channel.SendGetChRpMessage(ref txBytearray, txBytearray[2] + 3);
                            }
                        }
                }

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteLogicBlocksToZone - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }

            // Returns only whether the exchange succeeded; the reply content is not checked.
            return (rdVal);
        }

        /// <summary>
        /// Asks the target to clone its logic block upstream. It uses the same routing as the read,
        /// with opcode 0x42 for remote and 0x22 for local.
        /// </summary>
        public bool CloneLogicBlockUpstream(ChRp channel, int selectedZone, int connectedDZCID) 
        {
            bool rdVal = false;
            try
            {
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        if ((MainWindow.systemMap.CountOfDZCDevices != 0) &&
                            ((selectedZone != connectedDZCID && selectedZone < 128) || 
                                    (selectedZone != (connectedDZCID + 128) && selectedZone > 128)))
                        {
                            // Remote form; the zone address is sent as the payload byte.
                            txBytearray[0] = 0x42;    // op code
                        }
                        else
                        {
                            // Local form, reduced to zone A (1) or zone B (128) of the connected
                            // controller.
                            txBytearray[0] = 0x22;    // op code
                            if (selectedZone >= 128)
                                selectedZone = 128;
                            else
                                selectedZone = 1;
                        }
                        // Sub code 0x04 is what separates this command from the downstream clone,
                        // which uses the same opcode pair with 0x05.
                        txBytearray[1] = 0x04;       // sub code
                        txBytearray[2] = 1;         // byte count
                        txBytearray[3] = (byte)selectedZone;
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            rdVal = channel.WriteChRp(ref txBytearray, 4);
                        }
                        else
                        {
                            // The result only reports whether the send and receive succeeded.
                            rdVal = channel.SendGetChRpMessage(ref txBytearray, 4);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneLogicBlockUpstream - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }

            return (rdVal);
        }

        /// <summary>
        /// Same as CloneLogicBlockUpstream, including routing and frame size; only the sub code
        /// differs.
        /// </summary>
        public bool CloneLogicBlockDownstream(ChRp channel, int selectedZone, int connectedDZCID) 
        {
            bool rdVal = false;
            try
            {
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        if ((MainWindow.systemMap.CountOfDZCDevices != 0) &&
                            ((selectedZone != connectedDZCID && selectedZone < 128) ||
                                (selectedZone != (connectedDZCID + 128) && selectedZone > 128)))
                        {
                            // Remote form with the zone address as payload.
                            txBytearray[0] = 0x42;    // op code
                        }
                        else
                        {
                            // Local form, reduced to 1 or 128.
                            txBytearray[0] = 0x22;    // op code
                            if (selectedZone >= 128)
                                selectedZone = 128;
                            else
                                selectedZone = 1;
                        }
                        // Sub code 0x05 marks the downstream direction.
                        txBytearray[1] = 0x05;       // sub code
                        txBytearray[2] = 1;         // byte count
                        txBytearray[3] = (byte)selectedZone;
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            rdVal = channel.WriteChRp(ref txBytearray, 4);
                        }
                        else
                        {
                            rdVal = channel.SendGetChRpMessage(ref txBytearray, 4);
                        }

                    }

                }

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneLogicBlockDownstream - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }

            return (rdVal);
        }

        /// <summary>
        /// Requests the status of a zone and stores the raw reply, or a one-byte failure marker, in
        /// MainWindow.deviceStatus.
        /// </summary>
        public bool QueryDeviceStatus(ChRp channel, int selectedZone, int connectedDZCID)
        {
            bool rdVal = false;
            try
            {
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    // Short-circuit: when not connected to a remote controller, no unlock is sent.
                    // When connected remotely, the unlock must be accepted first.
                    if (!MainWindow.isConnectedToRemoteDZC || SendOpUnlock(channel)) 
                    {

                        // Same remote test as the other commands, using selectedZone against
                        // connectedDZCID and connectedDZCID + 128.
                        if ((MainWindow.systemMap.CountOfDZCDevices != 0) &&
                            ((selectedZone != connectedDZCID && selectedZone < 128) ||
                                        (selectedZone != (connectedDZCID + 128) && selectedZone > 128)))
                        {
                            // The remote form puts the target zone in the sub code byte and sends
                            // no payload.
                            txBytearray[0] = 0x31;    // op code
                            txBytearray[1] = (byte)selectedZone;         // sub code
                        }
                        else
                        {
                            // The local form needs no zone selector, so the sub code is zero.
                            txBytearray[0] = 0x11;    // op code
                            txBytearray[1] = 0;
                        }
                        // No payload, so three bytes are sent.
                        txBytearray[2] = 0;         // byte count
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            rdVal = channel.WriteChRp(ref txBytearray, 3);
                        }
                        else
                        {
                            rdVal = channel.SendGetChRpMessage(ref txBytearray, 3);
                        }
                        if (rdVal == true)
                        {
                            // After the resize, the assignment makes deviceStatus refer to the
                            // RxMsg array object itself, not a copy, so the resized array is
                            // replaced.
                            Array.Resize(ref MainWindow.deviceStatus, ChRp.RxMsg.Length);
                            MainWindow.deviceStatus = ChRp.RxMsg;
                        }
                        else
                        {
                            // Failure marker: a one-element array holding 0xFF, which readers can
                            // tell apart from a full status reply by its length.
                            Array.Resize(ref MainWindow.deviceStatus, 1);
                            MainWindow.deviceStatus[0] = 0xFF;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryDeviceStatus - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }
            return (rdVal);
        }

        /// <summary>
        /// Returns the raw performance reply. It returns an empty array when the port is closed,
        /// the unlock or send fails, or an exception is thrown, so callers must check Length before
        /// indexing.
        /// </summary>
        public byte[] QueryPerformanceData(ChRp channel, int zoneAddress, int sequentialID)
        {
            try
            {
                bool rdVal = false;
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        // Same routing test as the other commands, with zoneAddress in place of
                        // selectedZone and sequentialID in place of the connected controller id.
                        if ((MainWindow.systemMap.CountOfDZCDevices != 0) &&
                            ((zoneAddress != sequentialID && zoneAddress < 128) || 
                                (zoneAddress != (sequentialID + 128) && zoneAddress > 128)))
                        {
                            // Remote form: opcode 0x34 with the zone in the sub code byte.
                            txBytearray[0] = 0x34;    // op code
                            txBytearray[1] = (byte)zoneAddress;         // sub code
                        }
                        else
                        {
                            // Local form: opcode 0x14 with sub code 0.
                            txBytearray[0] = 0x14;    // op code
                            txBytearray[1] = 0;
                        }
                        txBytearray[2] = 0;         // byte count
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            rdVal = channel.WriteChRp(ref txBytearray, 3);
                        }
                        else
                        {
                            rdVal = channel.SendGetChRpMessage(ref txBytearray, 3);
                        }
                        if (rdVal == true)
                        {
                            // Returns the shared ChRp.RxMsg array itself, not a copy.
                            return ChRp.RxMsg;
                        }
                    }
                }
                // Reached when the port is not open or the unlock or send did not succeed.
                return new byte[0];
            }
            catch (Exception ex)
            {
                // Logged and answered with an empty array, so callers see a failure the same way
                // as a refused send.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryPerformanceRecord - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
                return new byte[0];
            }
         }

        /// <summary>
        /// Clears a zone's performance data. Unlike the query methods, it sends no unlock frame.
        /// The remote form is 0x42 with sub code 0x09 and one payload byte; the local form is 0x22
        /// 0x09 with no payload.
        /// </summary>
        public bool ClearPerformanceData(ChRp channel, int zoneAddress, int sequentialID)
        {
            bool rdVal = false;
            try
            {
                byte[] txBytearray = new byte[257];
                int len = 0;
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    // With no controllers in the map, the local form is always used.
                    if (MainWindow.systemMap.CountOfDZCDevices != 0)
                    {
                        // && binds tighter than ||, so this groups the same way as the bracketed
                        // test in the query methods. Example with sequentialID 2: zone 130 matches
                        // neither side and is local, while zone 5 is remote.
                        if (zoneAddress != sequentialID && zoneAddress < 128 ||
                                zoneAddress != (sequentialID + 128) && zoneAddress > 128)
                        {
                            txBytearray[0] = 0x42;    // op code
                            txBytearray[1] = 0x09;         // sub code
                            txBytearray[2] = 1;         // byte count
                            // The payload byte is sequentialID, not zoneAddress.
                            txBytearray[3] = (byte)sequentialID;
                            // len is the three header bytes plus one payload byte.
                            len = 4;
                        }
                        else
                        {
                            txBytearray[0] = 0x22;    // op code
                            txBytearray[1] = 0x09;
                            txBytearray[2] = 0; // byte count
                            // No payload, so only the header is sent.
                            len = 3;
                        }
                    }
                    else 
                    {
                        txBytearray[0] = 0x22;    // op code
                        txBytearray[1] = 0x09;
                        txBytearray[2] = 0; // byte count
                        len = 3;
                    }
                    if (ZoneController.SendReceive.AdapterIsUSB)
                    {
                        // The USB overload takes the length as a byte; len is only ever 3 or 4
                        // here.
                        rdVal = channel.WriteChRp(ref txBytearray, (byte)len);
                    }
                    else
                    {
                        rdVal = channel.SendGetChRpMessage(ref txBytearray, len);
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetPerformanceData - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }
            return (rdVal);
        }

        /// <summary>
        /// Returns the raw diagnostic reply, or an empty array on any failure. It follows the same
        /// path as QueryPerformanceData with opcodes 0x35 (remote) and 0x15 (local).
        /// </summary>
        public byte[] ReadDiagnsoticInformation(ChRp channel, int zoneAddress, int sequentialID)
        {
            try
            {
                bool rdVal = false;
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        if ((MainWindow.systemMap.CountOfDZCDevices != 0) &&
                            ((zoneAddress != sequentialID && zoneAddress < 128) ||
                                (zoneAddress != (sequentialID + 128) && zoneAddress > 128)))
                        {
                            // Remote form with the zone in the sub code byte.
                            txBytearray[0] = 0x35;    // op code
                            txBytearray[1] = (byte)zoneAddress;         // sub code
                        }
                        else
                        {
                            txBytearray[0] = 0x15;    // op code
                            txBytearray[1] = 0;
                        }
                        txBytearray[2] = 0;         // byte count
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            rdVal = channel.WriteChRp(ref txBytearray, 3);
                        }
                        else
                        {
                            rdVal = channel.SendGetChRpMessage(ref txBytearray, 3);
                        }
                        if (rdVal == true)
                        {
                            // Returns the shared reply array, not a copy.
                            return ChRp.RxMsg;
                        }
                    }
                }
                // Empty result when the port is closed or the unlock or send failed.
                return new byte[0];
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadDiagnsoticRecord - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
                return new byte[0];
            }
        }

        /// <summary>
        /// Clears diagnostic data, using the same frame rules as ClearPerformanceData but with sub
        /// code 0x0A. No unlock is sent.
        /// </summary>
        public bool ClearDiagnosticInformation(ChRp channel, int zoneAddress, int sequentialID)
        {
            bool rdVal = false;
            try
            {
                byte[] txBytearray = new byte[257];
                int len = 0;
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    // No controllers in the map means the local three-byte form is always used.
                    if (MainWindow.systemMap.CountOfDZCDevices != 0)
                    {
                        if (zoneAddress != sequentialID && zoneAddress < 128 ||
                            zoneAddress != (sequentialID + 128) && zoneAddress > 128)
                        {
                            txBytearray[0] = 0x42;    // op code
                            txBytearray[1] = 0x0A;         // sub code
                            txBytearray[2] = 1;         // byte count
                            // As in the other clear commands, the payload is sequentialID.
                            txBytearray[3] = (byte)sequentialID;
                            len = 4;
                        }
                        else
                        {
                            txBytearray[0] = 0x22;    // op code
                            txBytearray[1] = 0x0A;
                            txBytearray[2] = 0; // byte count
                            len = 3;
                        }
                    }
                    else { 
                        txBytearray[0] = 0x22;    // op code
                        txBytearray[1] = 0x0A;
                        txBytearray[2] = 0; // byte count
                        len = 3;
                    }
                    if (ZoneController.SendReceive.AdapterIsUSB)
                    {
                        rdVal = channel.WriteChRp(ref txBytearray, (byte)len);
                    }
                    else
                    {
                        rdVal = channel.SendGetChRpMessage(ref txBytearray, len);
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetDiagnostics - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }
            return (rdVal);
        }

        /// <summary>
        /// Returns the raw historical reply, or an empty array on any failure, using opcodes 0x36
        /// (remote) and 0x16 (local). The extra Sleep(0) calls only yield the thread and change no
        /// state.
        /// </summary>
        public byte[] QueryHistoricalData(ChRp channel, int zoneAddress, int sequentialID)
        {
            try
            {
                bool rdVal = false;
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    System.Threading.Thread.Sleep(0);
                    if (SendOpUnlock(channel))
                    {
                        if ((MainWindow.systemMap.CountOfDZCDevices != 0) &&
                            ((zoneAddress != sequentialID && zoneAddress < 128) || 
                                    (zoneAddress != (sequentialID + 128) && zoneAddress > 128)))
                        {
                            // Remote form with the zone in the sub code byte.
                            txBytearray[0] = 0x36;    // op code
                            txBytearray[1] = (byte)zoneAddress;         // sub code
                        }
                        else
                        {
                            txBytearray[0] = 0x16;    // op code
                            txBytearray[1] = 0;
                        }
                        txBytearray[2] = 0;         // byte count
                        System.Threading.Thread.Sleep(0);
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            rdVal = channel.WriteChRp(ref txBytearray, 3);
                        }
                        else
                        {
                            rdVal = channel.SendGetChRpMessage(ref txBytearray, 3);
                        }
                        System.Threading.Thread.Sleep(0);
                        if (rdVal == true)
                        {
                            // Returns the shared reply array, not a copy.
                            return ChRp.RxMsg;
                        }
                    }
                }
                return new byte[0];
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryHistoricalRecord - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
                return new byte[0];
            }
        }

        /// <summary>
        /// Clears historical data with sub code 0x0B, using the same remote and local frame rules
        /// as the other clear commands. No unlock is sent.
        /// </summary>
        public bool ClearHistoricalData(ChRp channel, int zoneAddress, int sequentialID)
        {
            bool rdVal = false;
            try
            {
                byte[] txBytearray = new byte[257];
                int len = 0;
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (MainWindow.systemMap.CountOfDZCDevices != 0)
                    {
                        if (zoneAddress != sequentialID && zoneAddress < 128 || 
                            zoneAddress != (sequentialID + 128) && zoneAddress > 128)
                        {
                            txBytearray[0] = 0x42;    // op code
                            txBytearray[1] = 0x0B;         // sub code
                            txBytearray[2] = 1;         // byte count
                            // The payload is sequentialID, and len counts it as a fourth byte.
                            txBytearray[3] = (byte)sequentialID;
                            len = 4;
                        }
                        else
                        {
                            txBytearray[0] = 0x22;    // op code
                            txBytearray[1] = 0x0B;
                            txBytearray[2] = 0; // byte count
                            len = 3;
                        }
                    }
                    else 
                    {
                        txBytearray[0] = 0x22;    // op code
                        txBytearray[1] = 0x0B;
                        txBytearray[2] = 0; // byte count
                        len = 3;
                    }
                    if (ZoneController.SendReceive.AdapterIsUSB)
                    {
                        rdVal = channel.WriteChRp(ref txBytearray, (byte)len);
                    }
                    else
                    {
                        rdVal = channel.SendGetChRpMessage(ref txBytearray, len);
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetHistorical - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }
            return (rdVal);
        }

        /// <summary>
        /// Returns the raw reset-data reply, or an empty array on any failure, using opcodes 0x37
        /// (remote) and 0x17 (local).
        /// </summary>
        public byte[] QueryResetData(ChRp channel, int zoneAddress, int sequentialID)
        {
            try
            {
                bool rdVal = false;
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                    if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        if ((MainWindow.systemMap.CountOfDZCDevices != 0) &&
                            ((zoneAddress != sequentialID && zoneAddress < 128) || 
                                (zoneAddress != (sequentialID + 128) && zoneAddress > 128)))
                        {
                            // Remote form with the zone in the sub code byte.
                            txBytearray[0] = 0x37;    // op code
                            txBytearray[1] = (byte)zoneAddress;         // sub code
                        }
                        else
                        {
                            txBytearray[0] = 0x17;    // op code
                            txBytearray[1] = 0;
                        }
                        txBytearray[2] = 0;         // byte count
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            rdVal = channel.WriteChRp(ref txBytearray, 3);
                        }
                        else
                        {
                            rdVal = channel.SendGetChRpMessage(ref txBytearray, 3);
                        }
                        if (rdVal == true)
                        {
                            // Returns the shared reply array, not a copy.
                            return ChRp.RxMsg;
                        }
                    }
                }
                return new byte[0];
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryPerformanceRecord - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
                return new byte[0];
            }
        }

        /// <summary>
        /// Clears reset data with sub code 0x0C, using the same frame rules as the other clear
        /// commands. No unlock is sent.
        /// </summary>
        public bool ClearResetData(ChRp channel, int zoneAddress, int sequentialID)
        {
            bool rdVal = false;

            try
            {
                byte[] txBytearray = new byte[257];
                int len = 0;
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (MainWindow.systemMap.CountOfDZCDevices != 0)
                    {
                        if (zoneAddress != sequentialID && zoneAddress < 128 || 
                            zoneAddress != (sequentialID + 128) && zoneAddress > 128)
                        {
                            txBytearray[0] = 0x42;    // op code
                            txBytearray[1] = 0x0C;         // sub code
                            txBytearray[2] = 1;         // byte count
                            // The payload is sequentialID, making a four-byte frame.
                            txBytearray[3] = (byte)sequentialID;
                            len = 4;
                        }
                        else
                        {
                            txBytearray[0] = 0x22;    // op code
                            txBytearray[1] = 0x0C;
                            txBytearray[2] = 0; // byte count
                            len = 3;
                        }
                    }
                    else 
                    {
                        txBytearray[0] = 0x22;    // op code
                        txBytearray[1] = 0x0C;
                        txBytearray[2] = 0; // byte count
                        len = 3;
                    }
                    if (ZoneController.SendReceive.AdapterIsUSB)
                    {
                        rdVal = channel.WriteChRp(ref txBytearray, (byte)len);
                    }
                    else
                    {
                        rdVal = channel.SendGetChRpMessage(ref txBytearray, len);
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetHistorical - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }
            return (rdVal);
        }

        /// <summary>
        /// With Parm 0, requests the summary map, which CopyToSystemMapObject parses. That parser
        /// then calls this method again with Parm 1, 2, and so on, and each reply is appended to
        /// completeSysMap by CreateCompleteMap.
        /// </summary>
        public bool QuerySystemMap(ChRp channel, byte Parm = 0)
        {
            bool rdVal = false;
            try
            {
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if (SendOpUnlock(channel))
                    {
                        // The opcode is the class constant MID_QUERY_SYSTEM_MAP, and the sub code
                        // carries Parm (0 for the summary, otherwise the page number).
                        txBytearray[0] = MID_QUERY_SYSTEM_MAP;
                        txBytearray[1] = Parm;
                        txBytearray[2] = 0;
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            rdVal = channel.WriteChRp(ref txBytearray, 3);
                        }
                        else
                        {
                            rdVal = channel.SendGetChRpMessage(ref txBytearray, 3);
                        }
                        if (rdVal == true)
                        {
                            // A reply is parsed only after a successful exchange. On failure,
                            // systemMap and completeSysMap keep their old contents.
                            if (Parm == 0)
                                CopyToSystemMapObject();
                            else
                                CreateCompleteMap();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QuerySystemMap - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }

            return (rdVal);
        }
        /// <summary>
        /// Decodes one page of the complete map from RxMsg. Header bytes 3 and 4 give the first and
        /// last controller numbers, and 9-byte records follow, each split into zone A and zone B
        /// details.
        /// </summary>
        private void CreateCompleteMap()
        {
            // Records start at byte 8. Header bytes 5 to 7 are read into locals but not stored
            // anywhere.
            int idx = 8;

            byte startID = ChRp.RxMsg[3];
            byte lastID = ChRp.RxMsg[4];
            byte countOnline = ChRp.RxMsg[5];
            byte numOnlineEnabled1Zone = ChRp.RxMsg[6];
            byte numOnlineEnabled2Zone = ChRp.RxMsg[7];

            // The range is inclusive. Example: startID 25 and lastID 40 give 16 records in bytes 8
            // through 151.
            int count = lastID - startID + 1;

            // The loop trusts the header count rather than RxMsg.Length. A short reply throws
            // IndexOutOfRangeException, which is caught and logged by the calling QuerySystemMap.
            for ( int loop = 1; loop <= count; loop++, idx += 9)
            {
                CompleteSystemMapInfo temp = new CompleteSystemMapInfo();
                CompleteSystemMapACEInfo tempA = new CompleteSystemMapACEInfo();
                CompleteSystemMapACEInfo tempB = new CompleteSystemMapACEInfo();

                // The record's first byte is the controller number, which is also its zone A
                // address.
                temp.DZCNumber = ChRp.RxMsg[idx];
                // Byte idx+8 holds configuration bits: bits 0-1 go to CFG and bit 2 to B1100.
                temp.CFG = (ChRp.RxMsg[idx + 8] & 0x03);
                temp.B1100 = (ChRp.RxMsg[idx + 8] & 0x04) >> 2;

                tempA.ACENumber = ChRp.RxMsg[idx + 1];
                tempA.ACEAddress = ChRp.RxMsg[idx];
                // Zone A fields sit in the low bits of bytes idx+3 to idx+5, and zone B fields in
                // the matching high bits. Example: idx+5 = 0xB6 gives zone A LOC 2, FLO 1, SWP 0,
                // and zone B LOC 3, FLO 0, SWP 1.
                tempA.ENB = (ChRp.RxMsg[idx + 3] & 0x03);
                tempA.CTL = (ChRp.RxMsg[idx + 4] & 0x03);
                tempA.ACT = (ChRp.RxMsg[idx + 4] & 0x0C) >> 2;
                tempA.LOC = (ChRp.RxMsg[idx + 5] & 0x03);
                tempA.FLO = (ChRp.RxMsg[idx + 5] & 0x04) >> 2;
                tempA.SWP = (ChRp.RxMsg[idx + 5] & 0x08) >> 3;
                // Byte idx+6 holds zone A's two 4-bit values (low nibble PSS1, high nibble PSS2);
                // byte idx+7 holds zone B's.
                tempA.PSS1 = (ChRp.RxMsg[idx + 6] & 0x0F);
                tempA.PSS2 = (ChRp.RxMsg[idx + 6] & 0xF0) >> 4;
                temp.DZCZoneAInfo = tempA;

                tempB.ACENumber = ChRp.RxMsg[idx + 2];
                // The zone B address is the controller number plus 128, matching the B addresses
                // used by the routing tests.
                tempB.ACEAddress = ChRp.RxMsg[idx] + 128;
                tempB.ENB = (ChRp.RxMsg[idx + 3] & 0x30) >> 4;
                tempB.CTL = (ChRp.RxMsg[idx + 4] & 0x30) >> 4;
                tempB.ACT = (ChRp.RxMsg[idx + 4] & 0xC0) >> 6;
                tempB.LOC = (ChRp.RxMsg[idx + 5] & 0x30) >> 4;
                tempB.FLO = (ChRp.RxMsg[idx + 5] & 0x40) >> 6;
                tempB.SWP = (ChRp.RxMsg[idx + 5] & 0x80) >> 7;
                tempB.PSS1 = (ChRp.RxMsg[idx + 7] & 0x0F);
                tempB.PSS2 = (ChRp.RxMsg[idx + 7] & 0xF0) >> 4;
                temp.DZCZoneBInfo = tempB;

                // Appended only. The list is cleared in CopyToSystemMapObject, so page queries
                // made without a summary query add to any existing entries.
                MainWindow.completeSysMap.Add(temp);
            }
        }

        /// <summary>
        /// Parses the summary map from RxMsg into MainWindow.systemMap, updates the global min and
        /// max zone ids, then requests every detail page to rebuild completeSysMap.
        /// </summary>
        private void CopyToSystemMapObject()
        {
            // Byte 3 is the controller count, which also decides below whether zone pairs are
            // parsed and how many pages are requested.
            MainWindow.systemMap.CountOfDZCDevices = ChRp.RxMsg[3];
            MainWindow.systemMap.NumberOfZonesEnabled = ChRp.RxMsg[4];
            // The same reply byte is stored as both the connected controller id and the connected
            // zone address.
            MainWindow.systemMap.ConnectedDZCId = ChRp.RxMsg[5];
            MainWindow.systemMap.ConnectedZoneAddress = ChRp.RxMsg[5];

            // A fresh list on each call, so zone information from an earlier query is discarded.
            MainWindow.systemMap.DzcZonesInformation = new List<DZCZonesInformation>();

            if (ChRp.RxMsg[3] != 0)
            {
                // sid numbers controllers 1, 2, 3... in reply order. A zone id of 255 means no
                // valid zone.
                int sid = 1;
                int invalidID = 255;

                //  Copy data for display of detailed information
                for ( int b8Loop = 6; b8Loop < ChRp.RxMsg.Length - 2; b8Loop +=2)
                {
                    // Each loop step reads a pair of bytes from byte 6 up to but not including the
                    // last two bytes. A 12-byte reply gives pairs at 6-7 and 8-9, which is two
                    // controllers.
                    DZCZonesInformation temp = new DZCZonesInformation();
                    temp.DzcId = sid;
                    temp.ZoneAId = ChRp.RxMsg[b8Loop];
                    temp.ZoneBId = ChRp.RxMsg[b8Loop + 1];
                    // Addresses come from position only: controller n has zone A address n and
                    // zone B address n + 128.
                    temp.ZoneAAddress = sid;
                    temp.ZoneBAddress = sid + 128;
                    MainWindow.systemMap.DzcZonesInformation.Add(temp);
                    // minZoneID becomes 1 once any pair holds a valid id. maxZoneID only rises,
                    // taking zone B's id when valid and otherwise zone A's: with a current max of
                    // 2, the pair (4,255) raises it to 4 and the pair (4,5) raises it to 5.
                    // Neither value is reset here, so values from earlier maps remain.
                    if ((temp.ZoneAId != invalidID) || (temp.ZoneBId != invalidID))
                        MainWindow.minZoneID = 1;
                    //  Find the maximum id
                    if (temp.ZoneBId != invalidID && temp.ZoneBId > MainWindow.maxZoneID)
                        MainWindow.maxZoneID = temp.ZoneBId;
                    else if ((temp.ZoneBId == invalidID) && (temp.ZoneAId != invalidID) && (temp.ZoneAId > MainWindow.maxZoneID))
                        MainWindow.maxZoneID = temp.ZoneAId;
                    // sid advances for every pair, even one with both ids 255, so addresses stay
                    // tied to position in the reply.
                    sid++;
               }
            }
            //  Get the complete map
            int startID = 1;
            // Each page covers 24 controllers. A count of 50 goes 50, 26, 2, then -22, so pages 1,
            // 2 and 3 are requested.
            int lastID = MainWindow.systemMap.CountOfDZCDevices;
            // Cleared before paging, so completeSysMap holds only the pages fetched by this query.
            MainWindow.completeSysMap.Clear();
            // Pages are requested only when there are controllers and
            // ZoneController.ControllerConnected is set.
            if (lastID > 0 && ZoneController.ControllerConnected)
            {
                    do
                    {
                       // Calls back into QuerySystemMap with a nonzero Parm, which sends its own
                       // unlock and appends through CreateCompleteMap. The return value is
                       // ignored, so a failed page just leaves fewer entries.
                       MainWindow.dualZoneController.QuerySystemMap(MainWindow.channel, (byte)startID);
                        lastID -= 24;
                        startID++;
                    } while (lastID > 0);
            }
        }
        /// <summary>
        /// Sends a BIST request with opcode 0x33 (remote) or 0x13 (local) and no unlock. The result
        /// is discarded and nothing is returned, so the only trace is the reply left in ChRp.RxMsg.
        /// </summary>
        private void QueryBIST(ChRp channel, int zoneAddress, int sequentialID)
        {
            try
            {
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                System.Threading.Thread.Sleep(0);
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    if ((MainWindow.systemMap.CountOfDZCDevices != 0) &&
                            ((zoneAddress != sequentialID && zoneAddress < 128) ||
                                    (zoneAddress != (sequentialID + 128) && zoneAddress > 128)))
                    {
                        txBytearray[0] = 0x33;    // op code
                        // In the remote form the sub code byte carries sequentialID.
                        txBytearray[1] = (byte)sequentialID;     // sub code
                    }
                    else
                    {
                        txBytearray[0] = 0x13;    // op code
                        txBytearray[1] = 0;
                    }
                    txBytearray[2] = 0;     // byte count
                    if (ZoneController.SendReceive.AdapterIsUSB)
                    {
                        channel.WriteChRp(ref txBytearray, 3);

                    }
                    else
                    {
                        channel.SendGetChRpMessage(ref txBytearray, 3);
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryBIST - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        public bool ResetToFactoryDefaults(ChRp channel, int selectedZone, int connectedDZCID) 
        {
            bool rdVal = false;
            try
            {
                byte[] txBytearray = new byte[257];
                if (!channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB)
                {
                    channel.OpenComPort(MainWindow.comPortName);
                }
                if ((channel.isOpen && !ZoneController.SendReceive.AdapterIsUSB) || ZoneController.SendReceive.AdapterIsUSB)
                {
                    // Proceeds only when not connected to a remote controller and the unlock is
                    // accepted. Otherwise no frame is sent, rdVal stays false and deviceStatus is
                    // left unchanged.
                    if (!MainWindow.isConnectedToRemoteDZC && SendOpUnlock(channel))
                    {
                        // Fixed local frame 0x22 with sub code 0x01 and no payload, so it always
                        // targets the connected controller.
                        txBytearray[0] = 0x22;    // op code
                        txBytearray[1] = 0x01;    // sub code
                        txBytearray[2] = 0;         // byte count
                        if (ZoneController.SendReceive.AdapterIsUSB)
                        {
                            rdVal = channel.WriteChRp(ref txBytearray, 3);
                        }
                        else
                        {
                            rdVal = channel.SendGetChRpMessage(ref txBytearray, 3);
                        }
                        if (rdVal == true)
                        {
                            // Same handling as QueryDeviceStatus: deviceStatus ends up referring
                            // to the reply array.
                            Array.Resize(ref MainWindow.deviceStatus, ChRp.RxMsg.Length);
                            MainWindow.deviceStatus = ChRp.RxMsg;
                        }
                        else
                        {
                            // One-byte 0xFF failure marker, matching QueryDeviceStatus.
                            Array.Resize(ref MainWindow.deviceStatus, 1);
                            MainWindow.deviceStatus[0] = 0xFF;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryDeviceStatus - DualZoneController", " ", ex.Message, System.DateTime.Now.ToString());
            }
            return (rdVal);
        }

        /// <summary>
        /// Sends the unlock frame with a fixed four-byte payload, seven bytes in total. It neither
        /// opens the port nor catches exceptions, so failures surface in the calling method.
        /// </summary>
        public bool SendOpUnlock(ChRp channel)
        {
            bool rdVal = false;
            byte[] txBytearray = new byte[257];

            txBytearray[0] = 0x1A;        // op code
            txBytearray[1] = 0x17;   // sub code
            txBytearray[2] = 4;                 // byte count 
            txBytearray[3] = 0x45;              // data payload
            txBytearray[4] = 0x32;
            txBytearray[5] = 0x68;
            txBytearray[6] = 0x75;

            if (!ZoneController.SendReceive.AdapterIsUSB)
            {
                rdVal = channel.SendGetChRpMessage(ref txBytearray, 7);
            }
            else
            {
                rdVal = channel.WriteChRp(ref txBytearray, 7);
            }

            // Succeeds only when the exchange succeeded and reply byte 1 is zero. The same status
            // check is used by ReadLogicBlocksFromZone.
            if (rdVal == true && ChRp.RxMsg[1] == 0)
                return (rdVal);
            return (false);
        }

        /// <summary>
        /// Sends unlock and then the local frame 0x22 with sub code 0x08. It neither opens the port
        /// nor catches exceptions, so the channel must already be usable and any exception reaches
        /// the caller.
        /// </summary>
        public bool ResetZPAMaps(ChRp channel)
        {
            // ResetZPAMaps
            bool rdVal = false;
            byte[] txBytearray = new byte[257];

            if (SendOpUnlock(channel))
            {
                txBytearray[0] = 0x22;
                txBytearray[1] = 0x08;
                txBytearray[2] = 0;
                if (!ZoneController.SendReceive.AdapterIsUSB)
                {
                    rdVal = channel.SendGetChRpMessage(ref txBytearray, 3);
                }
                else
                {
                    rdVal = channel.WriteChRp(ref txBytearray, 3);
                }
            }
            return (rdVal);
        }

        /// <summary>
        /// Forwards unchanged to CloneParametersZoneUpstream and returns its result.
        /// </summary>
        public bool CloneUpstream(ChRp channel, int selectedZone)
        {
            return( CloneParametersZoneUpstream(channel, selectedZone)  );
        }

        /// <summary>
        /// Forwards unchanged to CloneBLDCProfileUpstream and returns its result.
        /// </summary>
        public bool CloneProfileUpstream(ChRp channel, int selectedZone)
        {
            return (CloneBLDCProfileUpstream(channel, selectedZone));
        }

        /// <summary>
        /// Forwards unchanged to CloneParametersZoneDownstream and returns its result.
        /// </summary>
        public bool CloneDownstream(ChRp channel, int selectedZone)
        {
            return( CloneParametersZoneDownstream(channel, selectedZone));
        }

        /// <summary>
        /// Forwards unchanged to CloneBLDCProfileDownstream and returns its result.
        /// </summary>
        public bool CloneProfileDownstream(ChRp channel, int selectedZone)
        {
            return(CloneBLDCProfileDownstream(channel, selectedZone));
        }

        /// <summary>
        /// All three comparisons run because each result is stored before the test, so none is
        /// skipped by short-circuiting. The method returns true if any of them reports a
        /// difference.
        /// </summary>
        public bool Compare_Offline_Object_With_Controller()
        {
            bool valueChanged = false;
            bool diff1Changed = CompareParameterObjects();
            bool diff2Changed = CompareConfigurationObjects();
            bool diff3Changed = CompareLogicBlockObjects();

            if ( diff1Changed || diff2Changed || diff3Changed)
                valueChanged = true;

            return valueChanged;
        }
        /// <summary>
        /// Zero-extends one byte to int, so 0xFF gives 255.
        /// </summary>
        public int Get8U(byte[] buf, int idx)
        {
            return buf[idx];
        }

        /// <summary>
        /// Reads two bytes in the platform's byte order, which is little-endian on x86 and x64:
        /// bytes 0x34 0x12 give 4660. It throws when fewer than two bytes remain at idx.
        /// </summary>
        public int Get16U(byte[] buf, int idx)
        {
            return BitConverter.ToUInt16(buf, idx);
        }
        /// <summary>
        /// Sign-extends: bytes 0xFF 0xFF give -1, where Get16U gives 65535.
        /// </summary>
        public int Get16I(byte[] buf, int idx)
        {
            return BitConverter.ToInt16(buf, idx);
        }

        /// <summary>
        /// Reads four bytes in platform byte order: 01 00 00 00 gives 1 on little-endian machines.
        /// </summary>
        public UInt32 Get32U(byte[] buf, int idx)
        {
            return BitConverter.ToUInt32(buf, idx);
        }


        /// <summary>
        /// Assigns each online object to its offline field. Whether this shares or duplicates them
        /// depends on whether their types are classes or structs.
        /// </summary>
        public void Copy_Online_Object_To_Offline_Object()
        {
            Offline_Module_Parameter_Object = Module_Parameter_Object;
            Offline_Module_Configuration_Object = Module_Configuration_Object;
            Offline_Module_Logic_Block_Object = Module_Logic_Block_Object;
        }

        /// <summary>
        /// The reverse of Copy_Online_Object_To_Offline_Object: the offline set overwrites the
        /// online fields.
        /// </summary>
        public void Copy_Offline_Object_To_Online_Object()
        {
            Module_Parameter_Object = Offline_Module_Parameter_Object;
            Module_Configuration_Object = Offline_Module_Configuration_Object;
            Module_Logic_Block_Object = Offline_Module_Logic_Block_Object;
        }

        /// <summary>
        /// Splits a seconds count into days, hours, minutes and seconds. For example, 90061 gives
        /// "1 days 1 hrs 1 mins 1 secs ".
        /// </summary>
        public string ConvertSecondsToString(uint runtime)
        {
            uint day, hr, min, sec;

            // 86400 seconds per day. The largest uint, 4294967295, gives 49710 days 6 hrs 28 mins
            // 15 secs.
            day = runtime / (24 * 3600);

            // Keeps only the part of the count that is less than one day.
            runtime = runtime % (24 * 3600);
            hr = runtime / 3600;

            // After removing the hours, the remainder is under 3600, so minutes fall in 0-59.
            runtime %= 3600;
            min = runtime / 60;

            sec = runtime % 60;

            // Labels are always plural and the string ends with a trailing space.
            return (Convert.ToString(day) + " days " + Convert.ToString(hr) + " hrs " + Convert.ToString(min) + " mins " + Convert.ToString(sec) + " secs ");
        }
    }
}
