/*
 * Shows the firmware and boot versions and the controller type of both zones of the IO controller,
 * read from a reply to a single query. The constructor does all the work when a zone controller is
 * connected: it calls QueryIOWhoIs and then decodes fixed byte offsets of the shared
 * MainWindow.ioWhoIS buffer into the labels. On a remote connection the two zone blocks start at
 * offsets 3 and 35. On a local connection it first shuts down the monitoring screen's timer, and
 * the blocks start 64 bytes later, at 67 and 99. A failed query, a null buffer or a short buffer
 * shows the same error toast, and exceptions are logged.
 */
using PritaFen.Classes.BLDCModels;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.BLDCSettings
{
    public partial class IOControllerWhoIsScreen : Page
    {
        public static System.Timers.Timer timMonitor = new System.Timers.Timer();
        private MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;

        public IOControllerWhoIsScreen()
        {
            try
            {
                InitializeComponent();
                // The wait cursor is reset to the arrow in the finally block, so it is restored on
                // every path, including exceptions.
                Mouse.OverrideCursor = Cursors.Wait;
                // When no zone controller is connected nothing is queried and no message is shown,
                // so the labels keep the content they were given when the page was built.
                if (Classes.ZoneController.ControllerConnected == true)
                {
                    // The remote and local branches decode the same field layout, but at different
                    // offsets in the reply buffer.
                    if (MainWindow.isConnectedToRemoteDZC == true)
                    {
                        // A false return shows the error toast; on true the reply is read back
                        // from the static MainWindow.ioWhoIS buffer rather than from a return
                        // value.
                        if (MainWindow.bldcController.QueryIOWhoIs(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId))
                        {
                            if (MainWindow.ioWhoIS != null)
                            {
                                // The only size test is a length above 55 bytes; anything shorter
                                // shows the error toast.
                                if (MainWindow.ioWhoIS.Length > 55)
                                {
                                    // BitConverter reads four bytes at offset 3 in the machine's
                                    // byte order, and the custom format splits the digits with
                                    // dashes, e.g. 12345678 becomes "1-2345-678".
                                    lblAppFirmware_ZoneA.Content = string.Format("{0:#-####-###}", BitConverter.ToUInt32(MainWindow.ioWhoIS,3));
                                    // A build string is two single bytes and a two-byte value
                                    // joined with dots, e.g. bytes 2 and 5 with a 16-bit value of
                                    // 300 at offset 9 give "2.5.300".
                                    lblAppBuild_ZoneA.Content = MainWindow.ioWhoIS[7].ToString() + "." + MainWindow.ioWhoIS[8].ToString() + "." + BitConverter.ToUInt16(MainWindow.ioWhoIS,9).ToString();
                                    lblBootFirmware_ZoneA.Content = string.Format("{0:#-####-###}", BitConverter.ToUInt32(MainWindow.ioWhoIS, 11));
                                    lblBootBuild_ZoneA.Content = MainWindow.ioWhoIS[15].ToString() + "." + MainWindow.ioWhoIS[16].ToString() + "." + BitConverter.ToUInt16(MainWindow.ioWhoIS,17).ToString();
                                    // The type byte is shown in hex with no padding, e.g. 10
                                    // becomes "0xA".
                                    lblIOControllerType_ZoneA.Content = "0x" + MainWindow.ioWhoIS[19].ToString("X");

                                    // Zone B's fields follow the same layout as zone A's, 32 bytes
                                    // further on (3 to 35, 11 to 43, 19 to 51).
                                    lblAppFirmware_ZoneB.Content = string.Format("{0:#-####-###}", BitConverter.ToUInt32(MainWindow.ioWhoIS, 35));
                                    lblAppBuild_ZoneB.Content = MainWindow.ioWhoIS[39].ToString() + "." + MainWindow.ioWhoIS[40].ToString() + "." + BitConverter.ToUInt16(MainWindow.ioWhoIS, 41).ToString();
                                    lblBootFirmware_ZoneB.Content = string.Format("{0:#-####-###}", BitConverter.ToUInt32(MainWindow.ioWhoIS, 43));
                                    lblBootBuild_ZoneB.Content = MainWindow.ioWhoIS[47].ToString() + "." + MainWindow.ioWhoIS[48].ToString() + "." + BitConverter.ToUInt16(MainWindow.ioWhoIS, 49).ToString();
                                    lblIOControllerType_ZoneB.Content = "0x" + MainWindow.ioWhoIS[51].ToString("X");
                                }
                                else
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowError("An unexpected error occurred while retrieving the IO Controller Information. Please try again."); 
                                }
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowError("An unexpected error occurred while retrieving the IO Controller Information. Please try again.");
                            }
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("An unexpected error occurred while retrieving the IO Controller Information. Please try again.");
                        }
                    }
                    else
                    {
                        // Before the local query, the monitoring screen's static timer is
                        // disabled, stopped and disposed, so its ticks do not keep running during
                        // and after this query.
                        if (BLDCMonitoringScreen.timMonitor != null)
                        {
                            BLDCMonitoringScreen.timMonitor.Enabled = false;
                            BLDCMonitoringScreen.timMonitor.Stop();
                            BLDCMonitoringScreen.timMonitor.Dispose();
                            // Sleep(0) gives up the rest of this thread's time slice before the
                            // query is sent.
                            System.Threading.Thread.Sleep(0);
                        }
                        if (MainWindow.bldcController.QueryIOWhoIs(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, MainWindow.systemMap.ConnectedDZCId))
                        {
                            if (MainWindow.ioWhoIS != null)
                            {
                                if (MainWindow.ioWhoIS.Length > 55)
                                {
                                    // The local reply uses the same field layout as the remote
                                    // one, shifted by 64 bytes (3 to 67, 7 to 71, 19 to 83).
                                    lblAppFirmware_ZoneA.Content = string.Format("{0:#-####-###}", BitConverter.ToUInt32(MainWindow.ioWhoIS, 67));
                                    lblAppBuild_ZoneA.Content = MainWindow.ioWhoIS[71].ToString() + "." + MainWindow.ioWhoIS[72].ToString() + "." + BitConverter.ToUInt16(MainWindow.ioWhoIS, 73).ToString();
                                    lblBootFirmware_ZoneA.Content = string.Format("{0:#-####-###}", BitConverter.ToUInt32(MainWindow.ioWhoIS, 75));
                                    lblBootBuild_ZoneA.Content = MainWindow.ioWhoIS[79].ToString() + "." + MainWindow.ioWhoIS[80].ToString() + "." + BitConverter.ToUInt16(MainWindow.ioWhoIS, 81).ToString();
                                    lblIOControllerType_ZoneA.Content = "0x" + MainWindow.ioWhoIS[83].ToString("X");

                                    // Zone B again starts 32 bytes after zone A, at offset 99.
                                    lblAppFirmware_ZoneB.Content = string.Format("{0:#-####-###}", BitConverter.ToUInt32(MainWindow.ioWhoIS, 99));
                                    lblAppBuild_ZoneB.Content = MainWindow.ioWhoIS[103].ToString() + "." + MainWindow.ioWhoIS[104].ToString() + "." + BitConverter.ToUInt16(MainWindow.ioWhoIS, 105).ToString();
                                    lblBootFirmware_ZoneB.Content = string.Format("{0:#-####-###}", BitConverter.ToUInt32(MainWindow.ioWhoIS, 107));
                                    lblBootBuild_ZoneB.Content = MainWindow.ioWhoIS[111].ToString() + "." + MainWindow.ioWhoIS[112].ToString() + "." + BitConverter.ToUInt16(MainWindow.ioWhoIS, 113).ToString();
                                    lblIOControllerType_ZoneB.Content = "0x" + MainWindow.ioWhoIS[115].ToString("X");
                                }
                                else
                                {
                                    MainWindow.TOAST_NOTIFICATION.ShowError("An unexpected error occurred while retrieving the IO Controller Information. Please try again.");
                                }
                            }
                            else
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowError("An unexpected error occurred while retrieving the IO Controller Information. Please try again.");
                            }
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("An unexpected error occurred while retrieving the IO Controller Information. Please try again.");
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Only the exception message is logged and no toast is shown; if decoding throws
                // partway through, the labels already set keep their new values.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, nameof(IOControllerWhoIsScreen), " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
