/*
 * Runs controller-wide execution commands: an auto-configure that takes settings from a
 * neighbouring controller after the user confirms, and clone commands sent upstream, downstream or
 * in both directions. Each public method delegates to the static ZoneController.Commands API and
 * logs any exception to the XML log instead of rethrowing.
 */
using PritaFen.Windows;
using System;
using System.Threading;
using System.Windows;
using System.Windows.Input;

namespace PritaFen.Classes
{
    public class Gen3ExecutionCommands
    {
        public void AutoConfigure()
        {
            try
            {
                // The arrow cursor is shown for the confirmation dialog and the wait cursor
                // afterwards; it is not reset when this method returns.
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
                var dialogResult = WindowDialogBox.ShowDialogBox("This will replace the settings in this controller with the settings from any of the neighboring controllers. " +
                    Environment.NewLine + "Do you really want to do this?");
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;

                // A null dialog result counts as a refusal, and nothing is sent.
                if (dialogResult == true)
                {
                    bool retVal = ExecuteAutoConfigure();
                    Thread.Sleep(0);
                    // Parameters and config are re-read only after a successful command, so the
                    // displayed settings then reflect what the controller took over.
                    if (retVal == true)
                    {
                        MainWindow.controllerInfo.GetParameterInfo();
                        MainWindow.controllerInfo.GetConfigInfo();
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("Auto-Configure command successful");
                    }
                    else
                        MainWindow.TOAST_NOTIFICATION.ShowError("Auto-Configure command failed");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AutoConfigure - Gen3ExecutionCommands", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Has no handler of its own, so an exception reaches AutoConfigure's catch, which logs it
        /// without showing a failure toast.
        /// </summary>
        private bool ExecuteAutoConfigure()
        {
            return ZoneController.Commands.ExecuteAutoConfigure();
        }

        public bool SendCloneUpstream()
        {
            try
            {
                // The upstream and downstream clone commands take the local/remote address pair,
                // while the both-directions command takes no address.
                return ZoneController.Commands.SendCloneUpstream(MainWindow.LocalAddress, MainWindow.RemoteAddress);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SendCloneUpstream - Gen3ExecutionCommands", " ", ex.Message, DateTime.Now.ToString());
                return false;
            }
        }

        public bool SendCloneDownstream()
        {
            try
            {
                return ZoneController.Commands.SendCloneDownstream(MainWindow.LocalAddress, MainWindow.RemoteAddress);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SendCloneDownstream - Gen3ExecutionCommands", " ", ex.Message, DateTime.Now.ToString());
                return false;
            }
        }

        public bool SendCloneBothDirections()
        {
            try
            {
                return ZoneController.Commands.SendCloneBothDirections();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SendCloneBothDirections - Gen3ExecutionCommands", " ", ex.Message, DateTime.Now.ToString());
                return false;
            }
        }
    }
}
