/*
 * Backs up and restores controller settings over MainWindow's channel, running the device traffic
 * on a BackgroundWorker while a modal progress dialog blocks the UI thread. A backup queries each
 * controller, or a single id, for WhoIs, link status and per-zone parameters and configuration,
 * plus a profile for BLDC units. Each response is appended in a fixed-size slot to DZC_<id>.ezlbak
 * in a new timestamped folder. A restore reads the same layout back, checks it against the live
 * device and writes the zone blocks. Results go to MainWindow.reportList as Reports, and
 * showReport tells the caller whether to display them.
 */
using PritaFen.Classes;
using PritaFen.Windows;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;

namespace PritaFen.Classes
{
    public class BackupAndRestoreDZC
    {
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// This is the backup or restore folder. The worker reads it, so it is assigned before
        /// RunWorkerAsync.
        /// </summary>
        public string Path = "";
        public bool isPathCorrect = false;
        public bool showReport = false;
        /// <summary>
        /// Holds the full paths from Directory.GetFiles of the restore folder; the worker searches
        /// them for DZC_&lt;id&gt;.ezlbak names.
        /// </summary>
        public List<string> fileNames;
        /// <summary>
        /// The field is static, so every instance shares one worker. The DoWork handlers reach it
        /// through this field to report progress and check cancellation.
        /// </summary>
        private static BackgroundWorker worker = null;
        public WindowDialogBox dialogBox;
        /// <summary>
        /// Set in the DoWork finally block, so the UI thread, blocked in WaitOne after a cancel,
        /// resumes only once the worker has stopped adding to reportList.
        /// </summary>
        public AutoResetEvent resetEvent;

        /// <summary>
        /// A dzcId of 0 backs up every controller in the system map; any other value backs up only
        /// the controller with that DzcId. ShowDialog blocks until the dialog closes, either from
        /// the completion handler or from the user. A true result is treated as a cancel.
        /// </summary>
        public void BackupConfigurations(string path, int dzcId = 0)
        {
            // The folder name joins day of year, hour, minute and second without zero padding, so
            // second 7 appears as 7 rather than 07.
            path = path + "\\EZL_Backup_" + DateTime.Now.DayOfYear.ToString() + "_" + DateTime.Now.Hour.ToString() + "_" + DateTime.Now.Minute.ToString() + "_" + DateTime.Now.Second.ToString();

            Directory.CreateDirectory(path);

            // Cleared before the run so that the count checked after the dialog reflects only this
            // run.
            MainWindow.reportList.Clear();
            Path = path;
            worker = new BackgroundWorker();
            worker.WorkerReportsProgress = true;
            worker.WorkerSupportsCancellation = true;
            worker.DoWork += new DoWorkEventHandler(Worker_DoBackup);
            worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(Worker_BackupCompleted);
            resetEvent = new AutoResetEvent(false);
            // ProgressChanged is raised through the UI thread's synchronization context. No
            // progress handler can touch dialogBox until ShowDialog starts pumping messages, and
            // by then the next line has assigned it.
            worker.RunWorkerAsync(dzcId);
            dialogBox = new WindowDialogBox("Preparing to back up controller(s)", "CANCEL");
            var dialogResult = dialogBox.ShowDialog();

            // CancelAsync only sets CancellationPending, which the system loop polls between
            // controllers, so the controller in progress finishes first. WaitOne holds the UI
            // thread until the worker's finally block signals.
            if (dialogResult == true)
            {
                worker.CancelAsync();
                Mouse.OverrideCursor = Cursors.Wait;
                resetEvent.WaitOne();
                resetEvent.Reset();
            }

            // An empty list means nothing was recorded, or the completion handler cleared it after
            // an error. Any non-empty list counts as success, or as partial success after a
            // cancel.
            if (MainWindow.reportList.Count > 0)
            {
                if (dialogResult == true)
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Process was canceled. Backups may only be partially completed!");
                else
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Backup complete");
                showReport = true;
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowError("Backup failed");
                showReport = false;
            }
            worker.Dispose();

            Mouse.OverrideCursor = Cursors.Arrow;
        }

