/*
 * Builds, sends and decodes request frames for conveyor zone controllers over a ChRp channel,
 * which is either a serial port opened on demand or a USB adapter. Results go into MainWindow
 * statics or into model objects the caller owns. Every frame is MID, PARM, LEN and then a payload.
 * Most operations open the port if needed, send SendOpUnlock, choose a local or remote message ID
 * from the system map and the zone address, send, and read the reply from the shared ChRp.RxMsg.
 * Write_* methods pack model objects into bit fields and Copy_Response_* methods unpack replies
 * the reverse way.
 */
using PritaFen.Classes.BLDCModels;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.Text;
using System.Threading;
using static PritaFen.Classes.ZoneController;
using System.IO.Ports;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using Microsoft.Win32;
using System.Configuration;
using System.Diagnostics.PerformanceData;
using System.Resources;
using System.Windows.Documents;


namespace PritaFen.Classes
{
  public class BLDCController
  {
    public EZPlus_BLDC_Profile_Object BLDC_Profile_Object;
    public EZPlus_BLDC_Profile_Object Temp_BLDC_Profile_Object;
    public EZPlus_BLDC_Profile_Object Offline_BLDC_Profile_Object;
    public EZPlus_BLDC_Profile_Object Loaded_BLDC_Profile_Object;

    /// <summary>
    /// Byte offsets inside every frame: message ID, parameter, payload length, then the first
    /// payload byte. A write sends LEN + 3 bytes, because the three header bytes come before the
    /// payload that LEN counts. For example, LEN 0x3F gives a 66-byte transmission, indices 0 to
    /// 65.
    /// </summary>
    private const byte MID = 0;
    private const byte PARM = 1;
    private const byte LEN = 2;
    private const byte PAYLD = 3;
    /// MID_QUERIES
    public const byte MID_QUERY_WHO_IS = 0x10;
    /// <summary>
    /// Local message IDs address the device the tool is wired to, and their requests usually carry
    /// PARM 0 with no payload. The remote IDs further down differ from these by exactly 0x20.
    /// </summary>
    public const byte MID_QUERY_DEVICE_STATUS = 0x11;
    public const byte MID_QUERY_IO_DEVICE_STATUS = 0x1c;
    public const byte MID_QUERY_LINK_STATUS = 0x12;
    public const byte MID_QUERY_BIST_DATA = 0x13;
    public const byte MID_QUERY_NODE_PERFORMANCE = 0x14;
    public const byte MID_QUERY_NODE_DIAGNOSTIC = 0x15;
    public const byte MID_QUERY_NODE_HISTORICAL = 0x16;
    public const byte MID_QUERY_NODE_DATA = 0x17;
    public const byte MID_QUERY_EXT_LINK_STATUS = 0x18;
    public const byte MID_QUERY_SYSTEM_MAP = 0x19;

    /// <summary>
    /// SendOpUnlock writes the literal values 26 and 23, which equal MID_QUERY_VALIDATION_KEY
    /// (0x1a) and PARM_APPLICATION_KEY (0x17). A change to one side must be matched on the other.
    /// </summary>
    public const byte MID_QUERY_VALIDATION_KEY = 0x1a;
    public const byte MID_QUERY_BOOTLOAD_KEY = 0x99;
    public const byte PARM_APPLICATION_KEY = 0x17;
    public const byte PARM_MANUFACTURING_KEY = 0x3a;
    public const byte PARM_BOOTLOADER_KEY = 0x3a;

    /// <summary>
    /// For the ACE read and write IDs, PARM selects which object is meant: parameters (1), logic
    /// blocks (2), configuration (3) or BLDC profile (4). Read requests carry LEN 1 and a zone
    /// byte. Write requests carry LEN 0x3F with the zone byte followed by the packed object.
    /// </summary>
    public const byte MID_QUERY_READ_ACE = 0x20;
    public const byte MID_QUERY_WRITE_ACE = 0x21;
    public const byte PARM_ACE_PARAMETER = 0x01;
    public const byte PARM_ACE_LOGIC_BLOCK = 0x02;
    public const byte PARM_ACE_CONFIGURATION = 0x03;
    public const byte PARM_ACE_BLDC_PROFILE = 0x04;


    /// <summary>
    /// PARM values for MID_EXECUTE_COMMAND. The clear methods further down use the literal PARMs
    /// 0x09 to 0x0C, and the manual restart uses 0x14. None of these have a named constant here.
    /// </summary>
    private const byte MID_EXECUTE_COMMAND = 0x22;
    private const byte PARM_EXECUTE_SET_CONVEYOR_DEFAULT = 0x01;
    private const byte PARM_EXECUTE_CLONE_PARAMETER_UPSTREAM = 0x02;
    private const byte PARM_EXECUTE_CLONE_PARAMTER_DOWNSTREAM = 0x03;
    private const byte PARM_EXECUTE_CLONE_LOGIC_BLOCK_UPSTREAM = 0x04;
    private const byte PARM_EXECUTE_CLONE_LOGIC_BLOCK_DOWNSTREAM = 0x05;
    private const byte PARM_EXECUTE_CLONE_BLDC_PROFILE_UPSTREAM = 0x06;
    private const byte PARM_EXECUTE_CLONE_BLDC_PROFILE_DOWNSTREAM = 0x07;
    private const byte PARM_EXECUTE_CLEAR_LOCAL_MAP = 0x08;
    private const byte PARM_EXECUTE_SYSTEM_BACKUP = 0x0D;
    private const byte PARM_EXECUTE_SYSTEM_RESTORE = 0x0E;
    private const byte PARM_EXECUTE_INDIVIDUAL_BACKUP = 0x0F;
    private const byte PARM_EXECUTE_INDIVIDUAL_RESTORE = 0x10;
    /// MID_REMOTE_QUERIES
    private const byte MID_REMOTE_QUERY_WHO_IS = 0x30;
    /// <summary>
    /// Each remote ID is its local counterpart plus 0x20: 0x11 becomes 0x31, 0x20 becomes 0x40 and
    /// 0x22 becomes 0x42. The remote forms are chosen when the routing test in the query methods
    /// finds the target zone on a DZC other than the connected one.
    /// </summary>
    private const byte MID_REMOTE_QUERY_DEVICE_STATUS = 0x31;
    private const byte MID_REMOTE_QUERY_IO_DEVICE_STATUS = 0x3c;
    private const byte MID_REMOTE_QUERY_LINK_STATUS = 0x32;
    private const byte MID_REMOTE_QUERY_BIST_DATA = 0x33;
    private const byte MID_REMOTE_QUERY_NODE_PERFORMANCE = 0x34;
    private const byte MID_REMOTE_QUERY_NODE_DIAGNOSTIC = 0x35;
    private const byte MID_REMOTE_QUERY_NODE_HISTORICAL = 0x36;
    private const byte MID_REMOTE_QUERY_NODE_DATA = 0x37;
    private const byte MID_REMOTE_QUERY_NODE_STATUS = 0x38;
    private const byte MID_REMOTE_QUERY_SYSTEM_MAP = 0x39;
    private const byte MID_REMOTE_QUERY_READ_ACE = 0x40;
    private const byte MID_REMOTE_QUERY_WRITE_ACE = 0x41;
    private const byte MID_REMOTE_EXECUTE_COMMAND = 0x42;

    /// <summary>
    /// Nine display strings written by GetDZCWhoIs and GetBLDCProfile from UpdateWhoIsDZC. The
    /// field becomes null if parsing a who-is reply throws, and keeps its previous value when the
    /// reply is not a local who-is.
    /// </summary>
    public string[] whoIsData;

    /// <summary>
    /// Get Who Is Information from the DZC
    /// </summary>
    /// <param name="channel">Communication channel</param>
    /// <param name="zoneAddress">Zone Address</param>
    /// <param name="sequentialID">Sequential ID</param>
    /// <returns></returns>
    public bool GetDZCWhoIs(ChRp channel, int zoneAddress, int sequentialID)
    {
      // Returns false unless the who-is transaction succeeds. After that, the return value is
      // whatever QueryLinkStatus returns, so a failed link query reports failure even though
      // whoIsData may already hold new strings.
      bool success = false;
      int connecteduDZCId = 0;

      try
      {
        // Shared frame buffer. Only the first three bytes are sent here, and the zero-initialised
        // rest is ignored.
        byte[] TxData = new byte[257];

        // With a USB adapter the port is neither opened nor checked. With serial, a port that is
        // still closed after the attempt makes the guard below false, and the method returns false
        // without sending anything.
        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        // Thread.Sleep(0) only gives the rest of the current time slice to other ready threads. It
        // adds no fixed delay, and removing it does not change the frame.
        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          // The unlock is sent only when MainWindow.isConnectedToRemoteDZC is true. The ||
          // short-circuits, so on a local connection no unlock frame goes out. A failed unlock
          // skips the whole request and leaves success false.
          if (MainWindow.isConnectedToRemoteDZC == false || SendOpUnlock(channel) == true)
          {
            // Remote routing needs a non-empty system map and a zone that is not the connected DZC
            // on either side. With sequentialID 3, zones 5 and 133 go remote, while zones 3 and
            // 131 stay local. Zone 128 is neither below nor above 128, so it always takes the
            // local branch.
            if ((MainWindow.systemMap.CountOfDZCDevices != 0)
                            && ((zoneAddress != sequentialID && zoneAddress < 128) 
                            || (zoneAddress != sequentialID+128 && zoneAddress > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_WHO_IS;
              if (zoneAddress > 128)
              {
                // Side B zones are numbered 128 above their DZC, so zone 133 becomes DZC 5. This
                // DZC number, not the zone, is the PARM of the remote who-is.
                connecteduDZCId = zoneAddress - 128;
              }
              else if (zoneAddress <= 128)
              {
                // In this branch the address is always below 128, because 128 fails the routing
                // test, so it is already the DZC number.
                connecteduDZCId = zoneAddress;
              }

              // The cast keeps only the low 8 bits. The earlier subtraction keeps side B values in
              // range, for example 200 - 128 = 72.
              TxData[1] = (byte)connecteduDZCId;

            }
            else
            {
              // A local who-is carries PARM 0. connecteduDZCId stays 0 on this path.
              TxData[0] = MID_QUERY_WHO_IS;
              TxData[1] = 0;
            }

            // LEN 0: the request is the bare three-byte header.
            TxData[2] = 0;

            // Serial adapters use SendGetChRpMessage and USB adapters use WriteChRp. In both cases
            // the reply is read afterwards from the static ChRp.RxMsg rather than from a return
            // value.
            if (SendReceive.AdapterIsUSB == false)
            {
              success = channel.SendGetChRpMessage(ref TxData, 3);
            }
            else
            {
              success = channel.WriteChRp(ref TxData, 3);
            }
            Thread.Sleep(0);

            if (success == true)
            {
              // Logs the three request bytes with the whole reply buffer before any parsing, so
              // the log also records replies that are not parsed below.
              MainWindow.logFile.AddToXML(MainWindow.modelNum, "WhoIs", new byte[] { TxData[0], TxData[1], TxData[2] }, ChRp.RxMsg, DateTime.Now.ToString());
              // Update WhoIs for view in WhoIs window
              if ((ChRp.RxMsg[MID] == MID_QUERY_WHO_IS) && (ChRp.RxMsg[PARM] == 0))
              {
                // Parsing happens only when the reply MID equals the local who-is MID and reply
                // PARM is 0. Any other reply leaves whoIsData unchanged. UpdateWhoIsDZC returns
                // null when it throws, and that null is stored as is.
                whoIsData = UpdateWhoIsDZC();

              }//end if ((ChRp.RxMsg[MID] == MID_QUERY_WHO_IS) && (ChRp.RxMsg[PARM] == 0))
              Thread.Sleep(0);
              // QueryLinkStatus recomputes the remote DZC number from zoneAddress, so the value
              // passed here does not shape its frame. Only zoneAddress and sequentialID do. Its
              // result replaces the who-is success.
              success = QueryLinkStatus(channel, zoneAddress, sequentialID, connecteduDZCId); 
            }// end if (success == true)
          } //end if(MainWindow.isConnectedToRemoteDZC == false || SendOpUnlock(channel) == true)
        } // end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB) 
      }
      catch (Exception e)
      {
        // An exception is logged, and the method returns whatever success held at that moment. A
        // throw after a successful send, for example while logging, can therefore still yield
        // true.
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetDZCWhoIs - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end GetDZCWhoIs()

    /// <summary>
    /// Sends the same who-is request and link-status query as GetDZCWhoIs, with the same port
    /// handling, unlock rule, routing, logging and return rule, and updates whoIsData the same way.
    /// No BLDC profile object is read or filled by this method; ReadBLDCProfile does that.
    /// </summary>
    public bool GetBLDCProfile(ChRp channel, int zoneAddress, int sequentialID)
    {
      bool success = false;
      int connecteduDZCId = 0;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (MainWindow.isConnectedToRemoteDZC == false || SendOpUnlock(channel) == true)
          {
            if ((MainWindow.systemMap.CountOfDZCDevices != 0)
                            && ((zoneAddress != sequentialID && zoneAddress < 128)
                            || (zoneAddress != sequentialID + 128 && zoneAddress > 128)))
            {
              // The remote request here uses the who-is MID with the DZC number in PARM, exactly
              // as in GetDZCWhoIs.
              TxData[0] = MID_REMOTE_QUERY_WHO_IS;
              if (zoneAddress > 128)
              {
                connecteduDZCId = zoneAddress - 128;
              }
              else if (zoneAddress <= 128)
              {
                connecteduDZCId = zoneAddress;
              }

              TxData[1] = (byte)connecteduDZCId;

            }
            else
            {
              TxData[0] = MID_QUERY_WHO_IS;
              TxData[1] = 0;
            }

            TxData[2] = 0;

            if (SendReceive.AdapterIsUSB == false)
            {
              success = channel.SendGetChRpMessage(ref TxData, 3);
            }
            else
            {
              success = channel.WriteChRp(ref TxData, 3);
            }
            Thread.Sleep(0);

            if (success == true)
            {
              MainWindow.logFile.AddToXML(MainWindow.modelNum, "WhoIs", new byte[] { TxData[0], TxData[1], TxData[2] }, ChRp.RxMsg, DateTime.Now.ToString());
              // Update WhoIs for view in WhoIs window
              if ((ChRp.RxMsg[MID] == MID_QUERY_WHO_IS) && (ChRp.RxMsg[PARM] == 0))
              {
                whoIsData = UpdateWhoIsDZC();

              }//end if ((ChRp.RxMsg[MID] == MID_QUERY_WHO_IS) && (ChRp.RxMsg[PARM] == 0))
              Thread.Sleep(0);
              // As in GetDZCWhoIs, the final result is the link-status result, and its frame
              // depends only on zoneAddress and sequentialID.
              success = QueryLinkStatus(channel, zoneAddress, sequentialID, connecteduDZCId);
            }// end if (success == true)
          } //end if(MainWindow.isConnectedToRemoteDZC == false || SendOpUnlock(channel) == true)
        } // end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB) 
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetDZCWhoIs - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end GetBLDCProfile()

    /// <summary>
    /// Asks for link status. On success, UpdateSystemMapReadyFlag derives
    /// MainWindow.ConnectedDZCNodeAddress, isSystemMapReady and isBaseController from fixed reply
    /// offsets. On failure only isSystemMapReady is cleared. This method neither opens the port nor
    /// unlocks, so callers must do both first. selectedDZCId is overwritten on the remote path and
    /// not read on the local one.
    /// </summary>
    public bool QueryLinkStatus(ChRp channel, int zoneAddress, int sequentialID, int selectedDZCId)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        // Same routing test as the who-is query, applied to zoneAddress and sequentialID. The
        // remote PARM is the DZC number, with 128 stripped from side B addresses.
        if (MainWindow.systemMap.CountOfDZCDevices != 0
                      && ((zoneAddress != sequentialID && zoneAddress < 128)
                      || (zoneAddress != sequentialID+128 && zoneAddress > 128)))
        {
          TxData[0] = MID_REMOTE_QUERY_LINK_STATUS;
          if (zoneAddress > 128)
          {
            selectedDZCId = zoneAddress - 128;
          }
          else if (zoneAddress <= 128)
          {
            selectedDZCId = zoneAddress;
          }
          TxData[1] = (byte)selectedDZCId;
        }
        else
        {
          TxData[0] = MID_QUERY_LINK_STATUS;
          TxData[1] = 0;
        }

        TxData[2] = 0;

        if (SendReceive.AdapterIsUSB == false)
        {
          success = channel.SendGetChRpMessage(ref TxData, 3);
        }
        else
        {
          success = channel.WriteChRp(ref TxData, 3);
        }

        // The ready flag and related values are updated only from a reply that actually arrived.
        if (success == true)
        {
          UpdateSystemMapReadyFlag();
        }
        else
        {
          // A failed query marks the map as not ready. isBaseController and
          // ConnectedDZCNodeAddress keep their old values.
          MainWindow.isSystemMapReady = false;
        }

        // Logged whether or not the send succeeded, with whatever RxMsg holds at that moment.
        // After a failure, that may be an older reply.
        MainWindow.logFile.AddToXML(MainWindow.modelNum, "QueryLinkStatus", new byte[] { TxData[0], TxData[1], TxData[2] }, ChRp.RxMsg, DateTime.Now.ToString());
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryLinkStatus - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end QueryLinkStatus();

    /// <summary>
    /// Decodes three facts from the link-status reply in ChRp.RxMsg: byte 12 becomes the connected
    /// node address, bit 7 of byte 17 marks the map ready, and bits 6 and 7 of byte 18 set
    /// isBaseController. The reply must be at least 19 bytes long.
    /// </summary>
    private void UpdateSystemMapReadyFlag()
    {
      MainWindow.ConnectedDZCNodeAddress = ChRp.RxMsg[12];
      // With DZCs in the map, bit 7 of byte 17 decides readiness. For example, with two DZCs, 0x80
      // gives ready and 0x7F gives not ready.
      if ((((ChRp.RxMsg[17] & 0x80) >> 7) == 1) && MainWindow.systemMap.CountOfDZCDevices != 0)
      {
        MainWindow.isSystemMapReady = true;
      }
      else if (MainWindow.systemMap.CountOfDZCDevices == 0)
      {
        MainWindow.isSystemMapReady = true;
      }
      else
      {
        MainWindow.isSystemMapReady = false;
      }
      // The top two bits of byte 18 form a number from 0 to 3. Values 2 and 3, meaning bit 7 is
      // set, give a base controller. For example, 0xC5 gives 3 and true, while 0x45 gives 1 and
      // false.
      if ((((ChRp.RxMsg[18] & 0xC0) >> 6) == 2) || (((ChRp.RxMsg[18] & 0xC0) >> 6) == 3))
      {
        MainWindow.isBaseController = true;

      }
      else
      {
        MainWindow.isBaseController = false;
      }
    }

    /// <summary>
    /// Formats the who-is reply in ChRp.RxMsg into nine display strings in a fixed order. It reads
    /// bytes 3 to 65 and skips byte 8. Any exception, such as a reply shorter than 66 bytes, is
    /// logged and turned into a null result, so callers must allow for null.
    /// </summary>
    public string[] UpdateWhoIsDZC()
    {
      try
      {
        // Masks for the 32-bit part, serial and CRC numbers: 1234567890 gives "123-4567-890".
        string sPartNumberSegment = "##-####-###";
        // The serial mask ends with a space, so both serial-formatted strings carry a trailing
        // blank.
        string sSerialNumberSegment = "##-####-### ";
        // UTF-8 decoding of the two text fields keeps any NUL padding, which the Trim calls below
        // remove from both ends.
        Encoding utf8 = Encoding.UTF8;

        // Element order: part number (bytes 3-6), revision (7), a '032.' code from bytes 9-10
        // right-aligned in three characters, serial (11-14), version (15, 16, 17-18), a second
        // serial-masked number (19-22), a second version (23-26), then 12- and 27-byte texts. For
        // example, version bytes 1, 2 and 37 give "1.02.0037", and a code of 7 gives "032.  7".
        return new string[] {
                    Get32U(ChRp.RxMsg, 3).ToString(sPartNumberSegment),
                    string.Format("Rev -- {0:d}", ChRp.RxMsg[7]),
                    string.Format("032.{0,3:d}", Get16U(ChRp.RxMsg, 9)),
                    Get32U(ChRp.RxMsg, 11).ToString(sSerialNumberSegment),
                    string.Format("{0:d1}.{1:d2}.{2:d4}",ChRp.RxMsg[15],ChRp.RxMsg[16],Get16U(ChRp.RxMsg, 17)),
                    Get32U(ChRp.RxMsg, 19).ToString(sSerialNumberSegment),
                     string.Format("{0:d1}.{1:d2}.{2:d4}",ChRp.RxMsg[23],ChRp.RxMsg[24], Get16U(ChRp.RxMsg, 25)),
                    utf8.GetString(ChRp.RxMsg, 27, 12).Trim('\0'),
                    utf8.GetString(ChRp.RxMsg, 39, 27).Trim('\0'),
                };
      }//end try
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "UpdateWhoIsDZC - DualZoneController", " ", e.Message, DateTime.Now.ToString());
        return null;
      }
    }//end UpdateWhoIsDZC

    /// <summary>
    /// Fills TxData with a BLDC-profile write request: header, zone byte, six packed payload bytes,
    /// zero fill and a trailing side marker, for LEN + 3 = 66 bytes sent (indices 0-65). TxData
    /// must hold at least 66 bytes. An exception is logged and the buffer is left as far as it got.
    /// The caller still sends it, using whatever LEN had been set.
    /// </summary>
    public void Write_Profile_Object_To_Module(ref byte[] TxData, byte Zone, ref EZPlus_BLDC_Profile_Object currentObject, int ConnectedDCZId)
    {
      try
      {
        // Same remote routing rule as the query methods, applied to the target zone and
        // ConnectedDCZId. Zone 128 always takes the local branch.
        if (MainWindow.systemMap.CountOfDZCDevices != 0 && 
            ((Zone != ConnectedDCZId && Zone < 128) || (Zone != ConnectedDCZId + 128 && Zone > 128)))
        {
          TxData[MID] = MID_REMOTE_QUERY_WRITE_ACE;
        }
        else
        {
          TxData[MID] = MID_QUERY_WRITE_ACE;
          // On the local path the zone collapses to a side selector, 1 for side A and 128 for side
          // B. For example, 5 becomes 1 and 133 becomes 128. The remote path keeps the full zone
          // number in byte 3.
          if (Zone >= 128)
          {
            Zone = 128;
          }
          else
          {
            Zone = 1;
          }
        }
        TxData[PARM] = PARM_ACE_BLDC_PROFILE;                 // Parameter object
        // 0x3F is 63 payload bytes: the zone byte at 3 plus indices 4 to 65. WriteParametersToZone
        // uses this byte to size the transmission.
        TxData[LEN] = 0x3F;                                  // Length
        TxData[3] = Zone;                                       //Zone Information
        byte index = 4;                                         // offset based on single zone

        //Payload:  Build Conveyor Specification Configuration DEC 4
        byte PayloadByte;
        // Byte 4 is built by addition: model ID in the low bits, spool type in bits 4-5 (e24
        // speed-up 01, 3 OD 10, 4 PD 11, anything else 00), and roller in bits 6-7 (17 plastisol
        // 01, 19 plastisol 10, otherwise 00). For example, model 3 with a 4 PD spool and 19 roller
        // gives 0xB3. The model ID must stay below 16 so the sum does not spill into bits 4-7.
        PayloadByte = (byte)currentObject.Motor_Model_ID;
        if (currentObject.Conveyor_Spool_Type == Conveyor_Spool_Type_e._e24_Speed_Up)
        {
          PayloadByte += (byte)(1 << 4); // Conveyor Spool Type
        }
        else if (currentObject.Conveyor_Spool_Type == Conveyor_Spool_Type_e._3_OD_Spool)
        {
          PayloadByte += (byte)(1 << 5); // Conveyor Spool Type
        }
        else if (currentObject.Conveyor_Spool_Type == Conveyor_Spool_Type_e._4_PD_Spool)
        {
          PayloadByte += (byte)((1 << 4) + (1 << 5)); // Conveyor Spool Type
        }

        if (currentObject.Roller_Diameter == Roller_Diameter_Type_e._17_Plastisol)
        {
          PayloadByte += (byte)(1 << 6); // Roller Diameter
        }
        else if (currentObject.Roller_Diameter == Roller_Diameter_Type_e._19_Plastisol)
        {
          PayloadByte += (byte)(1 << 7); // Roller Diameter
        }



        TxData[index++] = PayloadByte;  // PARM_ACE_PARAMETER DEC 5

        //Payload: Build Zero Speed Set Point, Brake Mode, and Hold Mode DEC 6
        BitArray setPointtolerance = new BitArray(new byte[] { (byte)currentObject.Set_Point_Tolerance });
        // A BitArray built from one byte copies into the low 8 bits of array[0], so array[0] ends
        // up equal to the original byte value. The array is reused for every later field, and each
        // CopyTo overwrites array[0].
        int[] array = new int[1];
        setPointtolerance.CopyTo(array, 0);
        // Byte 5 starts as the raw tolerance value in the low bits. Because it is added, not
        // masked, the tolerance must stay below 4 to leave bits 2 and 4 free for brake and hold.
        PayloadByte = (byte)array[0];

        BitArray brakeMode = new BitArray(new byte[] { (byte)currentObject.Brake_Mode });
        brakeMode.CopyTo(array, 0);
        // Any non-zero brake value sets bit 2, and any non-zero hold value sets bit 4. For
        // example, tolerance 1, brake 1 and hold 0 give 0x05, and tolerance 2 with both modes
        // non-zero gives 0x16.
        if (array[0] != 0)
        {
          PayloadByte += (byte)(1 << 2); // Brake Mode
        }

        BitArray holdCurrent = new BitArray(new byte[] { (byte)currentObject.Hold_Mode });
        holdCurrent.CopyTo(array, 0);
        if (array[0] != 0)
        {
          PayloadByte += (byte)(1 << 4); // Hold Mode
        }

        TxData[index++] = PayloadByte;  // PARM_ACE_PARAMETER DEC 6
        
        //Payload: Build Accel Ramp, Decel Ramp, and Restart Mode DEC 7

        BitArray accelRamp = new BitArray(new byte[] { (byte)currentObject.Accel_Ramp });
        accelRamp.CopyTo(array, 0);
        // Byte 6 starts as the raw accel ramp value in bits 0-1, so it must stay below 4. Decel,
        // restart and rotation are then added as separate bit groups.
        PayloadByte = (byte)array[0];

        BitArray decelRamp = new BitArray(new byte[] { (byte)currentObject.Decel_Ramp });
        decelRamp.CopyTo(array, 0);
        // Decel values 1, 2 and 3 land in bits 2-3 as 0x04, 0x08 and 0x0C. Any other value adds
        // nothing, which reads back as the full ramp.
        if (array[0] == 1)
        {
          PayloadByte += (byte)(1 << 2); // Decel Ramp Mode
        }
        else if (array[0] == 2)
        {
          PayloadByte += (byte)(1 << 3); // Decel Ramp Mode
        }
        else if (array[0] == 3)
        {
          PayloadByte += (byte)(1 << 2)+(1 << 3); // Decel Ramp Mode
        }

        // Restart 1 sets bit 4 and restart 2 sets bit 5. Other values leave both clear, which the
        // reader decodes as auto.
        BitArray restartMode = new BitArray(new byte[] { (byte)currentObject.Restart_Mode });
        restartMode.CopyTo(array, 0);
        if (array[0] == 1)
        {
          PayloadByte += (byte)(1 << 4); // Restrat Mode
        }
        else if (array[0] == 2)
        {
          PayloadByte += (byte)(1 << 5); // Restart Mode
        }

        //Motor Rotation Direction
        BitArray forwardRotation = new BitArray(new byte[] { (byte)currentObject.Motor_Forward_Rotation });
        // Only a rotation value of exactly 1 sets bit 6. For example, accel 2, decel 3, restart 1
        // and rotation 1 give 2 + 0x0C + 0x10 + 0x40 = 0x5E.
        forwardRotation.CopyTo(array, 0);
        if (array[0] == 1)
        {
          PayloadByte += (byte)(1 << 6); // Motor Rotation Direction
        }

        TxData[index++] = PayloadByte;  // PARM_ACE_PARAMETER DEC 7

        //Payload: Max Motor Current 0-255 DEC 8
        PayloadByte = Convert.ToByte(currentObject.Max_Motor_Current);

        // Convert.ToByte throws when Max_Motor_Current falls outside 0-255. The catch then logs,
        // and byte 7 and everything after it are left as they were.
        TxData[index++] = PayloadByte;  // PARM_ACE_PARAMETER DEC 8

        //Payload: RPM Speed Set Point DEC 9-10
        ushort setpoint = currentObject.Speed_Set_Point;

        // The speed set point goes low byte first. For example, 1500 (0x05DC) gives byte 8 = 0xDC
        // and byte 9 = 0x05.
        PayloadByte = (byte)(setpoint & 0XFF);
        TxData[index++] = PayloadByte;  // PARM_ACE_PARAMETER DEC 9
        PayloadByte = (byte)(setpoint >> 8);
        TxData[index++] = PayloadByte;  // PARM_ACE_PARAMETER DEC 10

        // Payload: Zeros for all other buffer data
        for (byte prepData = index; prepData <= 64; prepData++)
        {
          // index arrives as 10. The loop clears bytes 10 to 64 and advances index in step,
          // leaving it at 65 for the final byte.
          TxData[prepData] = 0x00;
          index++;
        }

        // Byte 65, the last byte sent, repeats the side as 1 or 128. On the remote path Zone is
        // not clamped, so zone 133 still gives 128 here while byte 3 keeps 133.
        TxData[index] = (byte)((Zone < 128) ? 1 : 128);                     //Zone Information
      }// end try
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write_Parameter_Object_To_Module - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }
    }//end Write_Profile_Object_To_Module()

