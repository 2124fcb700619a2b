/*
 * Detects whether a zone controller answers and which kind it is, and records the outcome in
 * shared static state on ZoneController and MainWindow. CheckForTypeOfController first runs
 * CheckForDZCController, which sends a three-byte query through MainWindow.channel. When
 * SI_GetNumDevices reports no USB devices, that query goes to each serial port in turn; otherwise
 * it makes a single USB write. If the query gets no answer, CheckForController tries a WhoIs
 * exchange through ZoneController.SendReceive, again over serial ports or USB. Exceptions in
 * either probe are logged and count as no controller.
 */
using PritaFen.Screens;
using System;
using System.IO.Ports;
using Genesis2Track;

namespace PritaFen.Classes
{
    public class ControllerConnection
    {
        public bool CheckForTypeOfController()
        {
            // The DZC flag is raised before probing and stays raised only when the DZC probe
            // answers; the fallback below clears it before trying the other controller type.
            MainWindow.controllerIsDZC = true;
            ZoneController.ControllerConnected = CheckForDZCController();

            if (!ZoneController.ControllerConnected)
            {
                // The fallback starts with USB cleared, but CheckForController recomputes
                // AdapterIsUSB from the device count before it uses it.
                ZoneController.SendReceive.AdapterIsUSB = false;
                MainWindow.controllerIsDZC = false;
                ZoneController.ControllerConnected = CheckForController();
            }

            // isControllerDetected mirrors the final result of whichever probe ran last, so a DZC
            // success skips the second probe entirely.
            MainWindow.isControllerDetected = ZoneController.ControllerConnected;

            if(ZoneController.ControllerConnected)
            {
                // A connected controller resets the offline model choice; IdentifyCurrentLogic
                // reads offlineControllerSelected only when no controller is connected.
                MainWindow.offlineControllerSelected = 0;
            }

            return ZoneController.ControllerConnected;
        }

        public bool CheckForDZCController()
        {
            bool retVal = false;

            try
            {
                var localObject = ZoneController.SendReceive;
                // SI_GetNumDevices writes into the static USBDLLModule.NumDevices, and a count of
                // zero is what selects serial scanning over USB here.
                USBDLLModule.Status = USBDLLModule.SI_GetNumDevices(ref USBDLLModule.NumDevices);
                var query = new byte[256];

                query[0] = 0x10;
                query[1] = 0x00;
                query[2] = 0x00;

                if (USBDLLModule.NumDevices == 0)
                {
                    localObject.AdapterIsUSB = false;
                    string[] ports = SerialPort.GetPortNames();

                    // Any port left open is closed first, so each OpenComPort in the scan starts
                    // from a closed channel.
                    if (MainWindow.channel.isOpen)
                    {
                        MainWindow.channel.CloseComPort();
                    }

                    // The first port that opens and answers stays open, and its name is kept in
                    // comPortName. Every other port is closed again, so when none answer, all are
                    // closed and the result is false.
                    for (var i = 0; i < ports.Length; i++)
                    {
                        if (MainWindow.channel.OpenComPort(ports[i].ToString()))
                        {
                            if (MainWindow.channel.SendGetChRpMessage(ref query, 3))
                            {
                                MainWindow.comPortName = ports[i].ToString();
                                retVal = true;
                                break;
                            }
                        }

                        MainWindow.channel.CloseComPort();
                    }
                }
                else
                {
                    localObject.AdapterIsUSB = true;

                    // USB path: one write attempt with no port scan, and comPortName is left
                    // unchanged.
                    if (MainWindow.channel.WriteChRp(ref query, 3))
                    {
                        retVal = true;
                    }
                }
            }
            catch (Exception ex)
            {
                // Both success assignments are followed by leaving the try block, so any exception
                // here results in false.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CheckForDZCController - ControllerConnection", " ", ex.Message, System.DateTime.Now.ToString());
            }

            return retVal;
        }

        public bool CheckForController() 
        {
            bool whoIsAnswered = false;

            try
            {
                var SendReceive = ZoneController.SendReceive;
                var CurrentHomeDir = AppDomain.CurrentDomain.BaseDirectory;   //Returns the path to the executeable.
                //Check to see if the USB Driver is open and if it is connected to a USB port
                USBDLLModule.Status = USBDLLModule.SI_GetNumDevices(ref USBDLLModule.NumDevices);

                // Same device-count test as the DZC probe; it sets AdapterIsUSB for the WhoIs
                // requests that follow.
                if (USBDLLModule.NumDevices == 0)
                    SendReceive.AdapterIsUSB = false;
                else
                    SendReceive.AdapterIsUSB = true;

                if (!SendReceive.AdapterIsUSB)
                {
                    string[] ports = SerialPort.GetPortNames();
                    // This probe works on SendReceive.ComPort, not on MainWindow.channel, so
                    // closing here does not touch a port the DZC probe opened.
                    if (SendReceive.ComPort.IsOpen)
                        SendReceive.ComPort.Close();
                    for (var i = 0; i < ports.Length; i++)
                    {
                        // Only the port name changes per attempt. The port that answers is left as
                        // it is after the loop, and a failed one is closed before the next name is
                        // tried.
                        SendReceive.ComPort.PortName = ports[i].ToString();

                        // In remote mode the WhoIs carries the local and remote addresses;
                        // otherwise both addresses are passed as 0.
                        if (ZoneController.RemoteMode)
                            whoIsAnswered = MainWindow.MyZoneController.Whois.GetWhoIsInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
                        else
                            whoIsAnswered = MainWindow.MyZoneController.Whois.GetWhoIsInfo(0, 0);

                        if (whoIsAnswered)
                            break;

                        SendReceive.ComPort.Close();
                    }
                }
                else
                {

                    // Sleep(0) gives up the rest of the current time slice before the USB WhoIs is
                    // sent.
                    System.Threading.Thread.Sleep(0);

                    if (ZoneController.RemoteMode)
                        whoIsAnswered = MainWindow.MyZoneController.Whois.GetWhoIsInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
                    else
                        whoIsAnswered = MainWindow.MyZoneController.Whois.GetWhoIsInfo(0, 0);
                }

            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "CheckForController - ControllerConnection", " ", ex.Message, System.DateTime.Now.ToString());
            }

            return whoIsAnswered;
        }
    }
}
