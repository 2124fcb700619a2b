/*
 * Resets and reads diagnostic counters on zone controllers through the static
 * ZoneController.Commands API and the shared MainWindow state (LocalAddress, RemoteAddress,
 * MyZoneController, logFile, TOAST_NOTIFICATION). ResetDiagnosticsInformation asks the user to
 * confirm, then hands off to one of three private senders chosen by direction, and reports the
 * outcome as a toast. GetDiagnosticInfo refreshes MainWindow.MyZoneController.ReadDiagnostics for
 * the current local/remote address pair. ResetDiagnosticsInfo resets that same pair and then calls
 * GetDiagnosticInfo to return fresh values. Every method catches its own exceptions, writes them
 * to the XML log and returns null or false instead of rethrowing.
 */
using PritaFen.Windows;
using System;
using System.Windows;
using System.Windows.Input;

namespace PritaFen.Classes
{
    public class Gen3DiagnosticInformation
    {
        /// <summary>
        /// direction picks the scope: "resetUp" and "resetDown" are matched exactly and
        /// case-sensitively, and any other value, null included, resets in both directions.
        /// </summary>
        public void ResetDiagnosticsInformation(String direction)
        {
            try
            {
                if (direction == "resetUp")
                {
                    // The cursor becomes an arrow while the modal dialog is open and the wait
                    // cursor afterwards; it is still the wait cursor when this method returns.
                    Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
                    var dialogResult = WindowDialogBox.ShowDialogBox("This will reset the diagnostics information in all zone controllers upstream from here. " +
                        Environment.NewLine + "Do you really want to do this?");
                    Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;

                    // ShowDialogBox's result is compared with true, so a null result counts as a
                    // refusal and nothing is sent.
                    if (dialogResult == true)
                    {
                        // The private sender returns false both when the command reports failure
                        // and when it throws, so either case ends in the failure toast.
                        var returnValue = SendResetDiagnosticsUpstream();

                        if (returnValue)
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Reset diagnostics upstream successful");
                        else
                            MainWindow.TOAST_NOTIFICATION.ShowError("Failed to reset Diagnostic Information upstream");
                    }
                }
                else if (direction == "resetDown")
                {
                    Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
                    var dialogResult = WindowDialogBox.ShowDialogBox("This will reset the diagnostics information in all zone controllers downstream from here. " +
                        Environment.NewLine + "Do you really want to do this?");
                    Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;

                    if (dialogResult == true)
                    {
                        var returnValue = SendResetDiagnosticsDownstream();

                        if (returnValue)
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Reset diagnostics downstream successful");
                        else
                            MainWindow.TOAST_NOTIFICATION.ShowError("Failed to reset Diagnostic Information downstream");
                    }
                }
                else
                {
                    Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
                    var dialogResult = WindowDialogBox.ShowDialogBox("This will reset the diagnostics information in all zone controllers. " +
                        Environment.NewLine + "Do you really want to do this?");
                    Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;

                    if (dialogResult == true)
                    {
                        var returnValue = SendResetDiagnosticsBothDirections();
                        if (returnValue)
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Reset diagnostics both directions successful");
                        else
                            MainWindow.TOAST_NOTIFICATION.ShowError("Failed to reset Diagnostic Information in both the directions");
                    }
                }
            }
            catch (Exception ex)
            {
                // Only exceptions from the dialog or toast calls reach here, since the senders
                // catch their own; no toast is shown for them.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetDiagnosticsInformation - MainWindow", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Returns the shared MainWindow.MyZoneController.ReadDiagnostics object after it has been
        /// refreshed, so a later read changes what callers hold; null means the read reported
        /// failure or threw.
        /// </summary>
        public ReadDiagnostics GetDiagnosticInfo()
        {
            try
            {
                bool gotDiagnosticInfo = MainWindow.MyZoneController.ReadDiagnostics.GetDiagnosticInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);

                if (gotDiagnosticInfo == false)
                {
                    return null;
                }

                return MainWindow.MyZoneController.ReadDiagnostics;
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetDiagnosticInfo - MainWindow", " ", ex.Message, DateTime.Now.ToString());
                return null;
            }
        }


        public ReadDiagnostics ResetDiagnosticsInfo()
        {
            try
            {
                // The reset goes to the same local/remote pair that GetDiagnosticInfo reads, so
                // the follow-up read shows the counters just after the reset.
                bool returnValue = ZoneController.Commands.ResetDiagnosticInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);

                if (returnValue == false)
                {
                    return null;
                }

                // A null result can mean either that the reset failed or that the read after a
                // successful reset failed.
                return GetDiagnosticInfo();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ResetDiagnosticsInfo - MainWindow", " ", ex.Message, DateTime.Now.ToString());
                return null;
            }
        }

        private bool SendResetDiagnosticsUpstream()
        {
            // retval starts false, so an exception from the command leaves the method returning
            // false after logging it.
            bool retval = false;
            try
            {
                retval = ZoneController.Commands.SendResetDiagnosticsUpstream();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SendResetDiagnosticsUpstream", " ", ex.Message, DateTime.Now.ToString());
            }

            return retval;
        }

        private bool SendResetDiagnosticsDownstream()
        {
            bool retval = false;
            try
            {
                retval = ZoneController.Commands.SendResetDiagnosticsDownstream();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SendResetDiagnosticsDownstream", " ", ex.Message, DateTime.Now.ToString());
            }

            return retval;
        }

        private bool SendResetDiagnosticsBothDirections()
        {
            bool retval = false;
            try
            {
                retval = ZoneController.Commands.SendResetDiagnosticsBothDirections();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SendResetDiagnosticsBothDirections", " ", ex.Message, DateTime.Now.ToString());
            }

            return retval;
        }
    }
}
