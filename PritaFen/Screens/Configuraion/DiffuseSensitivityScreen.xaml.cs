/*
 * Shows the diffuse sensitivity setting on a slider and lets the user save it or revert it. The
 * constructor and Cancel_Click load the stored value from one of four sources: a connected
 * single-zone controller, a connected dual-zone controller, the offline single-zone copy or the
 * offline dual-zone copy. Save_Click writes the slider back to the same source. The slider runs
 * one above the stored value, so each load adds 1 and each save subtracts 1. Moving the slider
 * only repositions the beam and box drawings; nothing is stored until Save_Click runs.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Application = System.Windows.Application;
using PritaFen.Classes;

namespace PritaFen.Screens.Configuraion
{
    public partial class DiffuseSensitivityScreen : Page
    {
        /// <summary>
        /// Cast with as, so this is null when the application's main window is not a MainWindow;
        /// Save_Click uses it to refresh the frame after storing.
        /// </summary>
        readonly MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Loads the stored value into the slider with an offset of one, so a stored 0 shows as
        /// slider 1 and a stored 2 as slider 3.
        /// </summary>
        public DiffuseSensitivityScreen()
        {
            try
            {
                InitializeComponent();
                // The finally block resets the cursor to the arrow even when loading throws.
                Mouse.OverrideCursor = Cursors.Wait;
                if (ZoneController.ControllerConnected)
                {
                    if(MainWindow.controllerIsDZC == false)
                    {
                        diffuseSensitivitySlider.Value = MainWindow.MyZoneController.G3Parameters.DiffuseSensitivity + 1;
                    }
                    else
                    {
                        diffuseSensitivitySlider.Value = MainWindow.dualZoneController.Module_Parameter_Object.Diffuse_Attenuation + 1;
                    }
                }
                else if(MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected !=4)
                {
                    // Offline, selections 3 and 4 read the dual-zone offline object, and every
                    // other selection reads the single-zone offline controller.
                    diffuseSensitivitySlider.Value = MainWindow.OfflineController.G3Parameters.DiffuseSensitivity + 1;
                }
                else
                {
                    diffuseSensitivitySlider.Value = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Diffuse_Attenuation + 1;
                }
            }
            catch (Exception ex)
            {
                // On failure the error is only logged; the slider keeps its previous value and the
                // user sees no message.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "DiffuseSensitivityScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Moves the beam and box drawings in step with the slider, shifting both 50 units to the
        /// right for each slider step.
        /// </summary>
        private void DiffuseSensitivitySlider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            try
            {
                // Slider 1 gives beamLeft 107, boxLeft 45 and boxRight 453; slider 3 gives 207,
                // 145 and 353. The int cast truncates any fractional slider value.
                int beamLeft = (int)((((diffuseSensitivitySlider.Value) - 1) * 50) + 107);
                int boxLeft = (int)((((diffuseSensitivitySlider.Value) - 1) * 50) + 45);
                // boxLeft plus boxRight always totals 498, so the box keeps its width and only
                // slides.
                int boxRight = (int)(453 - (((diffuseSensitivitySlider.Value) - 1) * 50));
                beam.Margin = new Thickness(beamLeft, 47, 86, 129);
                box.Margin = new Thickness(boxLeft, 22, boxRight, 107);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "DiffuseSensitivitySlider_ValueChanged - DiffuseSensitivityScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Reverts the slider to the value held by the current source. For a connected single-zone
        /// controller it also resets the pending EditController value to the controller's value.
        /// </summary>
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Cancel.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    if(MainWindow.controllerIsDZC == false)
                    {
                        diffuseSensitivitySlider.Value = MainWindow.MyZoneController.G3Parameters.DiffuseSensitivity + 1;
                        MainWindow.EditController.G3Parameters.DiffuseSensitivity = MainWindow.MyZoneController.G3Parameters.DiffuseSensitivity;
                    }
                    else
                    {
                        diffuseSensitivitySlider.Value = MainWindow.dualZoneController.Module_Parameter_Object.Diffuse_Attenuation + 1;
                    }
                }
                else if(MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected !=4)
                {
                    diffuseSensitivitySlider.Value = MainWindow.OfflineController.G3Parameters.DiffuseSensitivity + 1;
                }
                else
                {
                    diffuseSensitivitySlider.Value = MainWindow.dualZoneController.Offline_Module_Parameter_Object.Diffuse_Attenuation + 1;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - DiffuseSensitivityScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Cancel.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Stores the slider value minus 1 into the current source. A connected controller is
        /// written only when the new value differs from what it already holds, and a toast reports
        /// success, failure or no change. Offline, only the in-memory copy changes and success is
        /// always reported.
        /// </summary>
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                Save.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    // This runs before the dual-zone check, so EditController is updated on both
                    // connected paths. The int cast truncates, so slider 4 becomes stored 3.
                    MainWindow.EditController.G3Parameters.DiffuseSensitivity = (int)diffuseSensitivitySlider.Value - 1;
                    if(MainWindow.controllerIsDZC == false)
                    {
                        if (MainWindow.EditController.G3Parameters.DiffuseSensitivity != MainWindow.MyZoneController.G3Parameters.DiffuseSensitivity)
                        {
                            if (MainWindow.writeToController.WriteDiffuseSensitivity(MainWindow.EditController.G3Parameters.DiffuseSensitivity))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                    }
                    else
                    {
                        // The comparison is in slider units: stored 2 plus 1 equals slider 3, so
                        // slider 3 counts as no change and only the warning is shown.
                        if((MainWindow.dualZoneController.Module_Parameter_Object.Diffuse_Attenuation + 1) != (byte)diffuseSensitivitySlider.Value)
                        {
                            // The shared parameter object is changed before the write and passed
                            // by reference, so it already holds the new value when it is sent.
                            MainWindow.dualZoneController.Module_Parameter_Object.Diffuse_Attenuation = (byte)((int)diffuseSensitivitySlider.Value - 1);
                            if(MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel,MainWindow.systemMap.ConnectedZoneAddress,ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
                            {
                                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
                            }
                            else
                            {
                                // After a failed write the object is read back from the zone,
                                // replacing the value set above with whatever the zone reports.
                                MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
                            }
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
                        }
                    }
                }
                else
                {
                    if(MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected !=4)
                    {
                        MainWindow.OfflineController.G3Parameters.DiffuseSensitivity = (int)diffuseSensitivitySlider.Value - 1;
                    }
                    else
                    {
                        MainWindow.dualZoneController.Offline_Module_Parameter_Object.Diffuse_Attenuation = (byte)((int)diffuseSensitivitySlider.Value - 1);
                    }
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
                }
                // Runs on every path that gets this far, including the warning and failure cases;
                // it is skipped only when an exception is thrown.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - DiffuseSensitivityScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