    /// <summary>
    /// Fills TxData with an execute request carrying PARM 0x14; nothing is sent here. Remote: MID
    /// 0x42 (the remote execute value), LEN 1 and the unclamped zone at byte 3, so
    /// ManualActuatorReset sends 4 bytes. Local: MID 0x22, LEN 0 and 3 bytes sent. The local zone
    /// is clamped to 1 or 128 but never written into the frame.
    /// </summary>
    public void Execute_Actuator_Manual_Restart(ref byte[] TxData, byte Zone, int ConnectedDCZId)
    {
      try
      {
        if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
            ((Zone != ConnectedDCZId && Zone < 128) || (Zone != ConnectedDCZId + 128 && Zone > 128)))
        {
          // 0x42 equals MID_REMOTE_EXECUTE_COMMAND. The zone byte is the only payload, matching
          // LEN 1.
          TxData[MID] = 0x42;
          TxData[3] = Zone;
          TxData[LEN] = 1;                                     // Length
        }
        else
        {
          // 0x22 equals MID_EXECUTE_COMMAND. With LEN 0, the byte at index 3 is not part of the
          // sent frame.
          TxData[MID] = 0x22;
          TxData[2] = 0;
          if (Zone >= 128)
          {
            Zone = 128;
          }
          else
          {
            Zone = 1;
          }
        }

        TxData[PARM] = 0x14;                                      // Parameter object

      }//end try
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Execute_Actuator_Manual_Restart - BLDCController", " ", e.Message, DateTime.Now.ToString());
      }
    }//end  Execute_Actuator_Manual_Restart()

    public void Write_Parameter_Object_To_Module(ref byte[] TxData, byte Zone, ref  EZPlus_BLDC_Profile_Object currentObject, int ConnectedDCZId)  // Write Parameter Profile 
    {
      try
      {
        if (MainWindow.systemMap.CountOfDZCDevices != 0 && 
            ((Zone != ConnectedDCZId && Zone < 128) || (Zone != ConnectedDCZId + 128 && Zone > 128)))
        {
          TxData[MID] = MID_REMOTE_QUERY_WRITE_ACE;
        }
        else
        {
          TxData[MID] = MID_QUERY_WRITE_ACE;
          if (Zone >= 128)
          {
            Zone = 128;
          }
          else
          {
            Zone = 1;
          }
        }
        TxData[PARM] = PARM_ACE_BLDC_PROFILE;                     // Parameter object
        TxData[LEN] = 0x3F;                                       // Length
        TxData[3] = Zone;                                         //Zone Information
        Console.WriteLine("hold up");

      }// end try
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write_Parameter_Object_To_Module - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }
    }//end Write_Parameter_Object_To_Module()

    /// <summary>
    /// Unpacks a parameter-object read reply. The payload starts at RxData[3], and its fields are
    /// masked bit groups or whole bytes up to RxData[38], so the reply must be at least 39 bytes. A
    /// null nested member or a short buffer throws. The throw is logged and leaves the fields
    /// copied before it in place.
    /// </summary>
    public void Copy_Response_To_Parameter_Object(ref byte[] RxData, ref EZPlus_Parameter_Object copyTo)
    {
      try
      {
        // payload: Slug mode
        copyTo.Slug_Mode = (Slug_Mode_e)((RxData[3] & 0x03));

        //payload: Transport Mode
        copyTo.Transport_Mode = (Transport_Delay_e)((byte)((RxData[3] & 0x0C) >> 2));

        //payload: Jam Mode
        copyTo.Jam_Enable = (Enable_Type_e)((byte)((RxData[3] & 0x20) >> 5));

        //Payload: Smart PR Mode
        copyTo.Smart_PR_Mode = (Smart_PR_Type_e)((RxData[3] & 0xC0) >> 6);

        //paylod: Transducer Mode
        copyTo.Transducer_Mode = (Transducer_Logic_e)(RxData[4] & 0x03);

        //payload: Zone Length Mode
        copyTo.Zone_Length_Mode = (Zone_Length_e)((RxData[4] & 0x4) >> 2);

        //payload: Diffuse Attenuation
        copyTo.Diffuse_Attenuation = (byte)((RxData[4] & 0xF0) >> 4);

        // Bytes 5-10 are copied whole. Travel_Zone_Timer and Conveyor_Speed are two-byte values
        // that BitConverter reads from bytes 11-12 and 13-14 in the machine's byte order.
        copyTo.Sleep_Timer = RxData[5];
        copyTo.Transport_Delay_Timer = RxData[6];
        copyTo.Zone_Stop_Mode = RxData[7];
        copyTo.Loading_Zone_Timer = RxData[8];
        copyTo.Cascaded_Release_Timer = RxData[9];
        copyTo.NBEZ_Brake_Timer = RxData[10];
        copyTo.Travel_Zone_Timer = BitConverter.ToUInt16(RxData, 11);

        //paylaod: e24 module only
        copyTo.Conveyor_Speed = BitConverter.ToUInt16(RxData, 13);
        copyTo.Zone_Length = RxData[15];
        // Byte 16 is shared: e24 speed in bits 0-3, ZPA window size in bits 4-5 and window offset
        // in bits 6-7. For example, 0x9A gives speed 10, size 1 and offset 2.
        copyTo.e24_Speed = (byte)(RxData[16] & (0x0F));

        //payload: Object Tracking
        copyTo.ZPA_Window_Size = (ZPA_Window_Type_e)((RxData[16] & 0x30) >> 4);
        copyTo.ZPA_Window_Offset = (ZPA_Offset_Type_e)((RxData[16] & 0xC0) >> 6);

        //payload: Zone Kill Mode
        copyTo.Zone_Kill_Mode = (Zone_Kill_Type_e)(RxData[17] & 0x03);

        // Byte 17 holds the kill mode in bits 0-1, then single flags in bits 4, 5, 6 and 7. Bits 2
        // and 3 are not read.
        copyTo.Singulation_Mode = (Singulation_Edge_Type_e)((RxData[17] & 0x10) >> 4);
        copyTo.Accumulate_Mode = (Accumulation_Mode_e)((RxData[17] & 0x20) >> 5);
        copyTo.Tracking_Mode = (Enable_Type_e)((RxData[17] & 0x40) >> 6);
        copyTo.Reverse_Operation = (Enable_Type_e)((RxData[17] & 0x80) >> 7);

        //paylaod: Jam Mode
        copyTo.Jam_Timer = RxData[18];

        //payload: Logic Block settings
        copyTo.Standard_Logic_Block_1.Logic_ID = (Logic_Block_Function_e)(RxData[19] & 0x1f);
        // Each standard logic block takes two bytes: function ID in the low 5 bits and multiplier
        // in the top 3, then a whole time-base byte. For example, 0x65 gives ID 5 and multiplier
        // 3. The four blocks sit at bytes 19-26.
        copyTo.Standard_Logic_Block_1.Multiplier = (Time_Base_Mulitplier_e)((RxData[19] & 0xe0) >> 5);
        copyTo.Standard_Logic_Block_1.Time_Base = RxData[20];

        copyTo.Standard_Logic_Block_2.Logic_ID = (Logic_Block_Function_e)(RxData[21] & 0x1f);
        copyTo.Standard_Logic_Block_2.Multiplier = (Time_Base_Mulitplier_e)((RxData[21] & 0xe0) >> 5);
        copyTo.Standard_Logic_Block_2.Time_Base = RxData[22];

        copyTo.Standard_Logic_Block_3.Logic_ID = (Logic_Block_Function_e)(RxData[23] & 0x1f);
        copyTo.Standard_Logic_Block_3.Multiplier = (Time_Base_Mulitplier_e)((RxData[23] & 0xe0) >> 5);
        copyTo.Standard_Logic_Block_3.Time_Base = RxData[24];

        copyTo.Standard_Logic_Block_4.Logic_ID = (Logic_Block_Function_e)(RxData[25] & 0x1f);
        copyTo.Standard_Logic_Block_4.Multiplier = (Time_Base_Mulitplier_e)((RxData[25] & 0xe0) >> 5);
        copyTo.Standard_Logic_Block_4.Time_Base = RxData[26];

        // payload: SSC Slug 
        copyTo.SSC_Slug_Mode.Zone = RxData[27];
        // Each SSC entry also takes two bytes: a zone byte, then the signal channel in the low
        // nibble and the type in the high nibble. Six entries fill bytes 27-38, in the order slug,
        // direction, kill, then channels 1-3.
        copyTo.SSC_Slug_Mode.Signal = (System_Signal_Channel_e)(RxData[28] & 0x0f);
        copyTo.SSC_Slug_Mode.Type = (byte)((RxData[28] & 0xf0) >> 4);

        // payload: SSC Direction
        copyTo.SSC_Direction.Zone = RxData[29];
        copyTo.SSC_Direction.Signal = (System_Signal_Channel_e)(RxData[30] & 0x0f);
        copyTo.SSC_Direction.Type = (byte)((RxData[30] & 0xf0) >> 4);

        // payload: SSC Zone Kilss
        copyTo.SSC_Zone_Kill.Zone = RxData[31];
        copyTo.SSC_Zone_Kill.Signal = (System_Signal_Channel_e)(RxData[32] & 0x0f);
        copyTo.SSC_Zone_Kill.Type = (byte)((RxData[32] & 0xf0) >> 4);

        // Payload: SSC Channel_1
        copyTo.SSC_Channel_1.Zone = RxData[33];
        copyTo.SSC_Channel_1.Signal = (System_Signal_Channel_e)(RxData[34] & 0x0f);
        copyTo.SSC_Channel_1.Type = (byte)((RxData[34] & 0xf0) >> 4);

        // payload: SSC Channel_2
        copyTo.SSC_Channel_2.Zone = RxData[35];
        copyTo.SSC_Channel_2.Signal = (System_Signal_Channel_e)(RxData[36] & 0x0f);
        copyTo.SSC_Channel_2.Type = (byte)((RxData[36] & 0xf0) >> 4);

        // payload: SSC Channel_3
        copyTo.SSC_Channel_3.Zone = RxData[37];
        copyTo.SSC_Channel_3.Signal = (System_Signal_Channel_e)(RxData[38] & 0x0f);
        copyTo.SSC_Channel_3.Type = (byte)((RxData[38] & 0xf0) >> 4);

      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Copy_Response_To_Parameter_Object - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }
    }//end Copy_Response_To_Parameter_Object

    /// <summary>
    /// Reads a zone's parameter object into paramObj. The unlock is always sent first, and a failed
    /// unlock returns false without any read. The request is LEN 1 with the zone at byte 3.
    /// paramObj changes only when the transport succeeds and the reply has PARM 0 and LEN 0x3E
    /// (62). Otherwise it keeps its values, even though the method may still return true.
    /// </summary>
    public bool ReadParametersFromZone(ChRp channel, int selectedZone, ref EZPlus_Parameter_Object paramObj, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          // Unlike the who-is and device-status queries, this read always unlocks first, whether
          // the connection is local or remote.
          if (SendOpUnlock(channel))
          {
            // Remote reads keep the full zone number, for example 133, in byte 3 under the remote
            // read MID.
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((selectedZone != connectedDZCID && selectedZone < 128) || (selectedZone != connectedDZCID + 128 && selectedZone > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_READ_ACE;

            }
            else
            {
              TxData[0] = MID_QUERY_READ_ACE;
              // Local reads name only the side: any zone of 128 or more is sent as 128, and
              // anything lower as 1.
              if (selectedZone >= 128)
              {
                selectedZone = 128;
              }
              else
              {
                selectedZone = 1;
              }
            }
            TxData[1] = PARM_ACE_PARAMETER; // Parameter object
            TxData[2] = 1;                                    // Length
            TxData[3] = (byte)selectedZone;                   // ZONE_CHOSEN

            // The four-byte request is header plus zone, matching LEN 1.
            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 4);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 4);
            }


            // success reflects only the transport. A reply with another PARM or LEN still returns
            // true with paramObj untouched, so callers that need fresh data cannot rely on the
            // return value alone.
            if (success == true && ChRp.RxMsg[1] == 0 && ChRp.RxMsg[2] == 0x3E)
            {
              Copy_Response_To_Parameter_Object(ref ChRp.RxMsg, ref paramObj);

            }
          }//end if (SendOpUnlock(channel) == true)

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadParametersFromZone - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end ReadParametersFromZone()

      /// <summary>
      /// Same flow as ReadParametersFromZone, but with PARM_ACE_BLDC_PROFILE. The reply must have
      /// PARM 0 and LEN 0x3E before Copy_Response_To_BLDC_Profile_Object fills profileObj.
      /// Exceptions are logged under the parameter-read label, and success keeps its last value.
      /// </summary>
      public bool ReadBLDCProfile(ChRp channel, int selectedZone, ref EZPlus_BLDC_Profile_Object profileObj, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((selectedZone != connectedDZCID && selectedZone < 128) || (selectedZone != connectedDZCID + 128 && selectedZone > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_READ_ACE;

            }
            else
            {
              TxData[0] = MID_QUERY_READ_ACE;
              if (selectedZone >= 128)
              {
                selectedZone = 128;
              }
              else
              {
                selectedZone = 1;
              }
            }
            // The BLDC profile is requested with the same LEN 1 and zone-byte layout as the
            // parameter read. Only PARM differs.
            TxData[1] = PARM_ACE_BLDC_PROFILE; // Parameter object
            TxData[2] = 1;                                    // Length
            TxData[3] = (byte)selectedZone;                   // ZONE_CHOSEN

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 4);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 4);
            }


            // A mismatched reply leaves profileObj as it was, while success can still be true.
            if (success == true && ChRp.RxMsg[1] == 0x00 && ChRp.RxMsg[2] == 0x3E)
            {
              Copy_Response_To_BLDC_Profile_Object(ref ChRp.RxMsg, ref profileObj);

            }
          }//end if (SendOpUnlock(channel) == true)

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadParametersFromZone - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end ReadBLDCProfile()

    /// <summary>
    /// Reverses the packing of Write_Profile_Object_To_Module from offsets one lower, because a
    /// read reply has no zone byte before its payload: reply bytes 3-8 match request bytes 4-9.
    /// Some fields are decoded many-to-one, so a write followed by a read does not reproduce every
    /// raw value. Exceptions are logged and leave the earlier fields set.
    /// </summary>
    public void Copy_Response_To_BLDC_Profile_Object(ref byte[] RxData, ref EZPlus_BLDC_Profile_Object copyTo)
    {
      try
      {
        // Byte 3 holds model ID in bits 0-3, spool in bits 4-5 and roller in bits 6-7, cast
        // straight to the enums. For example, 0xB3 gives model 3, spool 3 and roller 2. The casts
        // assume each enum's numbering matches the bit patterns the writer produces.
        copyTo.Motor_Model_ID = (BLDC_Motor_Model_e)((RxData[3] & 0x0F));
        copyTo.Conveyor_Spool_Type = (Conveyor_Spool_Type_e)((RxData[3] & 0x30) >> 4);
        copyTo.Roller_Diameter = (Roller_Diameter_Type_e)((RxData[3] & 0xC0) >> 6);
        // Rotation comes from bit 6 of byte 5, the ramp byte, where the writer put it. It is read
        // before the tolerance byte only by order of code.
        copyTo.Motor_Forward_Rotation = (Motor_Default_Rotation_e)((byte)(RxData[5] >> 6) & 0x01);

        // A BitArray over an int gives 32 flags. Only flags 0-5 of byte 4 are tested. Tolerance:
        // 00 gives 5, bit 0 alone gives 10, and any pattern with bit 1 set gives 25.
        BitArray toleranceData = new BitArray(new int[] { RxData[4] });
        if (toleranceData[0] == false && toleranceData[1] == false)
        {
          copyTo.Set_Point_Tolerance = Speed_Setpoint_Tolerance_e.Setpoint_Tolerance_5;
        }
        else if (toleranceData[0] == true && toleranceData[1] == false)
        {
          copyTo.Set_Point_Tolerance = Speed_Setpoint_Tolerance_e.Setpoint_Tolerance_10;
        }
        else
        {
          copyTo.Set_Point_Tolerance = Speed_Setpoint_Tolerance_e.Setpoint_Tolerance_25;
        }

        // Brake mode looks at bits 2-3 but only tells all-clear apart from anything else. The
        // writer only ever sets bit 2.
        if (toleranceData[2] == false && toleranceData[3] == false)
        {
          copyTo.Brake_Mode = Motor_Brake_Mode_e.Brake_Mode_Coast;
        }
        else 
        {
          copyTo.Brake_Mode = Motor_Brake_Mode_e.Brake_Mode_Dynamic;
        }

        // Hold mode works the same way on bits 4-5, and the writer sets only bit 4.
        if (toleranceData[4] == false && toleranceData[5] == false)
        {
          copyTo.Hold_Mode = Motor_Hold_Mode_e.Hold_Mode_No_Hold;
        }
        else
        {
          copyTo.Hold_Mode = Motor_Hold_Mode_e.Hold_Mode_Zero_Motion;
        }

        // Ramps in byte 5: bits 0-1 for accel and bits 2-3 for decel, each mapping 00, 01, 10 and
        // 11 to full, 075, 050 and 025.
        BitArray profileBits = new BitArray(new int[] { RxData[5] });
        if (profileBits[0] == false && profileBits[1] == false)
        {
          copyTo.Accel_Ramp = Motor_Accel_Ramp_e.Accel_Ramp_Full;
        }
        else if (profileBits[0] == true && profileBits[1] == false)
        {
          copyTo.Accel_Ramp = Motor_Accel_Ramp_e.Accel_Ramp_075;
        }
        else if (profileBits[0] == false && profileBits[1] == true)
        {
          copyTo.Accel_Ramp = Motor_Accel_Ramp_e.Accel_Ramp_050;
        }
        else
        {
          copyTo.Accel_Ramp = Motor_Accel_Ramp_e.Accel_Ramp_025;
        }

        if (profileBits[2] == false && profileBits[3] == false)
        {
          copyTo.Decel_Ramp = Motor_Decel_Ramp_e.Decel_Ramp_Full;
        }
        else if (profileBits[2] == true && profileBits[3] == false)
        {
          copyTo.Decel_Ramp = Motor_Decel_Ramp_e.Decel_Ramp_075;
        }
        else if (profileBits[2] == false && profileBits[3] == true)
        {
          copyTo.Decel_Ramp = Motor_Decel_Ramp_e.Decel_Ramp_050;
        }
        else
        {
          copyTo.Decel_Ramp = Motor_Decel_Ramp_e.Decel_Ramp_025;
        }

        // Restart: 00 gives auto, 01 gives semi, and 10 or 11 give manual, so an unexpected 11
        // also reads as manual.
        if (profileBits[4] == false && profileBits[5] == false)
        {
          copyTo.Restart_Mode = Motor_Restart_Mode_e.Restart_Mode_Auto;
        }
        else if (profileBits[4] == true && profileBits[5] == false)
        {
          copyTo.Restart_Mode = Motor_Restart_Mode_e.Restart_Mode_Semi;
        }
        else 
        {
          copyTo.Restart_Mode = Motor_Restart_Mode_e.Restart_Mode_Manual;
        }
        // Max current is copied as the whole byte 6, the counterpart of request byte 7.
        copyTo.Max_Motor_Current = RxData[6];

        // The two bytes become a 16-bit BitArray whose CopyTo yields byte 7 + 256 × byte 8. For
        // example, 0xDC, 0x05 gives 1500, matching the low-byte-first write.
        profileBits = new BitArray(new byte[] { RxData[7], RxData[8] });
        int[] array = new int[1];
        profileBits.CopyTo(array, 0);
        copyTo.Speed_Set_Point = (ushort)array[0];
      }//end try
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Copy_Response_To_BLDC_Profile_Object - BLDCController", " ", e.Message, DateTime.Now.ToString());
      }
    }//end Copy_Response_To_BLDC_Profile_Object()

    /// <summary>
    /// Writes profileObj, a BLDC profile. Write_Profile_Object_To_Module builds the frame, and
    /// TxData[LEN] + 3 bytes are sent, 66 when the build completes. Returns only the transport
    /// result; the reply is not inspected.
    /// </summary>
    public bool WriteParametersToZone(ChRp channel, int selectedZone, ref EZPlus_BLDC_Profile_Object profileObj, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {

            // The byte cast keeps only the low 8 bits of selectedZone before routing and clamping
            // happen inside the builder.
            Write_Profile_Object_To_Module(ref TxData, (byte)selectedZone, ref profileObj, connectedDZCID);

            if (SendReceive.AdapterIsUSB == true)
            {
              // The length is read from the frame itself, so a builder that stopped before setting
              // LEN sends only the 3-byte header.
              success = channel.WriteChRp(ref TxData, (byte)(TxData[LEN] + 3));
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, (byte)(TxData[LEN] + 3));
            }
          }

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteParametersToZone - BLDCController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end WriteParametersToZone()

    /// <summary>
    /// Unlocks, then sends the frame from Execute_Actuator_Manual_Restart. The length follows its
    /// LEN byte: 4 bytes for a remote zone and 3 for a local one.
    /// </summary>
    public bool ManualActuatorReset(ChRp channel, int selectedZone, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {

            // The builder decides MID, LEN and payload. This method only picks the transport.
            Execute_Actuator_Manual_Restart(ref TxData, (byte)selectedZone, connectedDZCID);

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, (byte)(TxData[LEN] + 3));
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, (byte)(TxData[LEN] + 3));
            }
          }

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ManualActuatorReset - BLDCController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end ManualActuatorReset()

    /// <summary>
    /// Always local: MID_EXECUTE_COMMAND with the clone-upstream PARM and a one-byte side selector,
    /// whatever the system map says. The unlock is always sent first. Returns the transport result.
    /// </summary>
    public bool CloneParametersZoneUpstream(ChRp channel, int selectedZone)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {
            // The test is > 128, so zone 128 itself is sent as 1, and only 129 and above as 128.
            // The logic-block clones use >= instead.
            if (selectedZone > 128)
            {
              selectedZone = 128;
            }
            else
            {
              selectedZone = 1;
            }

            // LEN 1 with the side selector as the only payload byte, four bytes in all.
            TxData[0] = MID_EXECUTE_COMMAND;
            TxData[1] = PARM_EXECUTE_CLONE_PARAMETER_UPSTREAM;
            TxData[2] = 1;                                    // Length
            TxData[3] = (byte)selectedZone;                   // ZONE_CHOSEN

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 4);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 4);
            }
          }//end if (SendOpUnlock(channel) == true)

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneParametersZoneUpstream - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end CloneParametersZoneUpstream()

    /// <summary>
    /// Same as the upstream clone, but with the downstream PARM and the same &gt; 128 side rule, so
    /// 128 maps to 1.
    /// </summary>
    public bool CloneParametersZoneDownstream(ChRp channel, int selectedZone)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {
            // Any zone up to and including 128 selects side A.
            if (selectedZone > 128)
            {
              selectedZone = 128;
            }
            else
            {
              selectedZone = 1;
            }

            TxData[0] = MID_EXECUTE_COMMAND;
            TxData[1] = PARM_EXECUTE_CLONE_PARAMTER_DOWNSTREAM;
            TxData[2] = 1;                                    // Length
            TxData[3] = (byte)selectedZone;                   // ZONE_CHOSEN

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 4);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 4);
            }
          }//end if (SendOpUnlock(channel) == true)

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneParametersZoneDownstream - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end CloneParametersZoneDownstream()

    /// <summary>
    /// Packs configObj into a configuration write frame: header and zone byte as in the other
    /// writers, then 45 payload bytes at TxData[4..48], then zero fill to index 68. Only 66 bytes
    /// (LEN 0x3F + 3) are sent, so the zeros past 65 never leave the buffer. There is no exception
    /// handler here; exceptions reach the caller's catch.
    /// </summary>
    public void Write_Configuration_Object_To_Module(ref byte[] TxData, byte Zone, ref EZPlus_Configuration_Object configObj, int connectedDZCID)
    {
      if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
          ((Zone != connectedDZCID && Zone < 128) || (Zone != connectedDZCID + 128 && Zone > 128)))
      {
        TxData[MID] = MID_REMOTE_QUERY_WRITE_ACE;
      }
      else
      {
        // Local writes clamp the zone to 1 or 128, as in the other ACE writers.
        TxData[MID] = MID_QUERY_WRITE_ACE;
        if (Zone >= 128)
        {
          Zone = 128;
        }
        else
        {
          Zone = 1;
        }
      }
      // PARM 3 selects the configuration object, and LEN 0x3F covers indices 3 to 65.
      TxData[PARM] = PARM_ACE_CONFIGURATION;               // Parameter object
      TxData[LEN] = 0x3F;                                  // Length
      TxData[3] = Zone;                                     //Zone Information
      // Multi-byte values go low byte first. For example, Legacy_Address 0x1234 becomes 0x34, 0x12
      // at TxData[4] and TxData[5]. Payload bytes 6 and 7 (TxData[10..11]) are sent as zero.
      byte index = 4;

      //EZPlus Configuration Information Payload Byte 0
      TxData[index++] = (byte)(configObj.Legacy_Address & 0XFF);
      //EZPlus Configuration Information Payload Byte 1
      TxData[index++] = (byte)((configObj.Legacy_Address >> 8) & 0XFF);
      //EZPlus Configuration Information Payload Byte 2
      TxData[index++] = (byte)(configObj.Config_AppCode & 0XFF);
      //EZPlus Configuration Information Payload Byte 3
      TxData[index++] = (byte)((configObj.Config_AppCode >> 8) & 0XFF);
      //EZPlus Configuration Information Payload Byte 4
      TxData[index++] = configObj.Legacy_ZC_Type;
      //EZPlus Configuration Information Payload Byte 5
      TxData[index++] = configObj.Legacy_Flags;
      //EZPlus Configuration Information Payload Byte 6
      TxData[index++] = 0x00;
      //EZPlus Configuration Information Payload Byte 7
      TxData[index++] = 0x00;
      //EZPlus Configuration Information Payload Byte 8
      TxData[index++] = (byte)configObj.ZCS_Zone_Stop_Source;
      //EZPlus Configuration Information Payload Byte 9
      byte PayloadByte;
      // Payload byte 9 packs four fields by addition: op type in bits 0-1 (unmasked, so it must
      // stay below 4), placement in bits 2-3, control mode in bits 4-5 and actuation in bits 6-7.
      // For example, 1, 2, 1 and 3 give 1 + 0x08 + 0x10 + 0xC0 = 0xD9.
      PayloadByte = (byte)configObj.ACE_Zone_OpType;
      byte itemB = (byte)((Convert.ToInt32(configObj.Zone_Placement) << 2) & 0x0C);
      PayloadByte += itemB;
      itemB = (byte)((Convert.ToInt32(configObj.Zone_Control_Mode) << 4) & 0x30);
      PayloadByte += itemB;
      itemB = (byte)((Convert.ToInt32(configObj.Zone_Actuation_Type) << 6) & 0xC0);
      PayloadByte += itemB;
      TxData[index++] = PayloadByte;

      //EZPlus Configuration Information Payload Byte 10
      PayloadByte = (byte)configObj.PSS_Channel_1;
      // PSS channel 1 goes in the low nibble and channel 2 in the high nibble. For example, 3 and
      // 5 give 0x53. Channel 1 is unmasked and must stay below 16.
      itemB = (byte)((Convert.ToInt32(configObj.PSS_Channel_2) << 4) & 0xF0);
      PayloadByte += itemB;
      TxData[index++] = PayloadByte;

      //EZPlus Configuration Information Payload Byte 11
      PayloadByte = (byte)configObj.ZCS_Zone_Stop_Polarity;
      // Payload byte 11 holds stop polarity in bit 0, product flow in bit 1 and swap logic in bit
      // 2, with bit 3 sent as 0. Copy_Response_To_Configuration_Object also reads bits 3 and 4 of
      // this byte as PSS channel 0 and 1 polarities.
      itemB = (byte)((Convert.ToInt32(configObj.Product_Flow) << 1) & 0x02);
      PayloadByte += itemB;
      itemB = (byte)((Convert.ToInt32(configObj.ACE_Swap_Logic) << 2) & 0x04);
      PayloadByte += itemB;
      itemB = (byte)(0 << 3 & 0x08);
      PayloadByte += itemB;
      TxData[index++] = PayloadByte;

      //EZPlus Configuration Information Payload Byte 12
      TxData[index++] = configObj.PCS_Channel_1.Zone;
      //EZPlus Configuration Information Payload Byte 13
      PayloadByte = (byte)configObj.PCS_Channel_1.Signal;
      // Each produced-signal channel is a zone byte followed by signal (low nibble) and type (high
      // nibble). For example, type 2 with signal 7 gives 0x27. Four channels fill payload bytes
      // 12-19.
      itemB = (byte)((configObj.PCS_Channel_1.Type << 4) & 0xF0);
      PayloadByte += itemB;
      TxData[index++] = PayloadByte;

      //EZPlus Configuration Information Payload Byte 14
      TxData[index++] = configObj.PCS_Channel_2.Zone;
      //EZPlus Configuration Information Payload Byte 15
      PayloadByte = (byte)configObj.PCS_Channel_2.Signal;
      itemB = (byte)((configObj.PCS_Channel_2.Type << 4) & 0xF0);
      PayloadByte += itemB;
      TxData[index++] = PayloadByte;

      //EZPlus Configuration Information Payload Byte 16
      TxData[index++] = configObj.PCS_Channel_3.Zone;
      //EZPlus Configuration Information Payload Byte 17
      PayloadByte = (byte)configObj.PCS_Channel_3.Signal;
      itemB = (byte)((configObj.PCS_Channel_3.Type << 4) & 0xF0);
      PayloadByte += itemB;
      TxData[index++] = PayloadByte;

      //EZPlus Configuration Information Payload Byte 18
      TxData[index++] = configObj.PCS_Channel_4.Zone;
      //EZPlus Configuration Information Payload Byte 19
      PayloadByte = (byte)configObj.PCS_Channel_4.Signal;
      itemB = (byte)((configObj.PCS_Channel_4.Type << 4) & 0xF0);
      PayloadByte += itemB;
      TxData[index++] = PayloadByte;

      //EZPlus Configuration Information Payload Byte 20
      PayloadByte = (byte)configObj.PSS_Channel_3;
      // PSS channels 3 and 4 share a byte the same way as channels 1 and 2.
      itemB = (byte)((Convert.ToInt32(configObj.PSS_Channel_4) << 4) & 0xF0);
      PayloadByte += itemB;
      TxData[index++] = PayloadByte;

      //EZPlus Configuration Information Payload Byte 21
      PayloadByte = (byte)configObj.PSS_Aux_Port_Output;
      // Payload byte 21 holds aux output in bits 0-3, clone protect in bit 4, parameter protect in
      // bit 5 and NBEZ brake masked to bits 6-7. The reader takes only bit 6 for NBEZ and reads
      // bit 7 as aux polarity.
      itemB = (byte)((Convert.ToInt32(configObj.Clone_Copy_Protect) << 4) & 0x10);
      PayloadByte += itemB;
      itemB = (byte)((Convert.ToInt32(configObj.SWD_Parameter_Protect) << 5) & 0x20);
      PayloadByte += itemB;
      itemB = (byte)((Convert.ToInt32(configObj.NBEZ_Brake_Zone) << 6) & 0xC0);
      PayloadByte += itemB;
      TxData[index++] = PayloadByte;

      //EZPlus Configuration Information Payload Byte 22
      TxData[index++] = (byte)configObj.ZCS_Slug_Mode_Source;
      //EZPlus Configuration Information Payload Byte 23
      TxData[index++] = (byte)configObj.ZCS_Zone_Kill_Source;
      //EZPlus Configuration Information Payload Byte 24
      TxData[index++] = (byte)configObj.ZCS_Direction_Source;
      //EZPlus Configuration Information Payload Byte 25
      TxData[index++] = (byte)configObj.ZCS_Xdcr_ChB_Source;
      //EZPlus Configuration Information Payload Byte 26
      TxData[index++] = (byte)configObj.ZCS_Logic_Block_Source;
      //EZPlus Configuration Information Payload Byte 27
      TxData[index++] = (byte)configObj.ZCS_Zone_Wake_Up_Source;

      //EZPlus Configuration Information Payload Byte 28
      PayloadByte = (byte)configObj.ZCS_Slug_Mode_Polarity;
      // Payload byte 28 holds six polarity flags in bits 0-5, in the order slug, kill, direction,
      // transducer B, logic block and wake-up. Bit 6 is sent as 0. The reader also decodes bits 6
      // and 7 as PSS channel 2 and 3 polarities.
      itemB = (byte)((Convert.ToInt32(configObj.ZCS_Zone_Kill_Polarity) << 1) & 0x2);
      PayloadByte += itemB;
      itemB = (byte)((Convert.ToInt32(configObj.ZCS_Direction_Polarity) << 2) & 0x4);
      PayloadByte += itemB;
      itemB = (byte)((Convert.ToInt32(configObj.ZCS_Xdcr_Chb_Polarity) << 3) & 0x8);
      PayloadByte += itemB;
      itemB = (byte)((Convert.ToInt32(configObj.ZCS_Logic_Block_Polarity) << 4) & 0x10);
      PayloadByte += itemB;
      itemB = (byte)((Convert.ToInt32(configObj.ZCS_Zone_Wake_Up_Polarity) << 5) & 0x20);
      PayloadByte += itemB;
      itemB = (byte)(0 << 6 & 0x40);
      PayloadByte += itemB;
      TxData[index++] = PayloadByte;

      //EZPlus Configuration Information Payload Byte 29
      TxData[index++] = (byte)(configObj.Divert_ID_1 & 0XFF);
      //EZPlus Configuration Information Payload Byte 30
      TxData[index++] = (byte)((configObj.Divert_ID_1 >> 8) & 0XFF);
      //EZPlus Configuration Information Payload Byte 31
      TxData[index++] = (byte)((configObj.Divert_ID_1 >> 16) & 0XFF);
      //EZPlus Configuration Information Payload Byte 32
      TxData[index++] = (byte)((configObj.Divert_ID_1 >> 24) & 0XFF);

      //EZPlus Configuration Information Payload Byte 33
      TxData[index++] = (byte)(configObj.Divert_ID_2 & 0XFF);
      //EZPlus Configuration Information Payload Byte 34
      TxData[index++] = (byte)((configObj.Divert_ID_2 >> 8) & 0XFF);
      //EZPlus Configuration Information Payload Byte 35
      TxData[index++] = (byte)((configObj.Divert_ID_2 >> 16) & 0XFF);
      //EZPlus Configuration Information Payload Byte 36
      TxData[index++] = (byte)((configObj.Divert_ID_2 >> 24) & 0XFF);

      //EZPlus Configuration Information Payload Byte 37
      TxData[index++] = (byte)(configObj.Divert_Mask_1 & 0XFF);
      //EZPlus Configuration Information Payload Byte 38
      TxData[index++] = (byte)((configObj.Divert_Mask_1 >> 8) & 0XFF);
      //EZPlus Configuration Information Payload Byte 39
      TxData[index++] = (byte)((configObj.Divert_Mask_1 >> 16) & 0XFF);
      //EZPlus Configuration Information Payload Byte 40
      TxData[index++] = (byte)((configObj.Divert_Mask_1 >> 24) & 0XFF);

      //EZPlus Configuration Information Payload Byte 41
      TxData[index++] = (byte)(configObj.Divert_Mask_2 & 0XFF);
      //EZPlus Configuration Information Payload Byte 42
      TxData[index++] = (byte)((configObj.Divert_Mask_2 >> 8) & 0XFF);
      //EZPlus Configuration Information Payload Byte 43
      TxData[index++] = (byte)((configObj.Divert_Mask_2 >> 16) & 0XFF);
      //EZPlus Configuration Information Payload Byte 44
      TxData[index++] = (byte)((configObj.Divert_Mask_2 >> 24) & 0XFF);

      // Payload: Zeros for all other buffer data
      for (byte prepData = index; prepData <= 68; prepData++)
      {
        // The loop writes up to index 68, so TxData must hold at least 69 bytes. The 257-byte
        // buffers used by the callers meet this.
        TxData[prepData] = 0x00;
        index++;
      }

    }//end Write_Configuration_Object_To_Module()

    /// <summary>
    /// Reads the configuration object, with the same flow as ReadParametersFromZone,
    /// PARM_ACE_CONFIGURATION and the same PARM 0, LEN 0x3E reply check.
    /// Copy_Response_To_Configuration_Object has no handler of its own. A decoding exception is
    /// logged here, and success keeps the transport result.
    /// </summary>
    public bool ReadConfigurationsFromZone(ChRp channel, int zoneAddress, ref EZPlus_Configuration_Object configObj, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((zoneAddress != connectedDZCID && zoneAddress < 128) || (zoneAddress != connectedDZCID + 128 && zoneAddress > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_READ_ACE;

            }
            else
            {
              TxData[0] = MID_QUERY_READ_ACE;
              if (zoneAddress >= 128)
              {
                zoneAddress = 128;
              }
              else
              {
                zoneAddress = 1;
              }
            }
            // Debug.WriteLine is compiled out of release builds. It shows the zone after local
            // clamping, so a local read prints 1 or 128.
            System.Diagnostics.Debug.WriteLine("Zone: " + zoneAddress);
            TxData[1] = PARM_ACE_CONFIGURATION; // Parameter object
            TxData[2] = 1;                                    // Length
            TxData[3] = (byte)zoneAddress;                   // ZONE_CHOSEN

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 4);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 4);
            }


            // configObj changes only on a matching reply; any other reply leaves it as it was.
            if (success == true && ChRp.RxMsg[1] == 0x00 && ChRp.RxMsg[2] == 0x3E)
            {
              Copy_Response_To_Configuration_Object(ref ChRp.RxMsg, ref configObj);

            }
          }//end if (SendOpUnlock(channel) == true)

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadConfigurationsFromZone - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }//end try
      return success;
    }//end ReadConfigurationsFromZone()

    /// <summary>
    /// Unlocks, builds with Write_Configuration_Object_To_Module and sends LEN + 3 = 66 bytes.
    /// Builder exceptions land in this method's catch, and success then stays false because nothing
    /// was sent.
    /// </summary>
    public bool WriteConfigurationsToZone(ChRp channel, int selectedZone, ref EZPlus_Configuration_Object configObj, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {

            // The builder writes the whole frame into TxData, including the routing MID and the
            // zone byte.
            Write_Configuration_Object_To_Module(ref TxData, (byte)selectedZone, ref configObj, connectedDZCID);

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, (byte)(TxData[LEN] + 3));
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, (byte)(TxData[LEN] + 3));
            }
          }
        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteConfigurationsToZone - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end WriteConfigurationsToZone()

    /// <summary>
    /// Reads the configuration reply at offsets one lower than the write payload positions, because
    /// the reply payload starts at RxData[3] with no zone byte. A value written at TxData[n] comes
    /// back in RxData[n-1]. Reply bytes 9 and 10, the writer's two zero bytes, are skipped.
    /// Multi-byte fields use BitConverter in host order. There is no handler, so exceptions go to
    /// the caller.
    /// </summary>
    public void Copy_Response_To_Configuration_Object(ref byte[] RxData, ref EZPlus_Configuration_Object copyTo)
    {
      //4 - Address Byte 0  **
      copyTo.Legacy_Address = BitConverter.ToUInt16(RxData, 3);
      //5 - Address Byte 1
      copyTo.Config_AppCode = BitConverter.ToUInt16(RxData, 5);
      //6 - AppCode Byte 0
      copyTo.Legacy_ZC_Type = RxData[7];
      //7 - AppCode Byte 1
      copyTo.Legacy_Flags = RxData[8];
      //9 - ZCS Routing Byte 0
      //10 - ZCS Routing Byte 1
      //11 - ZCS Zone-Stop Source
      copyTo.ZCS_Zone_Stop_Source = (Control_Signal_Source_e)RxData[11];
      //12 - PSS and ACE Configuration byte 0
      copyTo.ACE_Zone_OpType = (ACE_Operation_Type_e)((byte)(RxData[12] & 0x03));
      // Byte 12 unpacks the writer's payload byte 9. For example, 0xD9 gives op type 1, placement
      // 2, control 1 and actuation 3.
      copyTo.Zone_Placement = (Zone_Placement_Type_e)((RxData[12] & 0x0C) >> 2);
      copyTo.Zone_Control_Mode = (Zone_Control_Type_e)((RxData[12] & 0x30) >> 4);
      copyTo.Zone_Actuation_Type = (Actuator_Drive_Type_e)((RxData[12] & 0xC0) >> 6);
      //13 - PSS and ACE Configuration byte 1
      copyTo.PSS_Channel_1 = (Produced_Signal_Source_e)((RxData[13] & 0x0F));
      copyTo.PSS_Channel_2 = (Produced_Signal_Source_e)((RxData[13] & 0xF0) >> 4);
      //14 - PSS and ACE Configuration byte 2
      copyTo.ZCS_Zone_Stop_Polarity = (Inverted_Type_e)(RxData[14] & 0x01);
      // Byte 14 mirrors the writer's payload byte 11, plus the two PSS polarity bits at 3 and 4.
      copyTo.Product_Flow = (Inverted_Type_e)((RxData[14] & 0x02) >> 1);
      copyTo.ACE_Swap_Logic = (ACE_Swap_Logic_Type_e)((RxData[14] & 0x04) >> 2);
      copyTo.PSS_Channel_0_Polarity = (Inverted_Type_e)((RxData[14] & 0x08) >> 3);
      copyTo.PSS_Channel_1_Polarity = (Inverted_Type_e)((RxData[14] & 0x10) >> 4);
      //16 - Produced Signal Channel 1 byte 0
      copyTo.PCS_Channel_1.Zone = RxData[15];
      //17 - Produced Signal Channel 1 byte 1
      copyTo.PCS_Channel_1.Signal = (System_Signal_Channel_e)(RxData[16] & 0x0f);
      copyTo.PCS_Channel_1.Type = (byte)((RxData[16] & 0xf0) >> 4);
      //18 - Produced Signal Channel 2 byte 0
      copyTo.PCS_Channel_2.Zone = RxData[17];
      //19 - Produced Signal Channel 2 byte 1
      copyTo.PCS_Channel_2.Signal = (System_Signal_Channel_e)(RxData[18] & 0x0f);
      copyTo.PCS_Channel_2.Type = (byte)((RxData[18] & 0xf0) >> 4);
      //20 - Produced Signal Channel 3 byte 0
      copyTo.PCS_Channel_3.Zone = RxData[19];
      //21 - Produced Signal Channel 3 byte 1
      copyTo.PCS_Channel_3.Signal = (System_Signal_Channel_e)(RxData[20] & 0x0f);
      copyTo.PCS_Channel_3.Type = (byte)((RxData[20] & 0xf0) >> 4);
      //22 - Produced Signal Channel 4 byte 0
      copyTo.PCS_Channel_4.Zone = RxData[21];
      //23 - Produced Signal Channel 4 byte 1
      copyTo.PCS_Channel_4.Signal = (System_Signal_Channel_e)(RxData[22] & 0x0f);
      copyTo.PCS_Channel_4.Type = (byte)((RxData[22] & 0xf0) >> 4);
      //24 - Produced Signal Settings Byte0
      copyTo.PSS_Channel_3 = (Produced_Signal_Source_e)((RxData[23] & 0x0F));
      copyTo.PSS_Channel_4 = (Produced_Signal_Source_e)((RxData[23] & 0xF0) >> 4);
      //25- Produced Signal Settings Byte1
      copyTo.PSS_Aux_Port_Output = (Produced_Signal_Source_e)((RxData[24] & 0x0F));
      // In byte 24, bit 6 alone is NBEZ and bit 7 is the aux port polarity.
      copyTo.Clone_Copy_Protect = (Enable_Type_e)((RxData[24] & 0x10) >> 4);
      copyTo.SWD_Parameter_Protect = (Enable_Type_e)((RxData[24] & 0x20) >> 5);
      copyTo.NBEZ_Brake_Zone = (Enable_Type_e)((RxData[24] & 0x40) >> 6);
      copyTo.PSS_Aux_Port_Polarity = (Inverted_Type_e)((RxData[24] & 0x80) >> 7);
      // 26 - Logic Routing Byte 0 
      copyTo.ZCS_Slug_Mode_Source = (Control_Signal_Source_e)RxData[25];
      // 27 - Logic Routing Byte 1 
      copyTo.ZCS_Zone_Kill_Source = (Control_Signal_Source_e)RxData[26];
      // 28 - Logic Routing Byte 2
      copyTo.ZCS_Direction_Source = (Control_Signal_Source_e)RxData[27];
      // 29 - Logic Routing Byte 3 
      copyTo.ZCS_Xdcr_ChB_Source = (Control_Signal_Source_e)RxData[28];
      // 30 - Logic Routing Byte 4
      copyTo.ZCS_Logic_Block_Source = (Control_Signal_Source_e)RxData[29];
      // 31 - Logic Routing Byte 5
      copyTo.ZCS_Zone_Wake_Up_Source = (Control_Signal_Source_e)RxData[30];
      // 32 - Logic Routing Byte 6
      copyTo.ZCS_Slug_Mode_Polarity = (Inverted_Type_e)(RxData[31] & 0x01);
      copyTo.ZCS_Zone_Kill_Polarity = (Inverted_Type_e)((RxData[31] & 0x02) >> 1);
      copyTo.ZCS_Direction_Polarity = (Inverted_Type_e)((RxData[31] & 0x04) >> 2);
      copyTo.ZCS_Xdcr_Chb_Polarity = (Inverted_Type_e)((RxData[31] & 0x08) >> 3);
      copyTo.ZCS_Logic_Block_Polarity = (Inverted_Type_e)((RxData[31] & 0x10) >> 4);
      copyTo.ZCS_Zone_Wake_Up_Polarity = (Inverted_Type_e)((RxData[31] & 0x20) >> 5);
      // Bits 6 and 7 of byte 31 carry PSS channel 2 and 3 polarities. The last reads are four
      // 4-byte values at 32, 36, 40 and 44, so RxData must hold at least 48 bytes.
      copyTo.PSS_Channel_2_Polarity = (Inverted_Type_e)((RxData[31] & 0x40) >> 6);
      copyTo.PSS_Channel_3_Polarity = (Inverted_Type_e)((RxData[31] & 0x80) >> 7);
      // 33 - byte Divert ID 1
      copyTo.Divert_ID_1 = BitConverter.ToUInt32(RxData, 32);
      // 34 - byte Divert ID 1
      // 35 - byte Divert ID 1
      // 36 - byte Divert ID 1
      // 37 - byte Divert ID 2
      copyTo.Divert_ID_2 = BitConverter.ToUInt32(RxData, 36);
      // 38 - byte Divert ID 2
      // 39 - byte Divert ID 2
      // 40 - byte Divert ID 2
      // 41 - byte Divert Mask 1
      copyTo.Divert_Mask_1 = BitConverter.ToUInt32(RxData, 40);
      // 42 - byte Divert Mask 1
      // 43 - byte Divert Mask 1
      // 44 - byte Divert Mask 1
      // 45 - byte Divert Mask 2
      copyTo.Divert_Mask_2 = BitConverter.ToUInt32(RxData, 44);
      // 46 - byte Divert Mask 2
      // 47 - byte Divert Mask 2
      // 48 - byte Divert Mask 2

    }


    #region SetOpsForBlocksMap

    /// <summary>
    /// Returns true when MainWindow.dualZoneController's Module_Logic_Block_Object and
    /// Offline_Module_Logic_Block_Object serialize to different write frames. Both are packed with
    /// zone 1 and the map's ConnectedDZCId, so the routing bytes match and only logic data can
    /// differ. An exception is logged, and false is returned unless a difference was found first.
    /// </summary>
    bool CompareLogicBlockObjects()
    {
      bool notSame = false;
      try
      {
        byte[] TxData = new byte[256];
        // Builds the frame into a fresh 256-byte buffer. The writer clears through index 68, which
        // this size allows.
        Write_Logic_Block_Object_To_Module(ref TxData, 1, ref MainWindow.dualZoneController.Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId);
        // Keeps LEN + 5 = 68 bytes, indices 0-67. That covers all 55 logic-block bytes at 4-58
        // plus part of the zero fill.
        Array.Resize(ref TxData, (TxData[LEN] + 5));    // 5 bytes of framing        
        byte[] TxData1 = TxData;
        // A new buffer is needed because TxData1 refers to the same resized array. Writing the
        // second frame into it would overwrite the first.
        TxData = new byte[256];
        Write_Logic_Block_Object_To_Module(ref TxData, 1, ref MainWindow.dualZoneController.Offline_Module_Logic_Block_Object, MainWindow.systemMap.ConnectedDZCId);
        Array.Resize(ref TxData, (TxData[LEN] + 5));    // 5 bytes of framing
        byte[] TxData2 = TxData;
        // Both arrays are 68 bytes, since LEN is always 0x3F. The loop stops at the first
        // differing byte.
        for (int i = 0; i < TxData1.Length; i++)
        {
          if (TxData1[i] != TxData2[i])
          {
            notSame = true;
            break;
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CompareLogicBlockObjects - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }
      return notSame;
    }

    #endregion SetOpsForBlocksMap


    #region Logic Block Object




    /// <summary>
    /// Unpacks five logic blocks of 11 bytes each from RxData[3..57]. Each block has nine flag
    /// bytes (set mask and pattern, clear mask and pattern, state mask and pattern, output delay,
    /// output state, flags), with bit k going to D_k, then a 16-bit timer. Block n starts at 3 +
    /// 11n. 55 bytes equals the LEN 0x37 that ReadLogicBlocksFromZone checks. There is no handler.
    /// </summary>
    public void Copy_Response_To_Logic_Block_Object(ref byte[] RxData, ref EZPLus_Logic_Block_Object copyTo)
    {
      copyTo.Logic_Block_0.SetMask_D0 = Convert.ToBoolean(RxData[3] & 0x01);
      copyTo.Logic_Block_0.SetMask_D1 = Convert.ToBoolean(RxData[3] & 0x02);
      copyTo.Logic_Block_0.SetMask_D2 = Convert.ToBoolean(RxData[3] & 0x04);
      copyTo.Logic_Block_0.SetMask_D3 = Convert.ToBoolean(RxData[3] & 0x08);
      copyTo.Logic_Block_0.SetMask_D4 = Convert.ToBoolean(RxData[3] & 0x10);
      copyTo.Logic_Block_0.SetMask_D5 = Convert.ToBoolean(RxData[3] & 0x20);
      copyTo.Logic_Block_0.SetMask_D6 = Convert.ToBoolean(RxData[3] & 0x40);
      copyTo.Logic_Block_0.SetMask_D7 = Convert.ToBoolean(RxData[3] & 0x80);

      copyTo.Logic_Block_0.SetPattern_D0 = Convert.ToBoolean(RxData[4] & 0x01);
      copyTo.Logic_Block_0.SetPattern_D1 = Convert.ToBoolean(RxData[4] & 0x02);
      copyTo.Logic_Block_0.SetPattern_D2 = Convert.ToBoolean(RxData[4] & 0x04);
      copyTo.Logic_Block_0.SetPattern_D3 = Convert.ToBoolean(RxData[4] & 0x08);
      copyTo.Logic_Block_0.SetPattern_D4 = Convert.ToBoolean(RxData[4] & 0x10);
      copyTo.Logic_Block_0.SetPattern_D5 = Convert.ToBoolean(RxData[4] & 0x20);
      copyTo.Logic_Block_0.SetPattern_D6 = Convert.ToBoolean(RxData[4] & 0x40);
      copyTo.Logic_Block_0.SetPattern_D7 = Convert.ToBoolean(RxData[4] & 0x80);

      copyTo.Logic_Block_0.ClearMask_D0 = Convert.ToBoolean(RxData[5] & 0x01);
      copyTo.Logic_Block_0.ClearMask_D1 = Convert.ToBoolean(RxData[5] & 0x02);
      copyTo.Logic_Block_0.ClearMask_D2 = Convert.ToBoolean(RxData[5] & 0x04);
      copyTo.Logic_Block_0.ClearMask_D3 = Convert.ToBoolean(RxData[5] & 0x08);
      copyTo.Logic_Block_0.ClearMask_D4 = Convert.ToBoolean(RxData[5] & 0x10);
      copyTo.Logic_Block_0.ClearMask_D5 = Convert.ToBoolean(RxData[5] & 0x20);
      copyTo.Logic_Block_0.ClearMask_D6 = Convert.ToBoolean(RxData[5] & 0x40);
      copyTo.Logic_Block_0.ClearMask_D7 = Convert.ToBoolean(RxData[5] & 0x80);

      copyTo.Logic_Block_0.ClearPattern_D0 = Convert.ToBoolean(RxData[6] & 0x01);
      copyTo.Logic_Block_0.ClearPattern_D1 = Convert.ToBoolean(RxData[6] & 0x02);
      copyTo.Logic_Block_0.ClearPattern_D2 = Convert.ToBoolean(RxData[6] & 0x04);
      copyTo.Logic_Block_0.ClearPattern_D3 = Convert.ToBoolean(RxData[6] & 0x08);
      copyTo.Logic_Block_0.ClearPattern_D4 = Convert.ToBoolean(RxData[6] & 0x10);
      copyTo.Logic_Block_0.ClearPattern_D5 = Convert.ToBoolean(RxData[6] & 0x20);
      copyTo.Logic_Block_0.ClearPattern_D6 = Convert.ToBoolean(RxData[6] & 0x40);
      copyTo.Logic_Block_0.ClearPattern_D7 = Convert.ToBoolean(RxData[6] & 0x80);

      copyTo.Logic_Block_0.StateMask_D0 = Convert.ToBoolean(RxData[7] & 0x01);
      copyTo.Logic_Block_0.StateMask_D1 = Convert.ToBoolean(RxData[7] & 0x02);
      copyTo.Logic_Block_0.StateMask_D2 = Convert.ToBoolean(RxData[7] & 0x04);
      copyTo.Logic_Block_0.StateMask_D3 = Convert.ToBoolean(RxData[7] & 0x08);
      copyTo.Logic_Block_0.StateMask_D4 = Convert.ToBoolean(RxData[7] & 0x10);
      copyTo.Logic_Block_0.StateMask_D5 = Convert.ToBoolean(RxData[7] & 0x20);
      copyTo.Logic_Block_0.StateMask_D6 = Convert.ToBoolean(RxData[7] & 0x40);
      copyTo.Logic_Block_0.StateMask_D7 = Convert.ToBoolean(RxData[7] & 0x80);

      copyTo.Logic_Block_0.StatePattern_D0 = Convert.ToBoolean(RxData[8] & 0x01);
      copyTo.Logic_Block_0.StatePattern_D1 = Convert.ToBoolean(RxData[8] & 0x02);
      copyTo.Logic_Block_0.StatePattern_D2 = Convert.ToBoolean(RxData[8] & 0x04);
      copyTo.Logic_Block_0.StatePattern_D3 = Convert.ToBoolean(RxData[8] & 0x08);
      copyTo.Logic_Block_0.StatePattern_D4 = Convert.ToBoolean(RxData[8] & 0x10);
      copyTo.Logic_Block_0.StatePattern_D5 = Convert.ToBoolean(RxData[8] & 0x20);
      copyTo.Logic_Block_0.StatePattern_D6 = Convert.ToBoolean(RxData[8] & 0x40);
      copyTo.Logic_Block_0.StatePattern_D7 = Convert.ToBoolean(RxData[8] & 0x80);

      copyTo.Logic_Block_0.OutputDelay_D0 = Convert.ToBoolean(RxData[9] & 0x01);
      copyTo.Logic_Block_0.OutputDelay_D1 = Convert.ToBoolean(RxData[9] & 0x02);
      copyTo.Logic_Block_0.OutputDelay_D2 = Convert.ToBoolean(RxData[9] & 0x04);
      copyTo.Logic_Block_0.OutputDelay_D3 = Convert.ToBoolean(RxData[9] & 0x08);
      copyTo.Logic_Block_0.OutputDelay_D4 = Convert.ToBoolean(RxData[9] & 0x10);
      copyTo.Logic_Block_0.OutputDelay_D5 = Convert.ToBoolean(RxData[9] & 0x20);
      copyTo.Logic_Block_0.OutputDelay_D6 = Convert.ToBoolean(RxData[9] & 0x40);
      copyTo.Logic_Block_0.OutputDelay_D7 = Convert.ToBoolean(RxData[9] & 0x80);

      copyTo.Logic_Block_0.OutputState_D0 = Convert.ToBoolean(RxData[10] & 0x01);
      copyTo.Logic_Block_0.OutputState_D1 = Convert.ToBoolean(RxData[10] & 0x02);
      copyTo.Logic_Block_0.OutputState_D2 = Convert.ToBoolean(RxData[10] & 0x04);
      copyTo.Logic_Block_0.OutputState_D3 = Convert.ToBoolean(RxData[10] & 0x08);
      copyTo.Logic_Block_0.OutputState_D4 = Convert.ToBoolean(RxData[10] & 0x10);
      copyTo.Logic_Block_0.OutputState_D5 = Convert.ToBoolean(RxData[10] & 0x20);
      copyTo.Logic_Block_0.OutputState_D6 = Convert.ToBoolean(RxData[10] & 0x40);
      copyTo.Logic_Block_0.OutputState_D7 = Convert.ToBoolean(RxData[10] & 0x80);

      copyTo.Logic_Block_0.Flags_D0 = Convert.ToBoolean(RxData[11] & 0x01);
      copyTo.Logic_Block_0.Flags_D1 = Convert.ToBoolean(RxData[11] & 0x02);
      copyTo.Logic_Block_0.Flags_D2 = Convert.ToBoolean(RxData[11] & 0x04);
      copyTo.Logic_Block_0.Flags_D3 = Convert.ToBoolean(RxData[11] & 0x08);
      copyTo.Logic_Block_0.Flags_D4 = Convert.ToBoolean(RxData[11] & 0x10);
      copyTo.Logic_Block_0.Flags_D5 = Convert.ToBoolean(RxData[11] & 0x20);
      copyTo.Logic_Block_0.Flags_D6 = Convert.ToBoolean(RxData[11] & 0x40);
      copyTo.Logic_Block_0.Flags_D7 = Convert.ToBoolean(RxData[11] & 0x80);
      // The timer comes from bytes 12-13 through Get16U in host order. Convert.ToUInt16 cannot
      // overflow, since the value is already 0-65535.
      copyTo.Logic_Block_0.Timer = Convert.ToUInt16(Get16U(RxData, 12));

      // Block 1 starts at 14 = 3 + 11 and repeats the same nine-flag-byte layout.
      copyTo.Logic_Block_1.SetMask_D0 = Convert.ToBoolean(RxData[14] & 0x01);
      copyTo.Logic_Block_1.SetMask_D1 = Convert.ToBoolean(RxData[14] & 0x02);
      copyTo.Logic_Block_1.SetMask_D2 = Convert.ToBoolean(RxData[14] & 0x04);
      copyTo.Logic_Block_1.SetMask_D3 = Convert.ToBoolean(RxData[14] & 0x08);
      copyTo.Logic_Block_1.SetMask_D4 = Convert.ToBoolean(RxData[14] & 0x10);
      copyTo.Logic_Block_1.SetMask_D5 = Convert.ToBoolean(RxData[14] & 0x20);
      copyTo.Logic_Block_1.SetMask_D6 = Convert.ToBoolean(RxData[14] & 0x40);
      copyTo.Logic_Block_1.SetMask_D7 = Convert.ToBoolean(RxData[14] & 0x80);

      copyTo.Logic_Block_1.SetPattern_D0 = Convert.ToBoolean(RxData[15] & 0x01);
      copyTo.Logic_Block_1.SetPattern_D1 = Convert.ToBoolean(RxData[15] & 0x02);
      copyTo.Logic_Block_1.SetPattern_D2 = Convert.ToBoolean(RxData[15] & 0x04);
      copyTo.Logic_Block_1.SetPattern_D3 = Convert.ToBoolean(RxData[15] & 0x08);
      copyTo.Logic_Block_1.SetPattern_D4 = Convert.ToBoolean(RxData[15] & 0x10);
      copyTo.Logic_Block_1.SetPattern_D5 = Convert.ToBoolean(RxData[15] & 0x20);
      copyTo.Logic_Block_1.SetPattern_D6 = Convert.ToBoolean(RxData[15] & 0x40);
      copyTo.Logic_Block_1.SetPattern_D7 = Convert.ToBoolean(RxData[15] & 0x80);

      copyTo.Logic_Block_1.ClearMask_D0 = Convert.ToBoolean(RxData[16] & 0x01);
      copyTo.Logic_Block_1.ClearMask_D1 = Convert.ToBoolean(RxData[16] & 0x02);
      copyTo.Logic_Block_1.ClearMask_D2 = Convert.ToBoolean(RxData[16] & 0x04);
      copyTo.Logic_Block_1.ClearMask_D3 = Convert.ToBoolean(RxData[16] & 0x08);
      copyTo.Logic_Block_1.ClearMask_D4 = Convert.ToBoolean(RxData[16] & 0x10);
      copyTo.Logic_Block_1.ClearMask_D5 = Convert.ToBoolean(RxData[16] & 0x20);
      copyTo.Logic_Block_1.ClearMask_D6 = Convert.ToBoolean(RxData[16] & 0x40);
      copyTo.Logic_Block_1.ClearMask_D7 = Convert.ToBoolean(RxData[16] & 0x80);

      copyTo.Logic_Block_1.ClearPattern_D0 = Convert.ToBoolean(RxData[17] & 0x01);
      copyTo.Logic_Block_1.ClearPattern_D1 = Convert.ToBoolean(RxData[17] & 0x02);
      copyTo.Logic_Block_1.ClearPattern_D2 = Convert.ToBoolean(RxData[17] & 0x04);
      copyTo.Logic_Block_1.ClearPattern_D3 = Convert.ToBoolean(RxData[17] & 0x08);
      copyTo.Logic_Block_1.ClearPattern_D4 = Convert.ToBoolean(RxData[17] & 0x10);
      copyTo.Logic_Block_1.ClearPattern_D5 = Convert.ToBoolean(RxData[17] & 0x20);
      copyTo.Logic_Block_1.ClearPattern_D6 = Convert.ToBoolean(RxData[17] & 0x40);
      copyTo.Logic_Block_1.ClearPattern_D7 = Convert.ToBoolean(RxData[17] & 0x80);

      copyTo.Logic_Block_1.StateMask_D0 = Convert.ToBoolean(RxData[18] & 0x01);
      copyTo.Logic_Block_1.StateMask_D1 = Convert.ToBoolean(RxData[18] & 0x02);
      copyTo.Logic_Block_1.StateMask_D2 = Convert.ToBoolean(RxData[18] & 0x04);
      copyTo.Logic_Block_1.StateMask_D3 = Convert.ToBoolean(RxData[18] & 0x08);
      copyTo.Logic_Block_1.StateMask_D4 = Convert.ToBoolean(RxData[18] & 0x10);
      copyTo.Logic_Block_1.StateMask_D5 = Convert.ToBoolean(RxData[18] & 0x20);
      copyTo.Logic_Block_1.StateMask_D6 = Convert.ToBoolean(RxData[18] & 0x40);
      copyTo.Logic_Block_1.StateMask_D7 = Convert.ToBoolean(RxData[18] & 0x80);

      copyTo.Logic_Block_1.StatePattern_D0 = Convert.ToBoolean(RxData[19] & 0x01);
      copyTo.Logic_Block_1.StatePattern_D1 = Convert.ToBoolean(RxData[19] & 0x02);
      copyTo.Logic_Block_1.StatePattern_D2 = Convert.ToBoolean(RxData[19] & 0x04);
      copyTo.Logic_Block_1.StatePattern_D3 = Convert.ToBoolean(RxData[19] & 0x08);
      copyTo.Logic_Block_1.StatePattern_D4 = Convert.ToBoolean(RxData[19] & 0x10);
      copyTo.Logic_Block_1.StatePattern_D5 = Convert.ToBoolean(RxData[19] & 0x20);
      copyTo.Logic_Block_1.StatePattern_D6 = Convert.ToBoolean(RxData[19] & 0x40);
      copyTo.Logic_Block_1.StatePattern_D7 = Convert.ToBoolean(RxData[19] & 0x80);

      copyTo.Logic_Block_1.OutputDelay_D0 = Convert.ToBoolean(RxData[20] & 0x01);
      copyTo.Logic_Block_1.OutputDelay_D1 = Convert.ToBoolean(RxData[20] & 0x02);
      copyTo.Logic_Block_1.OutputDelay_D2 = Convert.ToBoolean(RxData[20] & 0x04);
      copyTo.Logic_Block_1.OutputDelay_D3 = Convert.ToBoolean(RxData[20] & 0x08);
      copyTo.Logic_Block_1.OutputDelay_D4 = Convert.ToBoolean(RxData[20] & 0x10);
      copyTo.Logic_Block_1.OutputDelay_D5 = Convert.ToBoolean(RxData[20] & 0x20);
      copyTo.Logic_Block_1.OutputDelay_D6 = Convert.ToBoolean(RxData[20] & 0x40);
      copyTo.Logic_Block_1.OutputDelay_D7 = Convert.ToBoolean(RxData[20] & 0x80);

      copyTo.Logic_Block_1.OutputState_D0 = Convert.ToBoolean(RxData[21] & 0x01);
      copyTo.Logic_Block_1.OutputState_D1 = Convert.ToBoolean(RxData[21] & 0x02);
      copyTo.Logic_Block_1.OutputState_D2 = Convert.ToBoolean(RxData[21] & 0x04);
      copyTo.Logic_Block_1.OutputState_D3 = Convert.ToBoolean(RxData[21] & 0x08);
      copyTo.Logic_Block_1.OutputState_D4 = Convert.ToBoolean(RxData[21] & 0x10);
      copyTo.Logic_Block_1.OutputState_D5 = Convert.ToBoolean(RxData[21] & 0x20);
      copyTo.Logic_Block_1.OutputState_D6 = Convert.ToBoolean(RxData[21] & 0x40);
      copyTo.Logic_Block_1.OutputState_D7 = Convert.ToBoolean(RxData[21] & 0x80);

      copyTo.Logic_Block_1.Flags_D0 = Convert.ToBoolean(RxData[22] & 0x01);
      copyTo.Logic_Block_1.Flags_D1 = Convert.ToBoolean(RxData[22] & 0x02);
      copyTo.Logic_Block_1.Flags_D2 = Convert.ToBoolean(RxData[22] & 0x04);
      copyTo.Logic_Block_1.Flags_D3 = Convert.ToBoolean(RxData[22] & 0x08);
      copyTo.Logic_Block_1.Flags_D4 = Convert.ToBoolean(RxData[22] & 0x10);
      copyTo.Logic_Block_1.Flags_D5 = Convert.ToBoolean(RxData[22] & 0x20);
      copyTo.Logic_Block_1.Flags_D6 = Convert.ToBoolean(RxData[22] & 0x40);
      copyTo.Logic_Block_1.Flags_D7 = Convert.ToBoolean(RxData[22] & 0x80);
      // Block 1's timer is bytes 23-24.
      copyTo.Logic_Block_1.Timer = Convert.ToUInt16(Get16U(RxData, 23));

      // Block 2 starts at 25.
      copyTo.Logic_Block_2.SetMask_D0 = Convert.ToBoolean(RxData[25] & 0x01);
      copyTo.Logic_Block_2.SetMask_D1 = Convert.ToBoolean(RxData[25] & 0x02);
      copyTo.Logic_Block_2.SetMask_D2 = Convert.ToBoolean(RxData[25] & 0x04);
      copyTo.Logic_Block_2.SetMask_D3 = Convert.ToBoolean(RxData[25] & 0x08);
      copyTo.Logic_Block_2.SetMask_D4 = Convert.ToBoolean(RxData[25] & 0x10);
      copyTo.Logic_Block_2.SetMask_D5 = Convert.ToBoolean(RxData[25] & 0x20);
      copyTo.Logic_Block_2.SetMask_D6 = Convert.ToBoolean(RxData[25] & 0x40);
      copyTo.Logic_Block_2.SetMask_D7 = Convert.ToBoolean(RxData[25] & 0x80);

      copyTo.Logic_Block_2.SetPattern_D0 = Convert.ToBoolean(RxData[26] & 0x01);
      copyTo.Logic_Block_2.SetPattern_D1 = Convert.ToBoolean(RxData[26] & 0x02);
      copyTo.Logic_Block_2.SetPattern_D2 = Convert.ToBoolean(RxData[26] & 0x04);
      copyTo.Logic_Block_2.SetPattern_D3 = Convert.ToBoolean(RxData[26] & 0x08);
      copyTo.Logic_Block_2.SetPattern_D4 = Convert.ToBoolean(RxData[26] & 0x10);
      copyTo.Logic_Block_2.SetPattern_D5 = Convert.ToBoolean(RxData[26] & 0x20);
      copyTo.Logic_Block_2.SetPattern_D6 = Convert.ToBoolean(RxData[26] & 0x40);
      copyTo.Logic_Block_2.SetPattern_D7 = Convert.ToBoolean(RxData[26] & 0x80);

      copyTo.Logic_Block_2.ClearMask_D0 = Convert.ToBoolean(RxData[27] & 0x01);
      copyTo.Logic_Block_2.ClearMask_D1 = Convert.ToBoolean(RxData[27] & 0x02);
      copyTo.Logic_Block_2.ClearMask_D2 = Convert.ToBoolean(RxData[27] & 0x04);
      copyTo.Logic_Block_2.ClearMask_D3 = Convert.ToBoolean(RxData[27] & 0x08);
      copyTo.Logic_Block_2.ClearMask_D4 = Convert.ToBoolean(RxData[27] & 0x10);
      copyTo.Logic_Block_2.ClearMask_D5 = Convert.ToBoolean(RxData[27] & 0x20);
      copyTo.Logic_Block_2.ClearMask_D6 = Convert.ToBoolean(RxData[27] & 0x40);
      copyTo.Logic_Block_2.ClearMask_D7 = Convert.ToBoolean(RxData[27] & 0x80);

      copyTo.Logic_Block_2.ClearPattern_D0 = Convert.ToBoolean(RxData[28] & 0x01);
      copyTo.Logic_Block_2.ClearPattern_D1 = Convert.ToBoolean(RxData[28] & 0x02);
      copyTo.Logic_Block_2.ClearPattern_D2 = Convert.ToBoolean(RxData[28] & 0x04);
      copyTo.Logic_Block_2.ClearPattern_D3 = Convert.ToBoolean(RxData[28] & 0x08);
      copyTo.Logic_Block_2.ClearPattern_D4 = Convert.ToBoolean(RxData[28] & 0x10);
      copyTo.Logic_Block_2.ClearPattern_D5 = Convert.ToBoolean(RxData[28] & 0x20);
      copyTo.Logic_Block_2.ClearPattern_D6 = Convert.ToBoolean(RxData[28] & 0x40);
      copyTo.Logic_Block_2.ClearPattern_D7 = Convert.ToBoolean(RxData[28] & 0x80);

      copyTo.Logic_Block_2.StateMask_D0 = Convert.ToBoolean(RxData[29] & 0x01);
      copyTo.Logic_Block_2.StateMask_D1 = Convert.ToBoolean(RxData[29] & 0x02);
      copyTo.Logic_Block_2.StateMask_D2 = Convert.ToBoolean(RxData[29] & 0x04);
      copyTo.Logic_Block_2.StateMask_D3 = Convert.ToBoolean(RxData[29] & 0x08);
      copyTo.Logic_Block_2.StateMask_D4 = Convert.ToBoolean(RxData[29] & 0x10);
      copyTo.Logic_Block_2.StateMask_D5 = Convert.ToBoolean(RxData[29] & 0x20);
      copyTo.Logic_Block_2.StateMask_D6 = Convert.ToBoolean(RxData[29] & 0x40);
      copyTo.Logic_Block_2.StateMask_D7 = Convert.ToBoolean(RxData[29] & 0x80);

      copyTo.Logic_Block_2.StatePattern_D0 = Convert.ToBoolean(RxData[30] & 0x01);
      copyTo.Logic_Block_2.StatePattern_D1 = Convert.ToBoolean(RxData[30] & 0x02);
      copyTo.Logic_Block_2.StatePattern_D2 = Convert.ToBoolean(RxData[30] & 0x04);
      copyTo.Logic_Block_2.StatePattern_D3 = Convert.ToBoolean(RxData[30] & 0x08);
      copyTo.Logic_Block_2.StatePattern_D4 = Convert.ToBoolean(RxData[30] & 0x10);
      copyTo.Logic_Block_2.StatePattern_D5 = Convert.ToBoolean(RxData[30] & 0x20);
      copyTo.Logic_Block_2.StatePattern_D6 = Convert.ToBoolean(RxData[30] & 0x40);
      copyTo.Logic_Block_2.StatePattern_D7 = Convert.ToBoolean(RxData[30] & 0x80);

      copyTo.Logic_Block_2.OutputDelay_D0 = Convert.ToBoolean(RxData[31] & 0x01);
      copyTo.Logic_Block_2.OutputDelay_D1 = Convert.ToBoolean(RxData[31] & 0x02);
      copyTo.Logic_Block_2.OutputDelay_D2 = Convert.ToBoolean(RxData[31] & 0x04);
      copyTo.Logic_Block_2.OutputDelay_D3 = Convert.ToBoolean(RxData[31] & 0x08);
      copyTo.Logic_Block_2.OutputDelay_D4 = Convert.ToBoolean(RxData[31] & 0x10);
      copyTo.Logic_Block_2.OutputDelay_D5 = Convert.ToBoolean(RxData[31] & 0x20);
      copyTo.Logic_Block_2.OutputDelay_D6 = Convert.ToBoolean(RxData[31] & 0x40);
      copyTo.Logic_Block_2.OutputDelay_D7 = Convert.ToBoolean(RxData[31] & 0x80);

      copyTo.Logic_Block_2.OutputState_D0 = Convert.ToBoolean(RxData[32] & 0x01);
      copyTo.Logic_Block_2.OutputState_D1 = Convert.ToBoolean(RxData[32] & 0x02);
      copyTo.Logic_Block_2.OutputState_D2 = Convert.ToBoolean(RxData[32] & 0x04);
      copyTo.Logic_Block_2.OutputState_D3 = Convert.ToBoolean(RxData[32] & 0x08);
      copyTo.Logic_Block_2.OutputState_D4 = Convert.ToBoolean(RxData[32] & 0x10);
      copyTo.Logic_Block_2.OutputState_D5 = Convert.ToBoolean(RxData[32] & 0x20);
      copyTo.Logic_Block_2.OutputState_D6 = Convert.ToBoolean(RxData[32] & 0x40);
      copyTo.Logic_Block_2.OutputState_D7 = Convert.ToBoolean(RxData[32] & 0x80);

      copyTo.Logic_Block_2.Flags_D0 = Convert.ToBoolean(RxData[33] & 0x01);
      copyTo.Logic_Block_2.Flags_D1 = Convert.ToBoolean(RxData[33] & 0x02);
      copyTo.Logic_Block_2.Flags_D2 = Convert.ToBoolean(RxData[33] & 0x04);
      copyTo.Logic_Block_2.Flags_D3 = Convert.ToBoolean(RxData[33] & 0x08);
      copyTo.Logic_Block_2.Flags_D4 = Convert.ToBoolean(RxData[33] & 0x10);
      copyTo.Logic_Block_2.Flags_D5 = Convert.ToBoolean(RxData[33] & 0x20);
      copyTo.Logic_Block_2.Flags_D6 = Convert.ToBoolean(RxData[33] & 0x40);
      copyTo.Logic_Block_2.Flags_D7 = Convert.ToBoolean(RxData[33] & 0x80);
      copyTo.Logic_Block_2.Timer = Convert.ToUInt16(Get16U(RxData, 34));

      // Block 3 starts at 36.
      copyTo.Logic_Block_3.SetMask_D0 = Convert.ToBoolean(RxData[36] & 0x01);
      copyTo.Logic_Block_3.SetMask_D1 = Convert.ToBoolean(RxData[36] & 0x02);
      copyTo.Logic_Block_3.SetMask_D2 = Convert.ToBoolean(RxData[36] & 0x04);
      copyTo.Logic_Block_3.SetMask_D3 = Convert.ToBoolean(RxData[36] & 0x08);
      copyTo.Logic_Block_3.SetMask_D4 = Convert.ToBoolean(RxData[36] & 0x10);
      copyTo.Logic_Block_3.SetMask_D5 = Convert.ToBoolean(RxData[36] & 0x20);
      copyTo.Logic_Block_3.SetMask_D6 = Convert.ToBoolean(RxData[36] & 0x40);
      copyTo.Logic_Block_3.SetMask_D7 = Convert.ToBoolean(RxData[36] & 0x80);

      copyTo.Logic_Block_3.SetPattern_D0 = Convert.ToBoolean(RxData[37] & 0x01);
      copyTo.Logic_Block_3.SetPattern_D1 = Convert.ToBoolean(RxData[37] & 0x02);
      copyTo.Logic_Block_3.SetPattern_D2 = Convert.ToBoolean(RxData[37] & 0x04);
      copyTo.Logic_Block_3.SetPattern_D3 = Convert.ToBoolean(RxData[37] & 0x08);
      copyTo.Logic_Block_3.SetPattern_D4 = Convert.ToBoolean(RxData[37] & 0x10);
      copyTo.Logic_Block_3.SetPattern_D5 = Convert.ToBoolean(RxData[37] & 0x20);
      copyTo.Logic_Block_3.SetPattern_D6 = Convert.ToBoolean(RxData[37] & 0x40);
      copyTo.Logic_Block_3.SetPattern_D7 = Convert.ToBoolean(RxData[37] & 0x80);

      copyTo.Logic_Block_3.ClearMask_D0 = Convert.ToBoolean(RxData[38] & 0x01);
      copyTo.Logic_Block_3.ClearMask_D1 = Convert.ToBoolean(RxData[38] & 0x02);
      copyTo.Logic_Block_3.ClearMask_D2 = Convert.ToBoolean(RxData[38] & 0x04);
      copyTo.Logic_Block_3.ClearMask_D3 = Convert.ToBoolean(RxData[38] & 0x08);
      copyTo.Logic_Block_3.ClearMask_D4 = Convert.ToBoolean(RxData[38] & 0x10);
      copyTo.Logic_Block_3.ClearMask_D5 = Convert.ToBoolean(RxData[38] & 0x20);
      copyTo.Logic_Block_3.ClearMask_D6 = Convert.ToBoolean(RxData[38] & 0x40);
      copyTo.Logic_Block_3.ClearMask_D7 = Convert.ToBoolean(RxData[38] & 0x80);

      copyTo.Logic_Block_3.ClearPattern_D0 = Convert.ToBoolean(RxData[39] & 0x01);
      copyTo.Logic_Block_3.ClearPattern_D1 = Convert.ToBoolean(RxData[39] & 0x02);
      copyTo.Logic_Block_3.ClearPattern_D2 = Convert.ToBoolean(RxData[39] & 0x04);
      copyTo.Logic_Block_3.ClearPattern_D3 = Convert.ToBoolean(RxData[39] & 0x08);
      copyTo.Logic_Block_3.ClearPattern_D4 = Convert.ToBoolean(RxData[39] & 0x10);
      copyTo.Logic_Block_3.ClearPattern_D5 = Convert.ToBoolean(RxData[39] & 0x20);
      copyTo.Logic_Block_3.ClearPattern_D6 = Convert.ToBoolean(RxData[39] & 0x40);
      copyTo.Logic_Block_3.ClearPattern_D7 = Convert.ToBoolean(RxData[39] & 0x80);

      copyTo.Logic_Block_3.StateMask_D0 = Convert.ToBoolean(RxData[40] & 0x01);
      copyTo.Logic_Block_3.StateMask_D1 = Convert.ToBoolean(RxData[40] & 0x02);
      copyTo.Logic_Block_3.StateMask_D2 = Convert.ToBoolean(RxData[40] & 0x04);
      copyTo.Logic_Block_3.StateMask_D3 = Convert.ToBoolean(RxData[40] & 0x08);
      copyTo.Logic_Block_3.StateMask_D4 = Convert.ToBoolean(RxData[40] & 0x10);
      copyTo.Logic_Block_3.StateMask_D5 = Convert.ToBoolean(RxData[40] & 0x20);
      copyTo.Logic_Block_3.StateMask_D6 = Convert.ToBoolean(RxData[40] & 0x40);
      copyTo.Logic_Block_3.StateMask_D7 = Convert.ToBoolean(RxData[40] & 0x80);

      copyTo.Logic_Block_3.StatePattern_D0 = Convert.ToBoolean(RxData[41] & 0x01);
      copyTo.Logic_Block_3.StatePattern_D1 = Convert.ToBoolean(RxData[41] & 0x02);
      copyTo.Logic_Block_3.StatePattern_D2 = Convert.ToBoolean(RxData[41] & 0x04);
      copyTo.Logic_Block_3.StatePattern_D3 = Convert.ToBoolean(RxData[41] & 0x08);
      copyTo.Logic_Block_3.StatePattern_D4 = Convert.ToBoolean(RxData[41] & 0x10);
      copyTo.Logic_Block_3.StatePattern_D5 = Convert.ToBoolean(RxData[41] & 0x20);
      copyTo.Logic_Block_3.StatePattern_D6 = Convert.ToBoolean(RxData[41] & 0x40);
      copyTo.Logic_Block_3.StatePattern_D7 = Convert.ToBoolean(RxData[41] & 0x80);

      copyTo.Logic_Block_3.OutputDelay_D0 = Convert.ToBoolean(RxData[42] & 0x01);
      copyTo.Logic_Block_3.OutputDelay_D1 = Convert.ToBoolean(RxData[42] & 0x02);
      copyTo.Logic_Block_3.OutputDelay_D2 = Convert.ToBoolean(RxData[42] & 0x04);
      copyTo.Logic_Block_3.OutputDelay_D3 = Convert.ToBoolean(RxData[42] & 0x08);
      copyTo.Logic_Block_3.OutputDelay_D4 = Convert.ToBoolean(RxData[42] & 0x10);
      copyTo.Logic_Block_3.OutputDelay_D5 = Convert.ToBoolean(RxData[42] & 0x20);
      copyTo.Logic_Block_3.OutputDelay_D6 = Convert.ToBoolean(RxData[42] & 0x40);
      copyTo.Logic_Block_3.OutputDelay_D7 = Convert.ToBoolean(RxData[42] & 0x80);

      copyTo.Logic_Block_3.OutputState_D0 = Convert.ToBoolean(RxData[43] & 0x01);
      copyTo.Logic_Block_3.OutputState_D1 = Convert.ToBoolean(RxData[43] & 0x02);
      copyTo.Logic_Block_3.OutputState_D2 = Convert.ToBoolean(RxData[43] & 0x04);
      copyTo.Logic_Block_3.OutputState_D3 = Convert.ToBoolean(RxData[43] & 0x08);
      copyTo.Logic_Block_3.OutputState_D4 = Convert.ToBoolean(RxData[43] & 0x10);
      copyTo.Logic_Block_3.OutputState_D5 = Convert.ToBoolean(RxData[43] & 0x20);
      copyTo.Logic_Block_3.OutputState_D6 = Convert.ToBoolean(RxData[43] & 0x40);
      copyTo.Logic_Block_3.OutputState_D7 = Convert.ToBoolean(RxData[43] & 0x80);

      copyTo.Logic_Block_3.Flags_D0 = Convert.ToBoolean(RxData[44] & 0x01);
      copyTo.Logic_Block_3.Flags_D1 = Convert.ToBoolean(RxData[44] & 0x02);
      copyTo.Logic_Block_3.Flags_D2 = Convert.ToBoolean(RxData[44] & 0x04);
      copyTo.Logic_Block_3.Flags_D3 = Convert.ToBoolean(RxData[44] & 0x08);
      copyTo.Logic_Block_3.Flags_D4 = Convert.ToBoolean(RxData[44] & 0x10);
      copyTo.Logic_Block_3.Flags_D5 = Convert.ToBoolean(RxData[44] & 0x20);
      copyTo.Logic_Block_3.Flags_D6 = Convert.ToBoolean(RxData[44] & 0x40);
      copyTo.Logic_Block_3.Flags_D7 = Convert.ToBoolean(RxData[44] & 0x80);
      copyTo.Logic_Block_3.Timer = Convert.ToUInt16(Get16U(RxData, 45));

      // Block 4 starts at 47.
      copyTo.Logic_Block_4.SetMask_D0 = Convert.ToBoolean(RxData[47] & 0x01);
      copyTo.Logic_Block_4.SetMask_D1 = Convert.ToBoolean(RxData[47] & 0x02);
      copyTo.Logic_Block_4.SetMask_D2 = Convert.ToBoolean(RxData[47] & 0x04);
      copyTo.Logic_Block_4.SetMask_D3 = Convert.ToBoolean(RxData[47] & 0x08);
      copyTo.Logic_Block_4.SetMask_D4 = Convert.ToBoolean(RxData[47] & 0x10);
      copyTo.Logic_Block_4.SetMask_D5 = Convert.ToBoolean(RxData[47] & 0x20);
      copyTo.Logic_Block_4.SetMask_D6 = Convert.ToBoolean(RxData[47] & 0x40);
      copyTo.Logic_Block_4.SetMask_D7 = Convert.ToBoolean(RxData[47] & 0x80);

      copyTo.Logic_Block_4.SetPattern_D0 = Convert.ToBoolean(RxData[48] & 0x01);
      copyTo.Logic_Block_4.SetPattern_D1 = Convert.ToBoolean(RxData[48] & 0x02);
      copyTo.Logic_Block_4.SetPattern_D2 = Convert.ToBoolean(RxData[48] & 0x04);
      copyTo.Logic_Block_4.SetPattern_D3 = Convert.ToBoolean(RxData[48] & 0x08);
      copyTo.Logic_Block_4.SetPattern_D4 = Convert.ToBoolean(RxData[48] & 0x10);
      copyTo.Logic_Block_4.SetPattern_D5 = Convert.ToBoolean(RxData[48] & 0x20);
      copyTo.Logic_Block_4.SetPattern_D6 = Convert.ToBoolean(RxData[48] & 0x40);
      copyTo.Logic_Block_4.SetPattern_D7 = Convert.ToBoolean(RxData[48] & 0x80);

      copyTo.Logic_Block_4.ClearMask_D0 = Convert.ToBoolean(RxData[49] & 0x01);
      copyTo.Logic_Block_4.ClearMask_D1 = Convert.ToBoolean(RxData[49] & 0x02);
      copyTo.Logic_Block_4.ClearMask_D2 = Convert.ToBoolean(RxData[49] & 0x04);
      copyTo.Logic_Block_4.ClearMask_D3 = Convert.ToBoolean(RxData[49] & 0x08);
      copyTo.Logic_Block_4.ClearMask_D4 = Convert.ToBoolean(RxData[49] & 0x10);
      copyTo.Logic_Block_4.ClearMask_D5 = Convert.ToBoolean(RxData[49] & 0x20);
      copyTo.Logic_Block_4.ClearMask_D6 = Convert.ToBoolean(RxData[49] & 0x40);
      copyTo.Logic_Block_4.ClearMask_D7 = Convert.ToBoolean(RxData[49] & 0x80);

      copyTo.Logic_Block_4.ClearPattern_D0 = Convert.ToBoolean(RxData[50] & 0x01);
      copyTo.Logic_Block_4.ClearPattern_D1 = Convert.ToBoolean(RxData[50] & 0x02);
      copyTo.Logic_Block_4.ClearPattern_D2 = Convert.ToBoolean(RxData[50] & 0x04);
      copyTo.Logic_Block_4.ClearPattern_D3 = Convert.ToBoolean(RxData[50] & 0x08);
      copyTo.Logic_Block_4.ClearPattern_D4 = Convert.ToBoolean(RxData[50] & 0x10);
      copyTo.Logic_Block_4.ClearPattern_D5 = Convert.ToBoolean(RxData[50] & 0x20);
      copyTo.Logic_Block_4.ClearPattern_D6 = Convert.ToBoolean(RxData[50] & 0x40);
      copyTo.Logic_Block_4.ClearPattern_D7 = Convert.ToBoolean(RxData[50] & 0x80);

      copyTo.Logic_Block_4.StateMask_D0 = Convert.ToBoolean(RxData[51] & 0x01);
      copyTo.Logic_Block_4.StateMask_D1 = Convert.ToBoolean(RxData[51] & 0x02);
      copyTo.Logic_Block_4.StateMask_D2 = Convert.ToBoolean(RxData[51] & 0x04);
      copyTo.Logic_Block_4.StateMask_D3 = Convert.ToBoolean(RxData[51] & 0x08);
      copyTo.Logic_Block_4.StateMask_D4 = Convert.ToBoolean(RxData[51] & 0x10);
      copyTo.Logic_Block_4.StateMask_D5 = Convert.ToBoolean(RxData[51] & 0x20);
      copyTo.Logic_Block_4.StateMask_D6 = Convert.ToBoolean(RxData[51] & 0x40);
      copyTo.Logic_Block_4.StateMask_D7 = Convert.ToBoolean(RxData[51] & 0x80);

      copyTo.Logic_Block_4.StatePattern_D0 = Convert.ToBoolean(RxData[52] & 0x01);
      copyTo.Logic_Block_4.StatePattern_D1 = Convert.ToBoolean(RxData[52] & 0x02);
      copyTo.Logic_Block_4.StatePattern_D2 = Convert.ToBoolean(RxData[52] & 0x04);
      copyTo.Logic_Block_4.StatePattern_D3 = Convert.ToBoolean(RxData[52] & 0x08);
      copyTo.Logic_Block_4.StatePattern_D4 = Convert.ToBoolean(RxData[52] & 0x10);
      copyTo.Logic_Block_4.StatePattern_D5 = Convert.ToBoolean(RxData[52] & 0x20);
      copyTo.Logic_Block_4.StatePattern_D6 = Convert.ToBoolean(RxData[52] & 0x40);
      copyTo.Logic_Block_4.StatePattern_D7 = Convert.ToBoolean(RxData[52] & 0x80);

      copyTo.Logic_Block_4.OutputDelay_D0 = Convert.ToBoolean(RxData[53] & 0x01);
      copyTo.Logic_Block_4.OutputDelay_D1 = Convert.ToBoolean(RxData[53] & 0x02);
      copyTo.Logic_Block_4.OutputDelay_D2 = Convert.ToBoolean(RxData[53] & 0x04);
      copyTo.Logic_Block_4.OutputDelay_D3 = Convert.ToBoolean(RxData[53] & 0x08);
      copyTo.Logic_Block_4.OutputDelay_D4 = Convert.ToBoolean(RxData[53] & 0x10);
      copyTo.Logic_Block_4.OutputDelay_D5 = Convert.ToBoolean(RxData[53] & 0x20);
      copyTo.Logic_Block_4.OutputDelay_D6 = Convert.ToBoolean(RxData[53] & 0x40);
      copyTo.Logic_Block_4.OutputDelay_D7 = Convert.ToBoolean(RxData[53] & 0x80);

      copyTo.Logic_Block_4.OutputState_D0 = Convert.ToBoolean(RxData[54] & 0x01);
      copyTo.Logic_Block_4.OutputState_D1 = Convert.ToBoolean(RxData[54] & 0x02);
      copyTo.Logic_Block_4.OutputState_D2 = Convert.ToBoolean(RxData[54] & 0x04);
      copyTo.Logic_Block_4.OutputState_D3 = Convert.ToBoolean(RxData[54] & 0x08);
      copyTo.Logic_Block_4.OutputState_D4 = Convert.ToBoolean(RxData[54] & 0x10);
      copyTo.Logic_Block_4.OutputState_D5 = Convert.ToBoolean(RxData[54] & 0x20);
      copyTo.Logic_Block_4.OutputState_D6 = Convert.ToBoolean(RxData[54] & 0x40);
      copyTo.Logic_Block_4.OutputState_D7 = Convert.ToBoolean(RxData[54] & 0x80);

      copyTo.Logic_Block_4.Flags_D0 = Convert.ToBoolean(RxData[55] & 0x01);
      copyTo.Logic_Block_4.Flags_D1 = Convert.ToBoolean(RxData[55] & 0x02);
      copyTo.Logic_Block_4.Flags_D2 = Convert.ToBoolean(RxData[55] & 0x04);
      copyTo.Logic_Block_4.Flags_D3 = Convert.ToBoolean(RxData[55] & 0x08);
      copyTo.Logic_Block_4.Flags_D4 = Convert.ToBoolean(RxData[55] & 0x10);
      copyTo.Logic_Block_4.Flags_D5 = Convert.ToBoolean(RxData[55] & 0x20);
      copyTo.Logic_Block_4.Flags_D6 = Convert.ToBoolean(RxData[55] & 0x40);
      copyTo.Logic_Block_4.Flags_D7 = Convert.ToBoolean(RxData[55] & 0x80);
      // The last timer reads bytes 56-57, so the reply must hold at least 58 bytes.
      copyTo.Logic_Block_4.Timer = Convert.ToUInt16(Get16U(RxData, 56));
    }//end Copy_Response_To_Logic_Block_Object()

    /// <summary>
    /// Serializes logicBlockObj into a logic-block write frame. It mirrors
    /// Copy_Response_To_Logic_Block_Object, shifted up one byte by the zone byte at TxData[3], so
    /// block n occupies TxData[4 + 11n .. 14 + 11n]. Each flag byte is built bit by bit, and timers
    /// go low byte first. The zero fill reaches index 68, so TxData needs at least 69 bytes. There
    /// is no exception handler.
    /// </summary>
    public void Write_Logic_Block_Object_To_Module(ref byte[] TxData, byte Zone, ref EZPLus_Logic_Block_Object logicBlockObj, int connectedDZCID)
    {
      // x holds one shifted flag and y accumulates the byte. Each flag lands on its own bit, so
      // the additions act like OR and never carry.
      byte index = 0;
      byte x = 0;
      byte y = 0;
      // Same routing and local clamping to 1 or 128 as the other ACE writers.
      if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
            ((Zone != connectedDZCID && Zone < 128) || (Zone != connectedDZCID + 128 && Zone > 128)))
      {
        TxData[MID] = MID_REMOTE_QUERY_WRITE_ACE;
      }
      else
      {
        TxData[MID] = MID_QUERY_WRITE_ACE;
        if (Zone >= 128)
        {
          Zone = 128;
        }
        else
        {
          Zone = 1;
        }
      }
      TxData[PARM] = PARM_ACE_LOGIC_BLOCK;                      // Parameter object
      TxData[LEN] = 0x3F;                                       // Length
      TxData[3] = Zone;                                         //Zone Information
      index = 4;                                              //start of logic block object information

      // For example, SetMask_D0, D3 and D7 true with the rest false give 0x01 + 0x08 + 0x80 = 0x89
      // at TxData[4].
      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      // Block 0's timer goes to TxData[13..14]. For example, 300 (0x012C) gives 0x2C then 0x01.
      TxData[index++] = (byte)(logicBlockObj.Logic_Block_0.Timer & 0xFF);
      TxData[index++] = (byte)((logicBlockObj.Logic_Block_0.Timer >> 8) & 0xFF);


      // Block 1 starts at TxData[15].
      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      TxData[index++] = (byte)(logicBlockObj.Logic_Block_1.Timer & 0xFF);
      TxData[index++] = (byte)((logicBlockObj.Logic_Block_1.Timer >> 8) & 0xFF);


      // Block 2 starts at TxData[26].
      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      // Going through Convert.ToInt32 before masking yields the same two bytes as the direct masks
      // used for the other blocks' timers.
      TxData[index++] = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.Timer) & 0xFF);
      TxData[index++] = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Timer) >> 8) & 0xFF);


      // Block 3 starts at TxData[37].
      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      TxData[index++] = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.Timer) & 0xFF);
      TxData[index++] = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Timer) >> 8) & 0xFF);


      // Block 4 starts at TxData[48].
      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      y = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D0) & 0x01);
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D1) << 1) & 0x02);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D2) << 2) & 0x04);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D3) << 3) & 0x08);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D4) << 4) & 0x10);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D5) << 5) & 0x20);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D6) << 6) & 0x40);
      y += x;
      x = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D7) << 7) & 0x80);
      y += x;
      TxData[index++] = y;

      // The last timer goes to TxData[57..58], the final logic byte inside the 66 bytes that are
      // sent.
      TxData[index++] = (byte)(logicBlockObj.Logic_Block_4.Timer & 0xFF);
      TxData[index++] = (byte)((logicBlockObj.Logic_Block_4.Timer >> 8) & 0xFF);

      // Payload: Zeros for all other buffer data
      for (byte prepData = index; prepData <= 68; prepData++)
      {
        // index is 59 here. Bytes 59-68 are cleared, of which 59-65 are sent.
        TxData[prepData] = 0x00;
      }
    }

    /// <summary>
    /// Reads logic blocks after an unlock. The reply must have PARM 0 and LEN 0x37 (five 11-byte
    /// blocks) before it is copied into logicBlockObj. A decoding exception is logged with success
    /// still true.
    /// </summary>
    public bool ReadLogicBlocksFromZone(ChRp channel, int selectedZone, ref EZPLus_Logic_Block_Object logicBlockObj, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((selectedZone != connectedDZCID && selectedZone < 128) || (selectedZone != connectedDZCID + 128 && selectedZone > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_READ_ACE;

            }
            else
            {
              TxData[0] = MID_QUERY_READ_ACE;
              if (selectedZone >= 128)
              {
                selectedZone = 128;
              }
              else
              {
                selectedZone = 1;
              }
            }
            TxData[1] = PARM_ACE_LOGIC_BLOCK; // Parameter object
            TxData[2] = 1;                                    // Length
            TxData[3] = (byte)selectedZone;                   // ZONE_CHOSEN

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 4);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 4);
            }


            // The length check is 0x37 here, against 0x3E for the parameter, profile and
            // configuration reads.
            if (success == true && ChRp.RxMsg[1] == 0x00 && ChRp.RxMsg[2] == 0x37)
            {
              Copy_Response_To_Logic_Block_Object(ref ChRp.RxMsg, ref logicBlockObj);
            }
          }//end if (SendOpUnlock(channel) == true)

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadLogicBlocksFromZone - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end ReadLogicBlocksFromZone()

    /// <summary>
    /// Unlocks, builds with Write_Logic_Block_Object_To_Module and sends LEN + 3 = 66 bytes.
    /// Builder exceptions are logged here and leave success false.
    /// </summary>
    public bool WriteLogicBlocksToZone(ChRp channel, int selectedZone, ref EZPLus_Logic_Block_Object logicBlockObj, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {

            Write_Logic_Block_Object_To_Module(ref TxData, (byte)selectedZone, ref logicBlockObj, connectedDZCID);

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, (byte)(TxData[LEN] + 3));
            }
            else
            {
              // Serial passes the length as an int and USB casts it to byte. Both calls get 66.
              success = channel.SendGetChRpMessage(ref TxData, (TxData[LEN] + 3));
            }
          }

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteLogicBlocksToZone - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end WriteLogicBlocksToZone()

    /// <summary>
    /// Unlike the parameter clones, this uses the routing test. A remote zone gets
    /// MID_REMOTE_EXECUTE_COMMAND with its full number. A local one gets the side selector, here
    /// decided with &gt;= 128, so 128 maps to 128.
    /// </summary>
    public bool CloneLogicBlockUpstream(ChRp channel, int selectedZone, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {
            // Routing uses connectedDZCID, as the ACE read and write methods do.
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((selectedZone != connectedDZCID && selectedZone < 128) || (selectedZone != connectedDZCID + 128 && selectedZone > 128)))
            {
              TxData[0] = MID_REMOTE_EXECUTE_COMMAND;

            }
            else
            {
              TxData[0] = MID_EXECUTE_COMMAND;
              // Zone 128 selects side B here, unlike CloneParametersZoneUpstream.
              if (selectedZone >= 128)
              {
                selectedZone = 128;
              }
              else
              {
                selectedZone = 1;
              }
            }
            TxData[1] = PARM_EXECUTE_CLONE_LOGIC_BLOCK_UPSTREAM;
            TxData[2] = 1;                                    // Length
            TxData[3] = (byte)selectedZone;                   // ZONE_CHOSEN

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 4);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 4);
            }
          }//end if (SendOpUnlock(channel) == true)

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneLogicBlockUpstream - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end CloneLogicBlockUpstream()

    /// <summary>
    /// Same as CloneLogicBlockUpstream, but with the downstream PARM.
    /// </summary>
    public bool CloneLogicBlockDownstream(ChRp channel, int selectedZone, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel))
          {
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((selectedZone != connectedDZCID && selectedZone < 128) || (selectedZone != connectedDZCID + 128 && selectedZone > 128)))
            {
              TxData[0] = MID_REMOTE_EXECUTE_COMMAND;

            }
            else
            {
              TxData[0] = MID_EXECUTE_COMMAND;
              if (selectedZone >= 128)
              {
                selectedZone = 128;
              }
              else
              {
                selectedZone = 1;
              }
            }
            TxData[1] = PARM_EXECUTE_CLONE_LOGIC_BLOCK_DOWNSTREAM;
            TxData[2] = 1;                                    // Length
            TxData[3] = (byte)selectedZone;                   // ZONE_CHOSEN

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 4);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 4);
            }
          }//end if (SendOpUnlock(channel) == true)

        }// end if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CloneLogicBlockDownstream - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }//end try

      return success;
    }//end CloneLogicBlockDownstream()


    #endregion Logic Block Object



    /**
     * \brief           Query device status of the selected zone.
     * @param          channel - communication channel
     * \return          is message succesful
     */
    public bool QueryDeviceStatus(ChRp channel, int selectedZone, int connectedDZCID)
    {
      // Stores the reply in MainWindow.deviceStatus, or a one-byte {0xFF} array when the transport
      // fails. After an exception, or an unlock that fails on a remote connection, deviceStatus is
      // left as it was.
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          // Unlocks only when connected to a remote DZC, as GetDZCWhoIs does.
          if (MainWindow.isConnectedToRemoteDZC == false || SendOpUnlock(channel) == true)
          {
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                    ((selectedZone != connectedDZCID && selectedZone < 128) || (selectedZone != connectedDZCID + 128 && selectedZone > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_DEVICE_STATUS;
              // The remote PARM is the unclamped zone number, for example 133 for side B of DZC 5,
              // whereas GetDZCWhoIs strips the 128.
              TxData[1] = (byte)selectedZone;
            }
            else
            {
              TxData[0] = MID_QUERY_DEVICE_STATUS;
              TxData[1] = 0;
            }

            TxData[2] = 0;

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 3);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 3);
            }

            // Only the transport result decides between storing the reply and storing the failure
            // marker; the reply's own PARM and LEN are not checked.
            if (success == true)
            {
              // This function sets the __device_status public variable on this object.
              Array.Resize<byte>(ref MainWindow.deviceStatus, ChRp.RxMsg.Length);
              // This overrides the Resize just above: deviceStatus is made to refer to the RxMsg
              // array itself, not a copy, so any later change to that same array shows through
              // deviceStatus.
              MainWindow.deviceStatus = ChRp.RxMsg;

            }
            else
            {
              Array.Resize<byte>(ref MainWindow.deviceStatus, 1);
              // The failure marker is a single 0xFF byte, so readers can tell it from a real reply
              // by length.
              MainWindow.deviceStatus[0] = 0xFF;
            }
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryDeviceStatus - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end QueryDeviceStatus()

    /// <summary>
    /// Same as QueryDeviceStatus, but with the IO status IDs (0x1c and 0x3c), results in
    /// MainWindow.ioDeviceStatus, and an unlock sent on every connection.
    /// </summary>
    public bool QueryIODeviceStatus(ChRp channel, int selectedZone, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
        
          // A failed unlock skips the query and leaves ioDeviceStatus untouched.
          if (SendOpUnlock(channel) == true)
          {
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                    ((selectedZone != connectedDZCID && selectedZone < 128) || (selectedZone != connectedDZCID + 128 && selectedZone > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_IO_DEVICE_STATUS;
              TxData[1] = (byte)selectedZone;
            }
            else
            {
              TxData[0] = MID_QUERY_IO_DEVICE_STATUS;
              TxData[1] = 0;
            }

            TxData[2] = 0;

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 3);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 3);
            }

            if (success == true)
            {
              // This function sets the __device_status public variable on this object.
              Array.Resize<byte>(ref MainWindow.ioDeviceStatus, ChRp.RxMsg.Length);
              // Like deviceStatus, ioDeviceStatus then refers to the RxMsg array object itself.
              MainWindow.ioDeviceStatus = ChRp.RxMsg;

            }
            else
            {
              // The failure marker is again a one-byte {0xFF} array.
              Array.Resize<byte>(ref MainWindow.ioDeviceStatus, 1);
              MainWindow.ioDeviceStatus[0] = 0xFF;

            }
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryIODeviceStatus - BLDCController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end QueryIODeviceStatus()

    /// <summary>
    /// Who-is for an IO device, with no unlock. The remote request uses MID 0x3D with the unclamped
    /// zone as PARM; the local one uses MID_QUERY_WHO_IS with PARM 0. The reply is stored raw, not
    /// parsed into strings.
    /// </summary>
    public bool QueryIOWhoIs(ChRp channel, int selectedZone, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                  ((selectedZone != connectedDZCID && selectedZone < 128) || (selectedZone != connectedDZCID + 128 && selectedZone > 128)))
          {
            // 0x3D has no named constant; it sits next to the remote IO status ID 0x3c.
            TxData[0] = 0x3D;
            TxData[1] = (byte)selectedZone;
          }
          else
          {
            TxData[0] = MID_QUERY_WHO_IS;
            TxData[1] = 0;
          }

          TxData[2] = 0;

          if (SendReceive.AdapterIsUSB == true)
          {
            success = channel.WriteChRp(ref TxData, 3);
          }
          else
          {
            success = channel.SendGetChRpMessage(ref TxData, 3);
          }

          if (success == true)
          {
            // On success ioWHoIS refers to the RxMsg array object.
            Array.Resize<byte>(ref MainWindow.ioWhoIS, ChRp.RxMsg.Length);
            MainWindow.ioWhoIS = ChRp.RxMsg;

          }
          else
          {
            // On failure the array is resized to 255 bytes, keeping existing contents up to that
            // length and zero-filling the rest, or created zeroed if it was null. No failure
            // marker is written.
            Array.Resize<byte>(ref MainWindow.ioWhoIS, 255);
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryIODeviceStatus - BLDCController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end QueryIOWhoIs()

    /// <summary>
    /// Returns the RxMsg array itself on success, and a new empty array on every other path,
    /// including a failed unlock or an exception. Callers should test Length, never null.
    /// </summary>
    public byte[] QueryPerformanceData(ChRp channel, int zoneAddress, int sequentialID)
    {
      try
      {
        bool success = false;

        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel) == true)
          {
            // Routing is decided on zoneAddress, and the remote PARM carries it too.
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((zoneAddress != sequentialID && zoneAddress < 128)
                || (zoneAddress != sequentialID + 128 && zoneAddress > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_NODE_PERFORMANCE;
              TxData[1] = (byte)zoneAddress;
            }
            else
            {
              TxData[0] = MID_QUERY_NODE_PERFORMANCE;
              TxData[1] = 0;
            }

            TxData[2] = 0;

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 3);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 3);
            }

            if (success == true)
            {
              // Returned by reference: if ChRp writes the next reply into this same array, the
              // data seen by the caller changes with it.
              return ChRp.RxMsg;
            }
          }
        }

        // Reached when the port is unusable, the unlock fails or the transport fails.
        return new byte[0];
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryPerformanceRecord - DualZoneController", " ", e.Message, DateTime.Now.ToString());
        return new byte[0];
      }
    }//end QueryPerformanceData()

    /// <summary>
    /// Sends an execute request with PARM 0x09, with no unlock. Remote frames carry LEN 1 and
    /// sequentialID as payload, 4 bytes in all; local frames have LEN 0 and 3 bytes. msgLen follows
    /// the chosen layout, so both transports send exactly the built frame.
    /// </summary>
    public bool ClearPerformanceData(ChRp channel, int zoneAddress, int sequentialID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];
        int msgLen = 0;

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          // Remote when the map is non-empty and zoneAddress is not the connected DZC on either
          // side. Zone 128 again stays local.
          if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((zoneAddress != sequentialID && zoneAddress < 128) 
                || (zoneAddress != sequentialID+128 && zoneAddress > 128)))
          {
            TxData[0] = MID_REMOTE_EXECUTE_COMMAND;
            TxData[1] = 0x09;
            TxData[2] = 1;
            // The remote payload is sequentialID, while the query methods put zoneAddress in PARM.
            TxData[3] = (byte)sequentialID;
            msgLen = 4;

          }
          else
          {
            TxData[0] = MID_EXECUTE_COMMAND;
            TxData[1] = 0x09;

            TxData[2] = 0;
            // The local clear has no payload, so only the three header bytes are sent.
            msgLen = 3;

          }

          // The byte cast on the USB path is exact, since msgLen is 3 or 4.
          if (SendReceive.AdapterIsUSB == true)
          {
            success = channel.WriteChRp(ref TxData, (byte)msgLen);
          }
          else
          {
            success = channel.SendGetChRpMessage(ref TxData, msgLen);
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetPerformanceData - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end ClearPerformanceData()

    /// <summary>
    /// Same flow and return contract as QueryPerformanceData, with the node-diagnostic IDs 0x15 and
    /// 0x35. Returns the RxMsg array or an empty array.
    /// </summary>
    public byte[] ReadDiagnsoticInformation(ChRp channel, int zoneAddress, int sequentialID)
    {
      try
      {
        bool success = false;

        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);

        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel) == true)
          {
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((zoneAddress != sequentialID && zoneAddress < 128)
                || (zoneAddress != sequentialID + 128 && zoneAddress > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_NODE_DIAGNOSTIC;
              // As with performance data, the remote PARM is zoneAddress.
              TxData[1] = (byte)zoneAddress;
            }
            else
            {
              TxData[0] = MID_QUERY_NODE_DIAGNOSTIC;
              TxData[1] = 0;
            }

            TxData[2] = 0;

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 3);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 3);
            }

            if (success == true)
            {
              // As with performance data, this is the shared reply array, not a copy.
              return ChRp.RxMsg;
            }
          }
        }

        return new byte[0];
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadDiagnsoticRecord - DualZoneController", " ", e.Message, DateTime.Now.ToString());
        return new byte[0];
      }
    }//end ReadDiagnsoticInformation()

    /// <summary>
    /// Same as ClearPerformanceData, but with PARM 0x0A. No unlock is sent.
    /// </summary>
    public bool ClearDiagnosticInformation(ChRp channel, int zoneAddress, int sequentialID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];
        int msgLen = 0;

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((zoneAddress != sequentialID && zoneAddress < 128)
                || (zoneAddress != sequentialID + 128 && zoneAddress > 128)))
          {
            TxData[0] = MID_REMOTE_EXECUTE_COMMAND;
            // The remote frame again carries sequentialID as its single payload byte.
            TxData[1] = 0x0A;
            TxData[2] = 1;
            TxData[3] = (byte)sequentialID;
            msgLen = 4;

          }
          else
          {
            TxData[0] = MID_EXECUTE_COMMAND;
            TxData[1] = 0x0A;

            TxData[2] = 0;
            msgLen = 3;

          }

          if (SendReceive.AdapterIsUSB == true)
          {
            success = channel.WriteChRp(ref TxData, (byte)msgLen);
          }
          else
          {
            success = channel.SendGetChRpMessage(ref TxData, msgLen);
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetDiagnostics - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end ClearDiagnosticInformation()



    /// <summary>
    /// Same flow as QueryPerformanceData, with the historical IDs 0x16 and 0x36. The extra
    /// Thread.Sleep(0) calls only yield the time slice.
    /// </summary>
    public byte[] QueryHistoricalData(ChRp channel, int zoneAddress, int sequentialID)
    {
      try
      {
        bool success = false;

        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          // Yields before the unlock; this has no effect on the frames sent.
          Thread.Sleep(0);
          if (SendOpUnlock(channel) == true)
          {
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((zoneAddress != sequentialID && zoneAddress < 128)
                || (zoneAddress != sequentialID + 128 && zoneAddress > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_NODE_HISTORICAL;
              TxData[1] = (byte)zoneAddress;
            }
            else
            {
              TxData[0] = MID_QUERY_NODE_HISTORICAL;
              TxData[1] = 0;
            }

            TxData[2] = 0;
            Thread.Sleep(0);

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 3);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 3);
            }
            Thread.Sleep(0);

            if (success == true)
            {
              return ChRp.RxMsg;
            }
          }
        }

        return new byte[0];
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryHistoricalRecord - DualZoneController", " ", e.Message, DateTime.Now.ToString());
        return new byte[0];
      }
    }//end QueryHistoricalData()

    /// <summary>
    /// Same as ClearPerformanceData, but with PARM 0x0B.
    /// </summary>
    public bool ClearHistoricalData(ChRp channel, int zoneAddress, int sequentialID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];
        int msgLen = 0;

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((zoneAddress != sequentialID && zoneAddress < 128)
                || (zoneAddress != sequentialID + 128 && zoneAddress > 128)))
          {
            TxData[0] = MID_REMOTE_EXECUTE_COMMAND;
            TxData[1] = 0x0B;
            TxData[2] = 1;
            TxData[3] = (byte)sequentialID;
            msgLen = 4;
          }
          else
          {
            TxData[0] = MID_EXECUTE_COMMAND;
            TxData[1] = 0x0B;
            TxData[2] = 0;
            msgLen = 3;
          }

          if (SendReceive.AdapterIsUSB == true)
          {
            success = channel.WriteChRp(ref TxData, (byte)msgLen);
          }
          else
          {
            success = channel.SendGetChRpMessage(ref TxData, msgLen);
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetHistorical - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end ClearHistoricalData()


    /// <summary>
    /// Same flow as QueryPerformanceData, with the node-data IDs 0x17 and 0x37. Its exception log
    /// entry reuses the performance label.
    /// </summary>
    public byte[] QueryResetData(ChRp channel, int zoneAddress, int sequentialID)
    {
      try
      {
        bool success = false;

        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel) == true)
          {
            if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((zoneAddress != sequentialID && zoneAddress < 128)
                || (zoneAddress != sequentialID + 128 && zoneAddress > 128)))
            {
              TxData[0] = MID_REMOTE_QUERY_NODE_DATA;
              TxData[1] = (byte)zoneAddress;
            }
            else
            {
              TxData[0] = MID_QUERY_NODE_DATA;
              TxData[1] = 0;
            }

            TxData[2] = 0;

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 3);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 3);
            }

            if (success == true)
            {
              return ChRp.RxMsg;
            }
          }
        }

        return new byte[0];
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryPerformanceRecord - DualZoneController", " ", e.Message, DateTime.Now.ToString());
        return new byte[0];
      }
    }//end QueryResetData()

    /// <summary>
    /// Same as ClearPerformanceData, but with PARM 0x0C. Its exception log entry reuses the
    /// historical label.
    /// </summary>
    public bool ClearResetData(ChRp channel, int zoneAddress, int sequentialID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];
        int msgLen = 0;

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((zoneAddress != sequentialID && zoneAddress < 128)
                || (zoneAddress != sequentialID + 128 && zoneAddress > 128)))
          {
            TxData[0] = MID_REMOTE_EXECUTE_COMMAND;
            TxData[1] = 0x0C;
            TxData[2] = 1;
            TxData[3] = (byte)sequentialID;
            msgLen = 4;
          }
          else
          {
            TxData[0] = MID_EXECUTE_COMMAND;
            TxData[1] = 0x0C;
            TxData[2] = 0;
            msgLen = 3;
          }


          if (SendReceive.AdapterIsUSB == true)
          {
            success = channel.WriteChRp(ref TxData, (byte)msgLen);
          }
          else
          {
            success = channel.SendGetChRpMessage(ref TxData, msgLen);
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetHistorical - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end ClearResetData()

    /// <summary>
    /// Sends MID_QUERY_SYSTEM_MAP after an unlock, always as a local request. Parm 0 asks for the
    /// summary, which CopyToSystemMapObject stores. A non-zero Parm is the page index from that
    /// method's loop, and CreateCompleteMap appends its entries to MainWindow.completeSysMap. The
    /// return value reflects only this request's transport, not the pages it triggers.
    /// </summary>
    public bool QuerySystemMap(ChRp channel, byte Parm = 0)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          if (SendOpUnlock(channel) == true)
          {

            TxData[0] = MID_QUERY_SYSTEM_MAP;
            TxData[1] = Parm;
            TxData[2] = 0;

            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 3);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 3);
            }

            if (success == true)
            {
              // Parm 0 leads to CopyToSystemMapObject, which calls back into QuerySystemMap for
              // each page, so one summary query sends several requests in turn.
              if (Parm == 0)
              {
                CopyToSystemMapObject();
              }
              else
              {
                CreateCompleteMap();
              }
            }
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QuerySystemMap - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end QuerySystemMap()

    /// <summary>
    /// Parses one system-map page. Reply bytes 3 and 4 give the first and last DZC of the page, and
    /// 9-byte entries start at byte 8, one per DZC. Each entry becomes a CompleteSystemMapInfo with
    /// side A and side B ACE records. For example, start 25 and end 48 give 24 entries at offsets
    /// 8, 17 … 215, so RxMsg must hold at least 224 bytes.
    /// </summary>
    private void CreateCompleteMap()
    {
      int index = 8;
      byte start = ChRp.RxMsg[3];
      byte end = ChRp.RxMsg[4];
      byte count = ChRp.RxMsg[5];
      int presentIndex = ChRp.RxMsg[6];
      int absentIndex = ChRp.RxMsg[7];

      // If end is below start, limit is zero or negative and no entries are added.
      int limit = end - start + 1;
      for (int i = 1; i <= limit; i++)
      {
        CompleteSystemMapInfo systemMapInfo = new CompleteSystemMapInfo();

        CompleteSystemMapACEInfo firstAceInfo = new CompleteSystemMapACEInfo();
        CompleteSystemMapACEInfo secondAceInfo = new CompleteSystemMapACEInfo();

        systemMapInfo.DZCNumber = ChRp.RxMsg[index];
        // Entry byte 8 holds CFG in bits 0-1 and B1100 in bit 2.
        systemMapInfo.CFG = ChRp.RxMsg[index + 8] & 0x03;
        systemMapInfo.B1100 = (ChRp.RxMsg[index + 8] & 0x04) >> 2;
        firstAceInfo.ACENumber = ChRp.RxMsg[index + 1];
        // Side A takes the low bit groups of entry bytes 3-5 and all of byte 6. Side B takes the
        // high groups and byte 7. Both records use the DZC byte as the base address.
        firstAceInfo.ACEAddress = ChRp.RxMsg[index];
        firstAceInfo.ENB = ChRp.RxMsg[index + 3] & 0x03;
        firstAceInfo.CTL = ChRp.RxMsg[index + 4] & 0x03;
        firstAceInfo.ACT = (ChRp.RxMsg[index + 4] & 0x0c) >> 2;
        firstAceInfo.LOC = ChRp.RxMsg[index + 5] & 0x03;
        firstAceInfo.FLO = (ChRp.RxMsg[index + 5] & 0x04) >> 2;
        firstAceInfo.SWP = (ChRp.RxMsg[index + 5] & 0x08) >> 3;
        firstAceInfo.PSS1 = ChRp.RxMsg[index + 6] & 0x0f;
        firstAceInfo.PSS2 = (ChRp.RxMsg[index + 6] & 0xf0) >> 4;
        systemMapInfo.DZCZoneAInfo = firstAceInfo;

        secondAceInfo.ACENumber = ChRp.RxMsg[index + 2];
        secondAceInfo.ACEAddress = ChRp.RxMsg[index] + 128;
        // For example, an ENB byte of 0x21 gives side A 1 and side B 2.
        secondAceInfo.ENB = (ChRp.RxMsg[index + 3] & 0x30) >> 4;
        secondAceInfo.CTL = (ChRp.RxMsg[index + 4] & 0x30) >> 4;
        secondAceInfo.ACT = (ChRp.RxMsg[index + 4] & 0xc0) >> 6;
        secondAceInfo.LOC = (ChRp.RxMsg[index + 5] & 0x30) >> 4;
        secondAceInfo.FLO = (ChRp.RxMsg[index + 5] & 0x40) >> 6;
        secondAceInfo.SWP = (ChRp.RxMsg[index + 5] & 0x80) >> 7;
        secondAceInfo.PSS1 = ChRp.RxMsg[index + 7] & 0x0f;
        secondAceInfo.PSS2 = (ChRp.RxMsg[index + 7] & 0xf0) >> 4;
        systemMapInfo.DZCZoneBInfo = secondAceInfo;

        // Entries are only appended. The list is cleared only by CopyToSystemMapObject before its
        // paging loop, so a page query made on its own adds to whatever is already there.
        MainWindow.completeSysMap.Add(systemMapInfo);
        // Moves to the next 9-byte entry.
        index += 9;

      }
    }

    /// <summary>
    /// Stores the summary reply in MainWindow.systemMap, rebuilds its DzcZonesInformation list and
    /// updates the min and max zone IDs, then clears completeSysMap and requests the detailed
    /// pages. The list is replaced with a new one on every call.
    /// </summary>
    private void CopyToSystemMapObject()
    {
      MainWindow.systemMap.CountOfDZCDevices = ChRp.RxMsg[3];
      MainWindow.systemMap.NumberOfZonesEnabled = ChRp.RxMsg[4];
      // ConnectedDZCId and ConnectedZoneAddress both take byte 5. The routing tests compare zone
      // numbers against this DZC ID and ID + 128.
      MainWindow.systemMap.ConnectedDZCId = ChRp.RxMsg[5];
      MainWindow.systemMap.ConnectedZoneAddress = ChRp.RxMsg[5];
      MainWindow.systemMap.DzcZonesInformation = new List<DZCZonesInformation>();

      if (ChRp.RxMsg[3] != 0)
      {
        int i = 1;
        int onlineFlag = 255;
        // Zone ID pairs start at byte 6 and run to two bytes before the end of RxMsg, so the
        // number of entries follows the buffer length rather than byte 3. DZC i gets addresses i
        // and i + 128.
        for (int index = 6; index < (ChRp.RxMsg.Length - 2); index += 2)
        {
          DZCZonesInformation zoneInformation = new DZCZonesInformation();
          zoneInformation.DzcId = i;
          zoneInformation.ZoneAId = ChRp.RxMsg[index];
          zoneInformation.ZoneBId = ChRp.RxMsg[index + 1];
          zoneInformation.ZoneAAddress = i;
          zoneInformation.ZoneBAddress = i + 128;
          MainWindow.systemMap.DzcZonesInformation.Add(zoneInformation);

          // A pair with any ID other than 255 sets minZoneID to 1, and 255 is never taken as a
          // maximum. For example, with maxZoneID at 5, (7, 9) raises it to 9, (3, 255) leaves it
          // at 5 since 3 is lower, and (255, 255) changes neither value.
          if (zoneInformation.ZoneAId != onlineFlag || zoneInformation.ZoneBId != onlineFlag)
          {
            MainWindow.minZoneID = 1;
          }

          if (zoneInformation.ZoneBId != onlineFlag && zoneInformation.ZoneBId > MainWindow.maxZoneID)
          {
            MainWindow.maxZoneID = zoneInformation.ZoneBId;
          }
          else if (zoneInformation.ZoneBId == onlineFlag && zoneInformation.ZoneAId != onlineFlag && zoneInformation.ZoneAId > MainWindow.maxZoneID)
          {
            MainWindow.maxZoneID = zoneInformation.ZoneAId;
          }
          i++;
        }
      }

      int start = 1;
      int end = MainWindow.systemMap.CountOfDZCDevices;

      // Pages are requested one per 24 DZCs, rounding up. For example, 50 DZCs send pages 1, 2 and
      // 3 as end goes 50, 26, 2, -22. The requests go through MainWindow.dualZoneController and
      // MainWindow.channel, and only when ZoneController.ControllerConnected is true.
      MainWindow.completeSysMap.Clear();
      if (end > 0 && ZoneController.ControllerConnected == true)
      {
        do
        {
          MainWindow.dualZoneController.QuerySystemMap(MainWindow.channel, (byte)start);

          end -= 24;
          start++;
        }
        while (end > 0);
      }

    }

    /**
     * \brief           Query start up diagnostics of the selected zone.
     * @param          channel - communication channel
     */
    private void QueryBIST(ChRp channel, int zoneAddress, int sequentialID)
    {
      // Sends the BIST query without an unlock. The transport result and the reply are neither
      // checked nor stored, and exceptions are only logged.
      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        Thread.Sleep(0);
        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          // Remote routing as in the other node queries, but with sequentialID in PARM.
          if (MainWindow.systemMap.CountOfDZCDevices != 0 &&
                ((zoneAddress != sequentialID && zoneAddress < 128)
                || (zoneAddress != sequentialID + 128 && zoneAddress > 128)))
          {
            TxData[0] = MID_REMOTE_QUERY_BIST_DATA;
            TxData[1] = (byte)sequentialID;
          }
          else
          {
            TxData[0] = MID_QUERY_BIST_DATA;
            TxData[1] = 0;
          }

          TxData[2] = 0;

          if (SendReceive.AdapterIsUSB == true)
          {
            channel.WriteChRp(ref TxData, 3);
          }
          else
          {
            channel.SendGetChRpMessage(ref TxData, 3);
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryBIST - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }
    }//end QueryBIST()


    /// <summary>
    /// Runs only when not connected to a remote DZC and the unlock succeeds; note the &amp;&amp;
    /// here, against the || in the query methods. selectedZone and connectedDZCID do not enter the
    /// frame. The request uses PARM_EXECUTE_SET_CONVEYOR_DEFAULT with LEN 0. The reply, or a {0xFF}
    /// marker, goes into MainWindow.deviceStatus as in QueryDeviceStatus.
    /// </summary>
    public bool ResetToFactoryDefaults(ChRp channel, int selectedZone, int connectedDZCID)
    {
      bool success = false;

      try
      {
        byte[] TxData = new byte[257];

        if (!channel.isOpen && !SendReceive.AdapterIsUSB)
        {
          channel.OpenComPort(MainWindow.comPortName);
        }

        if ((channel.isOpen && !SendReceive.AdapterIsUSB) || SendReceive.AdapterIsUSB)
        {
          // On a remote connection the && short-circuits, so no unlock or reset is sent and false
          // is returned.
          if (MainWindow.isConnectedToRemoteDZC == false && SendOpUnlock(channel) == true)
          {
            TxData[0] = MID_EXECUTE_COMMAND;
            TxData[1] = PARM_EXECUTE_SET_CONVEYOR_DEFAULT;
            TxData[2] = 0;
            if (SendReceive.AdapterIsUSB == true)
            {
              success = channel.WriteChRp(ref TxData, 3);
            }
            else
            {
              success = channel.SendGetChRpMessage(ref TxData, 3);
            }

            if (success == true)
            {
              // This function sets the __device_status public variable on this object.
              Array.Resize<byte>(ref MainWindow.deviceStatus, ChRp.RxMsg.Length);
              MainWindow.deviceStatus = ChRp.RxMsg;

            }
            else
            {
              Array.Resize<byte>(ref MainWindow.deviceStatus, 1);
              MainWindow.deviceStatus[0] = 0xFF;
            }
          }
        }
      }
      catch (Exception e)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QueryDeviceStatus - DualZoneController", " ", e.Message, DateTime.Now.ToString());
      }

      return success;
    }//end ResetToFactoryDefaults()

    /// <summary>
    /// Sends a 7-byte frame with MID 26 and PARM 23, LEN 4, and four key bytes. Returns true only
    /// when the transport succeeds and reply byte 1 is 0. Most operations here call it first, so
    /// each of them makes two transactions. It neither opens the port nor checks isOpen.
    /// </summary>
    public bool SendOpUnlock(ChRp channel)
    {
      bool success = false;
      byte[] TxData = new byte[257];

      // 26 and 23 are the values of MID_QUERY_VALIDATION_KEY and PARM_APPLICATION_KEY, written as
      // literals.
      TxData[0] = 26;
      TxData[1] = 23;
      TxData[2] = 4;
      TxData[3] = 0x00;   // application key byte 0 (placeholder)
      TxData[4] = 0x00;   // application key byte 1 (placeholder)
      TxData[5] = 0x00;   // application key byte 2 (placeholder)
      TxData[6] = 0x00;   // application key byte 3 (placeholder)

      if (SendReceive.AdapterIsUSB == false)
      {
        success = channel.SendGetChRpMessage(ref TxData, 7);
      }
      else
      {
        success = channel.WriteChRp(ref TxData, 7);
      }

      if (success == true)
      {
        // Reply byte 1, the PARM position, must be 0. A non-zero value returns false even though
        // the frame was delivered.
        if (ChRp.RxMsg[1] == 0)
        {
          return success;
        }
      }

      return false;
    }//end SendOpUnlock()

    /// <summary>
    /// Unlocks, then sends the clear-local-map execute request with LEN 0. Unlike the other senders
    /// it neither opens the port nor checks isOpen, so the channel must already be usable. Without
    /// a successful unlock it returns false and sends nothing more.
    /// </summary>
    public bool ResetZPAMaps(ChRp channel)
    {
      bool success = false;

      byte[] TxData = new byte[257];
      if (SendOpUnlock(channel) == true)
      {
        TxData[0] = MID_EXECUTE_COMMAND;
        TxData[1] = PARM_EXECUTE_CLEAR_LOCAL_MAP;
        TxData[2] = 0;
        if (SendReceive.AdapterIsUSB == false)
        {
          success = channel.SendGetChRpMessage(ref TxData, 3);
        }
        else
        {
          success = channel.WriteChRp(ref TxData, 3);
        }
      }
      return success;
    }//end ResetZPAMaps()

    /// <summary>
    /// Thin wrapper. The result and side rule (&gt; 128) are those of CloneParametersZoneUpstream.
    /// </summary>
    public bool CloneUpstream(ChRp channel, int selectedZone)
    {
      return CloneParametersZoneUpstream(channel, selectedZone);
    }//end CloneUpstream()

    /// <summary>
    /// Thin wrapper over CloneParametersZoneDownstream, with the same side rule.
    /// </summary>
    public bool CloneDownstream(ChRp channel, int selectedZone)
    {
      return CloneParametersZoneDownstream(channel, selectedZone);
    }//end CloneDownstream()

    /// <summary>
    /// BitConverter.ToChar reads two bytes at idx and idx + 1 in host order and returns the UTF-16
    /// code as an int, so idx + 1 must lie inside buf.
    /// </summary>
    public int Get8U(byte[] buf, int idx)
    {
      return BitConverter.ToChar(buf, idx);
    }//end Get8U()

    /// <summary>
    /// Used for the who-is code and version and for logic-block timers. BitConverter reads in host
    /// byte order, low byte first on little-endian machines. For example, bytes 0x2C, 0x01 give
    /// 300.
    /// </summary>
    public int Get16U(byte[] buf, int idx)
    {
      return BitConverter.ToUInt16(buf, idx);
    }//end Get16U()

    /// <summary>
    /// Signed variant. For example, bytes 0xFF, 0xFF give -1, while Get16U gives 65535 for the same
    /// bytes.
    /// </summary>
    public int Get16I(byte[] buf, int idx)
    {
      return BitConverter.ToInt16(buf, idx);
    }//end Get16I()

    /// <summary>
    /// Reads four bytes in host order. For example, 0xD2, 0x02, 0x96, 0x49 give 1234567890, which
    /// the who-is part-number mask turns into "123-4567-890".
    /// </summary>
    public uint Get32U(byte[] buf, int idx)
    {
      return BitConverter.ToUInt32(buf, idx);
    }//end Get32U()

    /// <summary>
    /// Splits a second count by successive subtraction. For example, 93784 gives 1 day (86400),
    /// leaving 7384; 2 hours (7200), leaving 184; 3 minutes, leaving 4. The result is "1 days 2 hrs
    /// 3 mins 4 secs ", with a trailing space and no singular forms.
    /// </summary>
    public string ConvertSecondsToString(uint runtime)
    {
      uint days = runtime / 86400;
      uint hours = (runtime - (days * 86400)) / 3600;
      uint minutes = (runtime - (days * 86400) - (hours * 3600)) / 60;
      uint seconds = (runtime - (days * 86400) - (hours * 3600) - (minutes * 60));

      return Convert.ToString(days) + " days " + Convert.ToString(hours) + " hrs " + Convert.ToString(minutes) + " mins " + Convert.ToString(seconds) + " secs ";

    }//end ConvertSecondsToString()
  }
}