        /// <summary>
        /// Runs on the worker thread, and each mode attaches its own ProgressChanged handler for
        /// the run and detaches it afterwards. An exception ends the run and reaches the completion
        /// handler as e.Error, while the finally block still signals resetEvent.
        /// </summary>
        private void Worker_DoBackup(object sender, DoWorkEventArgs e)
        {
            int dzcId = (int)e.Argument;

            try
            {
            if (dzcId == 0)
            {
                worker.ProgressChanged += new ProgressChangedEventHandler(SystemBackup_ProgressChanged);

                foreach (DZCZonesInformation zoneInfo in MainWindow.systemMap.DzcZonesInformation)
                {
                    // Checked once per controller, so a cancel takes effect only between
                    // controllers.
                    if (worker.CancellationPending)
                    {
                        e.Cancel = true;
                        break;
                    }

                    // The percent is the id's share of the controller count, and the handler
                    // reverses it. DzcId 3 of 4 reports 75, and 75 * 4 / 100 shows 3/4.
                    int progressPercentage = zoneInfo.DzcId * 100 / MainWindow.systemMap.CountOfDZCDevices;

                    worker.ReportProgress(progressPercentage);

                    MainWindow.reportList.Add(GetDZCBackupInfo(zoneInfo, Path));
                }
                worker.ProgressChanged -= new ProgressChangedEventHandler(SystemBackup_ProgressChanged);
            }
            else
            {
                worker.ProgressChanged += new ProgressChangedEventHandler(IndividualBackup_ProgressChanged);

                // Single-controller mode sends the id itself instead of a percent: negative marks
                // the start and positive marks the end.
                worker.ReportProgress(-dzcId);

                // First throws if no controller has this id. That ends the run with an error, and
                // the completion handler then clears reportList.
                var zoneInfo = MainWindow.systemMap.DzcZonesInformation.Where(zone => zone.DzcId == dzcId).First();

                MainWindow.reportList.Add(GetDZCBackupInfo(zoneInfo, Path));

                worker.ReportProgress(dzcId);

                worker.ProgressChanged -= new ProgressChangedEventHandler(IndividualBackup_ProgressChanged);
            }
            }
            finally
            {
            resetEvent.Set();
            }
        }

        private void SystemBackup_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            var reportedDZC = (e.ProgressPercentage * MainWindow.systemMap.CountOfDZCDevices) / 100;
            dialogBox.DialogText = string.Format("Backing up controller {0}/{1}", reportedDZC, MainWindow.systemMap.CountOfDZCDevices);
            dialogBox.progressBar.Value = e.ProgressPercentage;
        }

        /// <summary>
        /// Math.Abs recovers the id from either sign, and the sign alone picks an empty or a full
        /// bar.
        /// </summary>
        private void IndividualBackup_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {

            var reportedDZC = e.ProgressPercentage;
            dialogBox.DialogText = string.Format("Backing up controller {0}", Math.Abs(reportedDZC));
            if (reportedDZC < 0)
                dialogBox.progressBar.Value = 0;
            else
                dialogBox.progressBar.Value = 100;
        }

