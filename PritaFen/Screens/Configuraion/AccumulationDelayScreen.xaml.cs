/*
 * Lets the user choose one of three accumulation delay modes (0 disabled, 1 accumulation, 2
 * transport), either for a connected controller or for an offline configuration. Each path splits
 * by controller kind: dual-zone (controllerIsDZC online, or offline selection 3 or 4) uses
 * Transport_Mode on the module parameter objects, and the other kind uses
 * G3Parameters.AccumulationDelay. The constructor reads the current mode from the active source,
 * locks the page when an unloading or transport delay timer is nonzero, and highlights the
 * matching button through AssignValues. Click handlers only recolor and stage the choice; Save
 * writes it to the controller or offline object, and Cancel reloads it. The hover handlers toggle
 * text color on the highlighted button, found through buttonName and the brush colors.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.Configuraion
{
  public partial class AccumulationDelayScreen : Page
  {
    /// <summary>
    /// Instance cast of the application's main window, used only for UserControlFrame.Refresh after
    /// a save; the other MainWindow members used here are static and accessed through the class.
    /// </summary>
    MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
    /// <summary>
    /// Name of the currently highlighted button, set by the three Color methods; the hover handlers
    /// compare it with Button.Name, so these strings must match the element names.
    /// </summary>
    string buttonName = string.Empty;
    /// <summary>
    /// Staged offline selection, written by the click handlers when disconnected and copied into
    /// the offline parameters by Save; being static, it persists across instances of this page.
    /// </summary>
    static int offlineValue;
    /// <summary>
    /// Staged mode for the dual-zone path. Save compares it with Transport_Mode when online; the
    /// offline dual-zone save reads offlineValue instead.
    /// </summary>
    static int dzcAccumulationDelay;

    public AccumulationDelayScreen()
    {
      try
      {
        InitializeComponent();
        // Wait cursor during the read; the finally block restores the arrow even if an exception
        // is logged.
        Mouse.OverrideCursor = Cursors.Wait;
        if (Classes.ZoneController.ControllerConnected)
        {
          // A nonzero unloading timer (G3) or transport delay timer (dual-zone) locks every
          // control on the page and shows the warning.
          if (((!MainWindow.controllerIsDZC) && (MainWindow.MyZoneController.G3Parameters.UnloadingTimer != 0)) ||
              (MainWindow.controllerIsDZC && (MainWindow.dualZoneController.Module_Parameter_Object.Transport_Delay_Timer != 0)))
          {
            UnloadingZonePresent();
          }
          else
          {
            UnloadingZoneNotPresent();
          }
          if (!MainWindow.controllerIsDZC)
          {
            AssignValues(MainWindow.MyZoneController.G3Parameters.AccumulationDelay);
          }
          else
          {
            // The Transport_Mode enum is converted through byte, so its numeric value is taken as
            // the same 0/1/2 code that AssignValues expects.
            dzcAccumulationDelay = (byte)MainWindow.dualZoneController.Module_Parameter_Object.Transport_Mode;
            AssignValues(dzcAccumulationDelay);
          }
        }
        else
        {
          // Offline selections 3 and 4 use the dual-zone offline parameter object; any other
          // selection uses the G3 offline parameters.
          if (((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4) && (MainWindow.OfflineController.G3Parameters.UnloadingTimer != 0)) ||
              (((MainWindow.offlineControllerSelected == 3) || (MainWindow.offlineControllerSelected == 4)) && (MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transport_Delay_Timer != 0)))
          {
            UnloadingZonePresent();
          }
          else
          {
            UnloadingZoneNotPresent();
          }
          if ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))
          {
            // Seeding offlineValue means a Save without any click writes the loaded value back
            // unchanged.
            offlineValue = MainWindow.OfflineController.G3Parameters.AccumulationDelay;
            AssignValues(MainWindow.OfflineController.G3Parameters.AccumulationDelay);
          }
          else
          {
            dzcAccumulationDelay = (byte)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transport_Mode;
            offlineValue = dzcAccumulationDelay;
            AssignValues(dzcAccumulationDelay);
          }
        }
      }
      catch (Exception ex)
      {
        // Exceptions are logged, not rethrown, so the page can still appear with only part of its
        // state set.
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
      finally
      {
        Mouse.OverrideCursor = Cursors.Arrow;
      }
    }

    /// <summary>
    /// Shows the warning and disables Save, Cancel and all three mode buttons, so the mode cannot
    /// be changed while an unloading timer is set.
    /// </summary>
    private void UnloadingZonePresent()
    {
      warningText.Visibility = Visibility.Visible;
      warning.Visibility = Visibility.Visible;
      Save.IsEnabled = false;
      Cancel.IsEnabled = false;
      disabled.IsEnabled = false;
      accumulation.IsEnabled = false;
      transport.IsEnabled = false;
    }

    /// <summary>
    /// Reverse of UnloadingZonePresent: hides the warning and re-enables every control.
    /// </summary>
    private void UnloadingZoneNotPresent()
    {
      warningText.Visibility = Visibility.Hidden;
      warning.Visibility = Visibility.Hidden;
      Save.IsEnabled = true;
      Cancel.IsEnabled = true;
      disabled.IsEnabled = true;
      accumulation.IsEnabled = true;
      transport.IsEnabled = true;
    }

    /// <summary>
    /// Each Color method gives its own button light text (233,240,240) on green (96,200,0) and the
    /// other two dark text (28,28,28) on gray (221,221,221). SolidColorBrush.ToString renders these
    /// as "#FFE9F0F0", "#FF60C800" and "#FF1C1C1C", which is how the click and hover handlers
    /// recognize the states.
    /// </summary>
    private void ColorDisabledButton()
    {
      try
      {
        buttonName = "disabled";
        // This button
        disabled.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
        disabled.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
        // Update other buttons
        accumulation.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
        accumulation.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
        transport.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
        transport.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ColorDisabledButton - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    private void ColorAccumulationButton()
    {
      try
      {
        buttonName = "accumulation";
        // This button
        accumulation.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
        accumulation.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
        // Update other buttons
        disabled.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
        disabled.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
        transport.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
        transport.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ColorAccumulationButton - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    private void ColorTransportButton()
    {
      try
      {
        buttonName = "transport";
        // This button
        transport.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
        transport.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
        // Update other buttons
        accumulation.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
        accumulation.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
        disabled.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
        disabled.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ColorTransportButton - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    // Read (0) - disabled, (1) - accumulation, (2) - transport
    private void AssignValues(int accumulationDelay)
    {
      // Highlights the button for the given code; any value other than 0, 1 or 2 changes no colors
      // and leaves buttonName as it was.
      try
      {
        // Disable delayed accumulation
        if (accumulationDelay == 0)
        {
          // For mode 0, the timer of the active source is checked again: connected reads
          // Module_Parameter_Object or MyZoneController, and disconnected reads the offline
          // objects.
          bool unloadingZonePresent = true;
          ColorDisabledButton();
          if (MainWindow.controllerIsDZC || MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4)
          {
            // Only a zero timer on the source matching the connection state clears the flag, e.g.
            // connected with Transport_Delay_Timer 0 gives false, while an offline timer of 0 is
            // ignored.
            if ((MainWindow.dualZoneController.Module_Parameter_Object.Transport_Delay_Timer == 0 && Classes.ZoneController.ControllerConnected)
              || (MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transport_Delay_Timer == 0 && !(Classes.ZoneController.ControllerConnected)))
            {
              unloadingZonePresent = false;
            }
          }
          else if ((MainWindow.MyZoneController.G3Parameters.UnloadingTimer == 0 && Classes.ZoneController.ControllerConnected)
            || (MainWindow.OfflineController.G3Parameters.UnloadingTimer == 0 && !(Classes.ZoneController.ControllerConnected)))
          {
            unloadingZonePresent = false;
          }
          if (!unloadingZonePresent)
          {
            // Without an unloading zone, the disabled button keeps the light-on-green look set by
            // ColorDisabledButton.
            disabled.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
          }
          else
          {
            // With an unloading zone present, the disabled button text turns green and the other
            // two get dark text.
            disabled.Foreground = new SolidColorBrush(Colors.Green);
            accumulation.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
            transport.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
          }
        }
        // Enable delayed accumulation
        else if (accumulationDelay == 1)
        {
          ColorAccumulationButton();
        }
        // Transport mode
        else if (accumulationDelay == 2)
        {
          ColorTransportButton();
        }
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AssignValues - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    /// <summary>
    /// Highlights the disabled button, applies the hover look at once because the pointer is over
    /// it, and stages code 0. Nothing reaches a controller until Save.
    /// </summary>
    private void Disabled_Click(object sender, System.Windows.RoutedEventArgs e)
    {
      try
      {
        ColorDisabledButton();
        Button b = sender as Button;
        // Right after ColorDisabledButton this test matches the sender, so the text turns dark as
        // it would in ButtonMouseEnter.
        if (b.Foreground.ToString() == "#FFE9F0F0" && b.Background.ToString() == "#FF60C800")
        {
          b.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
        }
        if (Classes.ZoneController.ControllerConnected)
        {
          // Online, the choice goes into EditController, which Save compares against
          // MyZoneController for the G3 path.
          MainWindow.EditController.G3Parameters.AccumulationDelay = 0;
        }
        else
        {
          offlineValue = 0;
        }
        // Set on every path so the dual-zone Save branch sees the choice.
        dzcAccumulationDelay = 0;
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Disabled_Click - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    /// <summary>
    /// Same flow as Disabled_Click with code 1.
    /// </summary>
    private void Accumulation_Click(object sender, System.Windows.RoutedEventArgs e)
    {
      try
      {
        ColorAccumulationButton();
        Button b = sender as Button;
        if (b.Foreground.ToString() == "#FFE9F0F0" && b.Background.ToString() == "#FF60C800")
        {
          b.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
        }
        if (Classes.ZoneController.ControllerConnected)
        {
          MainWindow.EditController.G3Parameters.AccumulationDelay = 1;
        }
        else
        {
          offlineValue = 1;
        }
        dzcAccumulationDelay = 1;
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Accumulation_Click - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    /// <summary>
    /// Same flow as Disabled_Click with code 2.
    /// </summary>
    private void Transport_Click(object sender, System.Windows.RoutedEventArgs e)
    {
      try
      {
        ColorTransportButton();
        Button b = sender as Button;
        if (b.Foreground.ToString() == "#FFE9F0F0" && b.Background.ToString() == "#FF60C800")
        {
          b.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
        }
        if (Classes.ZoneController.ControllerConnected)
        {
          MainWindow.EditController.G3Parameters.AccumulationDelay = 2;
        }
        else
        {
          offlineValue = 2;
        }
        dzcAccumulationDelay = 2;
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Transport_Click - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    /// <summary>
    /// Drops the staged choice by reloading from the active source: online G3 resets
    /// EditController, online dual-zone resets dzcAccumulationDelay, and offline resets
    /// offlineValue. The unloading lock is not evaluated again.
    /// </summary>
    private void Cancel_Click(object sender, System.Windows.RoutedEventArgs e)
    {
      try
      {
        // Disabled during the reload to block repeated clicks; the finally block re-enables it.
        Cancel.IsEnabled = false;
        Mouse.OverrideCursor = Cursors.Wait;
        if (Classes.ZoneController.ControllerConnected)
        {
          if (!MainWindow.controllerIsDZC)
          {
            MainWindow.EditController.G3Parameters.AccumulationDelay = MainWindow.MyZoneController.G3Parameters.AccumulationDelay;
            AssignValues(MainWindow.MyZoneController.G3Parameters.AccumulationDelay);
          }
          else
          {
            dzcAccumulationDelay = (byte)MainWindow.dualZoneController.Module_Parameter_Object.Transport_Mode;
            AssignValues(dzcAccumulationDelay);
          }
        }
        else
        {
          if ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))
          {
            offlineValue = MainWindow.OfflineController.G3Parameters.AccumulationDelay;
            AssignValues(MainWindow.OfflineController.G3Parameters.AccumulationDelay);
          }
          else
          {
            dzcAccumulationDelay = (byte)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transport_Mode;
            offlineValue = dzcAccumulationDelay;
            AssignValues(dzcAccumulationDelay);
          }
        }
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
      finally
      {
        Cancel.IsEnabled = true;
        Mouse.OverrideCursor = Cursors.Arrow;
      }
    }

    private void Save_Click(object sender, System.Windows.RoutedEventArgs e)
    {
      try
      {
        Mouse.OverrideCursor = Cursors.Wait;
        Save.IsEnabled = false;
        if (Classes.ZoneController.ControllerConnected)
        {
          if (!MainWindow.controllerIsDZC)
          {
            // Writes only when the staged value differs from the stored one; otherwise it shows a
            // warning and sends nothing.
            if (MainWindow.EditController.G3Parameters.AccumulationDelay != MainWindow.MyZoneController.G3Parameters.AccumulationDelay)
            {
              // WriteAccumulationDelay reports success as a bool; on success the buttons are
              // redrawn from MyZoneController's value.
              if (MainWindow.writeToController.WriteAccumulationDelay(MainWindow.EditController.G3Parameters.AccumulationDelay))
              {
                AssignValues(MainWindow.MyZoneController.G3Parameters.AccumulationDelay);
                mainWindow.UserControlFrame.Refresh();
                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
              }
              else
              {
                MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
              }
            }
            else
            {
              MainWindow.TOAST_NOTIFICATION.ShowWarning("Current selected value is already saved to controller");
            }
          }
          else
          {
            // Compared as bytes, so a staged 2 against a stored Transport_Mode of 2 skips the
            // write and shows the warning.
            if ((byte)MainWindow.dualZoneController.Module_Parameter_Object.Transport_Mode != (byte)dzcAccumulationDelay)
            {
              // The shared Module_Parameter_Object is changed before the write, passed by ref to
              // WriteParametersToZone.
              MainWindow.dualZoneController.Module_Parameter_Object.Transport_Mode = (Classes.Transport_Delay_e)dzcAccumulationDelay;
              if (MainWindow.dualZoneController.WriteParametersToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId))
              {
                // Success is recorded through the same log method used for exceptions.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Accumulation Delay", "WriteParameterObject", "Successfull", DateTime.Now.ToString());
                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
              }
              else
              {
                // On failure the parameters are read back from the zone into the same object, so
                // the in-memory Transport_Mode no longer holds the unsaved value set above.
                System.Threading.Thread.Sleep(0);
                MainWindow.dualZoneController.ReadParametersFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Parameter_Object, MainWindow.systemMap.ConnectedDZCId);
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Accumulation Delay", "WriteParameterObject", "Failed", DateTime.Now.ToString());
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
          // Offline saves copy offlineValue with no comparison and always show the success toast.
          if ((MainWindow.offlineControllerSelected != 3) && (MainWindow.offlineControllerSelected != 4))
          {
            MainWindow.OfflineController.G3Parameters.AccumulationDelay = offlineValue;
            MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
            AssignValues(MainWindow.OfflineController.G3Parameters.AccumulationDelay);
          }
          else
          {
            // The int code is cast directly to Transport_Delay_e, then read back as a byte to
            // redraw the buttons.
            MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transport_Mode = (Classes.Transport_Delay_e)offlineValue;
            MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: Configuration saved successfully");
            AssignValues((byte)MainWindow.dualZoneController.Offline_Module_Parameter_Object.Transport_Mode);
          }
        }
        // Runs on every path that does not throw, including the warning and failure branches.
        mainWindow.UserControlFrame.Refresh();
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
      finally
      {
        Mouse.OverrideCursor = Cursors.Arrow;
        // Save is re-enabled whatever the outcome, including after a logged exception.
        Save.IsEnabled = true;
      }
    }

    /// <summary>
    /// Only the highlighted button, while showing light-on-green, switches to dark text on hover;
    /// e.g. with buttonName "transport", hovering that button turns its "#FFE9F0F0" text to
    /// "#FF1C1C1C".
    /// </summary>
    private void ButtonMouseEnter(object sender, System.Windows.Input.MouseEventArgs e)
    {
      try
      {
        // When cursor enters the selected button
        Button b = sender as Button;
        if ((buttonName == b.Name) && ((b.Foreground.ToString() == "#FFE9F0F0") && (b.Background.ToString() == "#FF60C800")))
        {
          b.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
        }
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseEnter - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    /// <summary>
    /// Walks the Button children directly in buttonGrid: every button other than buttonName gets
    /// dark text, and the highlighted one, if dark-on-green, gets its light text back.
    /// </summary>
    private void ButtonMouseLeave(object sender, System.Windows.Input.MouseEventArgs e)
    {
      try
      {
        // When cursor leaves a button, restore the text colors
        foreach (var element in buttonGrid.Children)
        {
          if (element is Button)
          {
            Button b = element as Button;
            if (b.Name != buttonName)
            {
              b.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
            }
            else
            {
              if ((b.Foreground.ToString() == "#FF1C1C1C") && (b.Background.ToString() == "#FF60C800"))
              {
                b.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
              }
            }
          }
        }
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ButtonMouseLeave - AccumulationDelayScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }
  }
}