        /// <summary>
        /// Runs on the UI thread after DoWork ends. An error clears reportList unless a cancel was
        /// pending, so the caller reports failure rather than a partial success.
        /// </summary>
        private void Worker_BackupCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null && !((BackgroundWorker)sender).CancellationPending)
                MainWindow.reportList.Clear();
            // A cancelled run's dialog was already closed when ShowDialog returned true, so any
            // exception from Close is ignored. Otherwise, closing it here is what ends ShowDialog
            // in the caller.
            if (e.Cancelled)
            {
                try
                {
                    dialogBox.Close();
                }
                catch (Exception)
                {
                }
            }
            else
            {
                dialogBox.Close();
            }
        }

        /// <summary>
        /// Accepts the folder when any file's full path contains DZC_ and ends in .ezlbak;
        /// otherwise it shows an error and returns without starting a worker. The rest follows
        /// BackupConfigurations: the same worker setup, dialog, cancel wait and toast logic over
        /// reportList.
        /// </summary>
        public void RestoreConfigurations(string path, int dzcId = 0)
        {
            MainWindow.reportList.Clear();
            fileNames = Directory.GetFiles(path).ToList();
            for (int i = 0; i < fileNames.Count; i++)
            {
                if (fileNames[i].Contains("DZC_") && fileNames[i].EndsWith(".ezlbak"))
                {
                    isPathCorrect = true;
                    break;
                }
            }

            if (!isPathCorrect)
            {
                MainWindow.TOAST_NOTIFICATION.ShowError("No backup files found in " + path);
                showReport = false;
                return;
            }

            Path = path;
            worker = new BackgroundWorker();
            worker.WorkerReportsProgress = true;
            worker.WorkerSupportsCancellation = true;
            worker.DoWork += new DoWorkEventHandler(Worker_DoRestore);
            worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(Worker_RestoreCompleted);
            resetEvent = new AutoResetEvent(false);
            worker.RunWorkerAsync(dzcId);
            dialogBox = new WindowDialogBox("Preparing to restore controller(s)", "CANCEL");
            var dialogResult = dialogBox.ShowDialog();

            if (dialogResult == true)
            {
                worker.CancelAsync();
                Mouse.OverrideCursor = Cursors.Wait;
                resetEvent.WaitOne();
                resetEvent.Reset();
            }

            if (MainWindow.reportList.Count > 0)
            {
                if (dialogResult == true)
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Process was canceled. Backups may only be partially completed!");
                else
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Restore complete");
                showReport = true;
            }
            else
            {
                MainWindow.TOAST_NOTIFICATION.ShowError("Restore failed");
                showReport = false;
            }
            worker.Dispose();

            Mouse.OverrideCursor = Cursors.Arrow;
        }

        /// <summary>
        /// Mirrors Worker_DoBackup, but matches each controller to its file by the exact name
        /// DZC_&lt;id&gt;.ezlbak among fileNames.
        /// </summary>
        private void Worker_DoRestore(object sender, DoWorkEventArgs e)
        {
            int dzcId = (int)e.Argument;

            try
            {
            if (dzcId == 0)
            {
                worker.ProgressChanged += new ProgressChangedEventHandler(SystemRestore_ProgressChanged);

                foreach (DZCZonesInformation zoneInfo in MainWindow.systemMap.DzcZonesInformation)
                {
                    if (worker.CancellationPending)
                    {
                        e.Cancel = true;
                        break;
                    }

                    int progressPercentage = zoneInfo.DzcId * 100 / MainWindow.systemMap.CountOfDZCDevices;

                    worker.ReportProgress(progressPercentage);

                    string fileName = string.Empty;
                    try
                    {
                        // First throws when no file is named for this id. The catch then records
                        // a Report holding only DzcId, so the controller still shows in the
                        // report. fileName stays empty, so no restore is attempted for it.
                        fileName = fileNames.Where(zone => System.IO.Path.GetFileName(zone) == "DZC_" + zoneInfo.DzcId.ToString() + ".ezlbak").First();
                    }
                    catch (Exception)
                    {
                        Report report = new Report();
                        report.DzcId = zoneInfo.DzcId;
                        MainWindow.reportList.Add(report);
                    }

                    if (!string.IsNullOrEmpty(fileName))
                    {
                        MainWindow.reportList.Add(WriteRestoreObjects(fileName, zoneInfo.DzcId));
                    }
                }
                worker.ProgressChanged -= new ProgressChangedEventHandler(SystemRestore_ProgressChanged);
            }
            else
            {
                worker.ProgressChanged += new ProgressChangedEventHandler(IndividualRestore_ProgressChanged);

                worker.ReportProgress(-dzcId);

                // FirstOrDefault gives null when no file matches. A missing backup then only shows
                // a warning and adds no Report, which leaves reportList empty so the caller
                // reports that the restore failed.
                var fileName = fileNames.Where(zone => System.IO.Path.GetFileName(zone) == "DZC_" + dzcId.ToString() + ".ezlbak").FirstOrDefault();

                if (string.IsNullOrEmpty(fileName))
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please make sure to take a backup of the selected DZC before restoring");
                }
                else
                {
                    MainWindow.reportList.Add(WriteRestoreObjects(fileName, dzcId));
                }

                worker.ReportProgress(dzcId);

                worker.ProgressChanged -= new ProgressChangedEventHandler(IndividualRestore_ProgressChanged);
            }
            }
            finally
            {
            resetEvent.Set();
            }
        }

        private void SystemRestore_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            var reportedDZC = (e.ProgressPercentage * MainWindow.systemMap.CountOfDZCDevices) / 100;
            dialogBox.DialogText = string.Format("Restoring controller {0}/{1}", reportedDZC, MainWindow.systemMap.CountOfDZCDevices);
            dialogBox.progressBar.Value = e.ProgressPercentage;
        }

        private void IndividualRestore_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            var reportedDZC = e.ProgressPercentage;
            dialogBox.DialogText = string.Format("Restoring controller {0}", Math.Abs(reportedDZC));
            if (reportedDZC < 0)
                dialogBox.progressBar.Value = 0;
            else
                dialogBox.progressBar.Value = 100;
        }

        private void Worker_RestoreCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null && !((BackgroundWorker)sender).CancellationPending)
                MainWindow.reportList.Clear();
            if (e.Cancelled)
            {
                try
                {
                    dialogBox.Close();
                }
                catch (Exception)
                {
                }
            }
            else
            {
                dialogBox.Close();
            }
        }

        /// <summary>
        /// Reads the whole backup file and re-queries the live controller for WhoIs and link
        /// status. Zone blocks are restored only when WhoIs byte 9 and link status bytes 12 and 14
        /// equal the stored copies. retVal is the read offset through the layout GetDZCBackupInfo
        /// writes: 69 WhoIs bytes, 21 link status bytes, then per zone a 67-byte parameter block
        /// and a 67-byte configuration block, plus a 67-byte profile block when BLDC.
        /// </summary>
        private Report WriteRestoreObjects(string fileName, int dzcId)
        {
            int retVal = 0;

            var allBytes = File.ReadAllBytes(fileName);
            Report report = new Report();
            report.DzcId = dzcId;

            var zoneInfo = MainWindow.systemMap.DzcZonesInformation.Where(zone => zone.DzcId == dzcId).First();

            var isWhoIs = MainWindow.dualZoneController.GetDZCWhoIs(MainWindow.channel, zoneInfo.ZoneAAddress, MainWindow.systemMap.ConnectedDZCId, queryLinkStatus: false);
            // If the query fails, this zero-filled buffer stays in place and is compared against
            // the file as is.
            var whoIsResponse = new byte[69];

            if (isWhoIs)
            {
                whoIsResponse = ChRp.RxMsg;
                report.WhoIs = true;
                // The BLDC decision comes from the live WhoIs, not from the file. It decides
                // whether a profile block is read after each zone's configuration.
                if (MainWindow.dualZoneController.whoIsData[2] == "032.602")
                {
                    report.isBLDC = true;
                }
                else
                {
                    report.isBLDC = false;
                }
            }
            else
            {
                report.WhoIs = false;
                report.isBLDC = false;
            }

            var isLinkstatus = MainWindow.dualZoneController.QueryLinkStatus(MainWindow.channel, zoneInfo.ZoneAAddress, MainWindow.systemMap.ConnectedDZCId, MainWindow.systemMap.ConnectedDZCId);
            var linkStatusResponse = new byte[21];

            if (isLinkstatus)
            {
                linkStatusResponse = ChRp.RxMsg;
                report.LinkStatus = true;
            }
            else
            {
                report.LinkStatus = false;
            }

            var fileWhoIsResponse = new byte[69];
            var fileLinkStatusResponse = new byte[21];

            // WhoIs sits at offset 0 and link status at 69, so zone A starts at 90.
            Array.Copy(allBytes, retVal, fileWhoIsResponse, 0, 69);
            retVal = retVal + 69;

            Array.Copy(allBytes, retVal, fileLinkStatusResponse, 0, 21);
            retVal = retVal + 21;

            // On a mismatch nothing is written, and the Report keeps only the WhoIs and link
            // status flags.
            if (whoIsResponse[9] == fileWhoIsResponse[9] && linkStatusResponse[12] == fileLinkStatusResponse[12] && linkStatusResponse[14] == fileLinkStatusResponse[14])
            {
                // Each 68-byte buffer receives 67 file bytes, so its last byte stays zero.
                byte[] restoreForZoneAPara = new byte[68];
                Array.Copy(allBytes, retVal, restoreForZoneAPara, 0, 67);
                retVal = retVal + 67;

                MainWindow.dualZoneController.Copy_Response_To_Parameter_Object(ref restoreForZoneAPara, ref MainWindow.dualZoneController.Temp_Module_Parameter_Object);
                var zoneAParaDownloadCheck = MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, zoneInfo.ZoneAAddress, ref MainWindow.dualZoneController.Temp_Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                if (zoneAParaDownloadCheck)
                {
                    report.ZoneA_ParamInfo = true;
                }
                else
                {
                    report.ZoneA_ParamInfo = false;
                }

                byte[] restoreForZoneAConfig = new byte[68];
                Array.Copy(allBytes, retVal, restoreForZoneAConfig, 0, 67);
                retVal = retVal + 67;

                MainWindow.dualZoneController.Copy_Response_To_Configuration_Object(ref restoreForZoneAConfig, ref MainWindow.dualZoneController.Temp_Module_Configuration_Object);
                var zoneAConfigDownloadCheck = MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, zoneInfo.ZoneAAddress, ref MainWindow.dualZoneController.Temp_Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                if (zoneAConfigDownloadCheck)
                {
                    report.ZoneA_ConfigInfo = true;
                }
                else
                {
                    report.ZoneA_ConfigInfo = false;
                }

                // In a BLDC file, zone A ends with a profile at offset 224, which pushes zone B
                // from offset 224 to 291.
                if (report.isBLDC)
                {
                    byte[] restoreForZoneAProfile = new byte[68];
                    Array.Copy(allBytes, retVal, restoreForZoneAProfile, 0, 67);
                    retVal = retVal + 67;

                    MainWindow.bldcController.Copy_Response_To_BLDC_Profile_Object(ref restoreForZoneAProfile, ref MainWindow.bldcController.Temp_BLDC_Profile_Object);
                    var zoneAProfileDownloadCheck = MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, zoneInfo.ZoneAAddress, ref MainWindow.bldcController.Temp_BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId);
                    if (zoneAProfileDownloadCheck)
                    {
                        report.ZoneA_BLDCInfo = true;
                    }
                    else
                    {
                        report.ZoneA_BLDCInfo = false;
                    }
                }

                // Runs while the Temp objects still hold zone A's data, before zone B's blocks are
                // loaded into the same objects. Only the zone the application is connected to has
                // its live objects replaced.
                if (zoneInfo.ZoneAAddress == MainWindow.systemMap.ConnectedZoneAddress && zoneInfo.ZoneAId == MainWindow.systemMap.ConnectedZoneId)
                {
                    MainWindow.dualZoneController.Module_Parameter_Object = MainWindow.dualZoneController.Temp_Module_Parameter_Object;
                    MainWindow.dualZoneController.Module_Configuration_Object = MainWindow.dualZoneController.Temp_Module_Configuration_Object;
                    if (report.isBLDC)
                    {
                        MainWindow.bldcController.BLDC_Profile_Object = MainWindow.bldcController.Temp_BLDC_Profile_Object;
                    }
                }

                byte[] restoreForZoneBPara = new byte[68];
                Array.Copy(allBytes, retVal, restoreForZoneBPara, 0, 67);
                retVal = retVal + 67;

                MainWindow.dualZoneController.Copy_Response_To_Parameter_Object(ref restoreForZoneBPara, ref MainWindow.dualZoneController.Temp_Module_Parameter_Object);
                var zoneBParaDownloadCheck = MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, zoneInfo.ZoneBAddress, ref MainWindow.dualZoneController.Temp_Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                if (zoneBParaDownloadCheck)
                {
                    report.ZoneB_ParamInfo = true;
                }
                else
                {
                    report.ZoneB_ParamInfo = false;
                }

                byte[] restoreForZoneBConfig = new byte[68];
                Array.Copy(allBytes, retVal, restoreForZoneBConfig, 0, 67);
                retVal = retVal + 67;

                MainWindow.dualZoneController.Copy_Response_To_Configuration_Object(ref restoreForZoneBConfig, ref MainWindow.dualZoneController.Temp_Module_Configuration_Object);
                var zoneBConfigDownloadCheck = MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, zoneInfo.ZoneBAddress, ref MainWindow.dualZoneController.Temp_Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
                if (zoneBConfigDownloadCheck)
                {
                    report.ZoneB_ConfigInfo = true;
                }
                else
                {
                    report.ZoneB_ConfigInfo = false;
                }

                if (report.isBLDC)
                {
                    byte[] restoreForZoneBProfile = new byte[68];
                    Array.Copy(allBytes, retVal, restoreForZoneBProfile, 0, 67);
                    retVal = retVal + 67;

                    MainWindow.bldcController.Copy_Response_To_BLDC_Profile_Object(ref restoreForZoneBProfile, ref MainWindow.bldcController.Temp_BLDC_Profile_Object);
                    var zoneBProfileDownloadCheck = MainWindow.bldcController.WriteParametersToZone(MainWindow.channel, zoneInfo.ZoneBAddress, ref MainWindow.bldcController.Temp_BLDC_Profile_Object, MainWindow.systemMap.ConnectedDZCId);
                    if (zoneBProfileDownloadCheck)
                    {
                        report.ZoneB_BLDCInfo = true;
                    }
                    else
                    {
                        report.ZoneB_BLDCInfo = false;
                    }
                }

                // Applies the same update for zone B, matched by its address and id.
                if (zoneInfo.ZoneBAddress == MainWindow.systemMap.ConnectedZoneAddress && zoneInfo.ZoneBId == MainWindow.systemMap.ConnectedZoneId)
                {
                    MainWindow.dualZoneController.Module_Parameter_Object = MainWindow.dualZoneController.Temp_Module_Parameter_Object;
                    MainWindow.dualZoneController.Module_Configuration_Object = MainWindow.dualZoneController.Temp_Module_Configuration_Object;
                    if (report.isBLDC)
                    {
                        MainWindow.bldcController.BLDC_Profile_Object = MainWindow.bldcController.Temp_BLDC_Profile_Object;
                    }
                }
            }

            return report;
        }

        /// <summary>
        /// Writes the backup file in the fixed order WriteRestoreObjects reads: 69 WhoIs bytes, 21
        /// link status bytes, then the zone A and zone B blocks from GetZonesData. A failed query
        /// still appends zeros of the slot's length, so later blocks keep their offsets. The Report
        /// flags record which queries succeeded.
        /// </summary>
        private Report GetDZCBackupInfo(DZCZonesInformation zoneInfo, string path)
        {
            Report report = new Report();
            report.DzcId = zoneInfo.DzcId;

            var isWhoIs = MainWindow.dualZoneController.GetDZCWhoIs(MainWindow.channel, zoneInfo.ZoneAAddress, MainWindow.systemMap.ConnectedDZCId, queryLinkStatus: false);
            // Each controller gets its own file inside the run folder, created by the first
            // append.
            var path1 = "\\DZC_" + zoneInfo.DzcId.ToString() + ".ezlbak";
            if (isWhoIs)
            {
                AppendBytesToFile(path + path1, ChRp.RxMsg, 69);
                report.WhoIs = true;
                if (MainWindow.dualZoneController.whoIsData[2] == "032.602")
                {
                    report.isBLDC = true;
                }
                else
                {
                    report.isBLDC = false;
                }
            }
            else
            {
                // With no WhoIs, isBLDC stays false, so GetZonesData appends no profile blocks for
                // this controller.
                AppendBytesToFile(path + path1, new byte[69], 69);
                report.WhoIs = false;
                report.isBLDC = false;
            }

            var isLinkstatus = MainWindow.dualZoneController.QueryLinkStatus(MainWindow.channel, zoneInfo.ZoneAAddress, MainWindow.systemMap.ConnectedDZCId, MainWindow.systemMap.ConnectedDZCId);

            if (isLinkstatus)
            {
                AppendBytesToFile(path + path1, ChRp.RxMsg, 21);
                report.LinkStatus = true;
            }
            else
            {
                AppendBytesToFile(path + path1, new byte[21], 21);
                report.LinkStatus = false;
            }

            GetZonesData(path + path1, zoneInfo.ZoneAAddress, MainWindow.systemMap.ConnectedDZCId, ref report);
            GetZonesData(path + path1, zoneInfo.ZoneBAddress, MainWindow.systemMap.ConnectedDZCId, ref report);
            return report;
        }

        /// <summary>
        /// Appends parameter and configuration blocks of 67 bytes each for one zone, plus a 67-byte
        /// profile block when report.isBLDC is set, reading each into the shared Temp objects. Zone
        /// addresses above 128 set the zone B flags and all others the zone A flags, so address 129
        /// marks ZoneB_ParamInfo and 128 marks ZoneA_ParamInfo.
        /// </summary>
        private void GetZonesData(string path, int zoneAddress, int dzcId, ref Report report)
        {
            var isZoneAParaSuccess = MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, zoneAddress, ref MainWindow.dualZoneController.Temp_Module_Parameter_Object, dzcId);
            if (isZoneAParaSuccess)
            {
                AppendBytesToFile(path, ChRp.RxMsg, 67);
                if (zoneAddress > 128)
                {
                    report.ZoneB_ParamInfo = true;
                }
                else
                {
                    report.ZoneA_ParamInfo = true;
                }
            }
            else
            {
                AppendBytesToFile(path, new byte[67], 67);
                if (zoneAddress > 128)
                {
                    report.ZoneB_ParamInfo = false;
                }
                else
                {
                    report.ZoneA_ParamInfo = false;
                }
            }

            var isZoneAConfigSuccess = MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, zoneAddress, ref MainWindow.dualZoneController.Temp_Module_Configuration_Object, dzcId);
            if (isZoneAConfigSuccess)
            {
                AppendBytesToFile(path, ChRp.RxMsg, 67);
                if (zoneAddress > 128)
                {
                    report.ZoneB_ConfigInfo = true;
                }
                else
                {
                    report.ZoneA_ConfigInfo = true;
                }
            }
            else
            {
                AppendBytesToFile(path, new byte[67], 67);
                if (zoneAddress > 128)
                {
                    report.ZoneB_ConfigInfo = false;
                }
                else
                {
                    report.ZoneA_ConfigInfo = false;
                }
            }

            if (report.isBLDC)
            {
                var isZoneAProfileSuccess = MainWindow.bldcController.ReadBLDCProfile(MainWindow.channel, zoneAddress, ref MainWindow.bldcController.Temp_BLDC_Profile_Object, dzcId);
                if (isZoneAProfileSuccess)
                {
                    AppendBytesToFile(path, ChRp.RxMsg, 67);
                    if (zoneAddress > 128)
                    {
                        report.ZoneB_BLDCInfo = true;
                    }
                    else
                    {
                        report.ZoneA_BLDCInfo = true;
                    }
                }
                else
                {
                    AppendBytesToFile(path, new byte[67], 67);
                    if (zoneAddress > 128)
                    {
                        report.ZoneB_BLDCInfo = false;
                    }
                    else
                    {
                        report.ZoneA_BLDCInfo = false;
                    }
                }
            }
        }

        /// <summary>
        /// FileMode.Append creates the file when it is absent and writes at its end. bytes must
        /// hold at least count bytes, or Write throws.
        /// </summary>
        private void AppendBytesToFile(string path, byte[] bytes, int count)
        {
            using (var stream = new FileStream(path, FileMode.Append))
            {
                stream.Write(bytes, 0, count);
            }
        }
    }
}
