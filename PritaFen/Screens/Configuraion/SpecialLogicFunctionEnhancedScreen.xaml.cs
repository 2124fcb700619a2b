/*
 * Drives a wizard page for choosing special logic functions that share four controller locations.
 * On load it lists the available functions and those already loaded, and it counts used locations
 * in the static usedLocations. The add and remove handlers keep that count, the selected list box
 * and selectedSplLogicList in step. They also switch between Save mode, which clears functions,
 * and Next mode, which moves on to SpecialLogicFunctionEnhancedScreen2. Save either writes the
 * removal to a connected controller or clears the offline parameter arrays. The static fields
 * outlive this page instance, so other screens can read the selection.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using PritaFen.Classes;

#nullable disable
namespace PritaFen.Screens.Configuraion
{
  public partial class SpecialLogicFunctionEnhancedScreen : Page
  {
    /// <summary>
    /// Copied once when the page is built, so later changes to MainWindow.loadingZoneLoaded are not
    /// seen by the handlers that read this field.
    /// </summary>
    private bool loadingZoneLoaded = MainWindow.loadingZoneLoaded;
    private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
    /// <summary>
    /// Static, so it outlives the page; LoadSpecialLogicFunctions points it at this page's selected
    /// list box so other code can reach it.
    /// </summary>
    public static ListBox selectedListBox = new ListBox();
    public static List<string> splLogicList = new List<string>();
    public static List<string> selectedSplLogicList = new List<string>();
    /// <summary>
    /// Running total of locations taken, out of 4. The add and remove handlers change it, and
    /// Cancel and a reload reset it from MainWindow.loadedSplLogics.Count.
    /// </summary>
    public static int usedLocations = 0;

    public SpecialLogicFunctionEnhancedScreen()
    {
      // Failures while building the page or loading lists are logged and not rethrown, so the page
      // can still appear with partly filled lists.
      try
      {
        this.InitializeComponent();
        this.LoadSpecialLogicFunctions();
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, nameof (SpecialLogicFunctionEnhancedScreen), " ", ex.Message, DateTime.Now.ToString());
      }
    }

    private void LoadSpecialLogicFunctions()
    {
      // Called before loadedSplLogics is read, so the count and lists below reflect what this call
      // leaves behind.
      MainWindow.controllerInfo.IdentifyCurrentLogic();
      // Counts entries, not blocks; each entry in loadedSplLogics adds one.
      SpecialLogicFunctionEnhancedScreen.usedLocations = MainWindow.loadedSplLogics.Count;
      this.availabilityLbl.Content = (object) (SpecialLogicFunctionEnhancedScreen.usedLocations.ToString() + " of 4 locations currently used");
      foreach (SpecialLogicFunctionDetails splLogic in MainWindow.splLogicList)
      {
        // Only functions of at most 4 blocks are offered, so the block count in each item is one
        // digit. The add and selection handlers rely on this when they read the item text back by
        // position.
        if (splLogic.NumOfBlocks <= 4 && splLogic.Name != "Loading Zone")
        {
          // Required functions get a trailing " *", for example "Zone Kill (1) *". The handlers
          // strip that marker before parsing.
          if (splLogic.IsRequired)
          {
            ((ItemCollection) this.splLogicListBox.Items).Add((object) (splLogic.Name + " (" + splLogic.NumOfBlocks.ToString() + ") *"));
            SpecialLogicFunctionEnhancedScreen.splLogicList.Add(splLogic.Name);
          }
          else
          {
            ((ItemCollection) this.splLogicListBox.Items).Add((object) (splLogic.Name + " (" + splLogic.NumOfBlocks.ToString() + ")"));
            SpecialLogicFunctionEnhancedScreen.splLogicList.Add(splLogic.Name);
          }
        }
      }
      // Index into loadedNumOfBlocks, kept parallel to loadedSplLogics.
      int index = 0;
      foreach (string loadedSplLogic in MainWindow.loadedSplLogics)
      {
        // When a loading zone is present, empty entries are not shown. The index still advances so
        // the later entries pick up their own block counts.
        if (MainWindow.loadingZoneLoaded && loadedSplLogic == "")
          ++index;
        else
        {
          ((ItemCollection) this.selectedSplLogicListbox.Items).Add((object) (loadedSplLogic + " (" + MainWindow.loadedNumOfBlocks[index].ToString() + ")"));
          ++index;
        }
      }
      // Removal is offered only when something other than the loading zone is present; a count of
      // 2 with the loading zone loaded means only the loading zone's locations are in use.
      if (SpecialLogicFunctionEnhancedScreen.usedLocations == 0 || SpecialLogicFunctionEnhancedScreen.usedLocations == 2 && MainWindow.loadingZoneLoaded)
        this.removeSplLogicFunc.IsEnabled = false;
      SpecialLogicFunctionEnhancedScreen.selectedListBox = this.selectedSplLogicListbox;
    }

    private void Cancel_Click(object sender, RoutedEventArgs e)
    {
      try
      {
        // Puts the count back to what the controller holds, dropping additions and removals made
        // since the page loaded, and then refreshes the frame.
        SpecialLogicFunctionEnhancedScreen.usedLocations = MainWindow.loadedSplLogics.Count;
        this.mainWindow.UserControlFrame.Refresh();
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - SpecialLogicFunctionEnhancedScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    private void Save_Click(object sender, RoutedEventArgs e)
    {
      try
      {
        // The wait cursor and the disabled Save button are undone in the finally block, even after
        // the early returns below.
        Mouse.OverrideCursor = Cursors.Wait;
        this.Save.IsEnabled = false;
        int index = 0;
        if (ZoneController.ControllerConnected)
        {
          // Same rule as the Next guard, so the remove option cannot clear locations that only the
          // loading zone holds.
          if (this.removeSplLogicFunc.IsChecked == true && SpecialLogicFunctionEnhancedScreen.usedLocations == 2 && MainWindow.loadingZoneLoaded)
          {
            MainWindow.TOAST_NOTIFICATION.ShowWarning("The loading zone function cannot be removed from this page." + Environment.NewLine + "Select LOADING ZONE on the main screen to change or remove the loading zone function.");
            return;
          }
          // The start index is 2 when a loading zone is present, as in the offline branch, so
          // locations 0 and 1 are left alone.
          if (this.loadingZoneLoaded)
            index = 2;
          if (MainWindow.writeToController.RemoveSpecialLogicFunction(index))
            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
          else
            MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
          // Writes the auxiliary input reset only if the option is ticked and the controller's
          // AuxInMode or ZoneStopPolarity is not already 0.
          if (this.resetAuxInputMode.IsEnabled && this.resetAuxInputMode.IsChecked == true && (MainWindow.MyZoneController.Configuration.AuxInMode != (byte) 0 || MainWindow.MyZoneController.Configuration.ZoneStopPolarity != (byte) 0))
          {
            if (MainWindow.writeToController.WriteAuxiliaryInputMode(0, 0))
              MainWindow.TOAST_NOTIFICATION.ShowSuccess("Reset Auxiliary Input Mode successfully");
            else
              MainWindow.TOAST_NOTIFICATION.ShowError("Cannot reset Auxiliary Input Mode");
          }
        }
        else
        {
          if (this.removeSplLogicFunc.IsChecked == true && SpecialLogicFunctionEnhancedScreen.usedLocations == 2 && MainWindow.loadingZoneLoaded)
          {
            MainWindow.TOAST_NOTIFICATION.ShowWarning("The loading zone function cannot be removed from this page." + Environment.NewLine + "Select LOADING ZONE on the main screen to change or remove the loading zone function.");
            return;
          }
          // No controller is connected, so the removal is applied to the in-memory offline
          // parameters instead.
          G3Parameters g3Parameters = MainWindow.OfflineController.G3Parameters;
          index = !MainWindow.loadingZoneLoaded ? 0 : 2;
          // Resets each location from the start index to 3. For example, with a loading zone
          // loaded, locations 2 and 3 are cleared.
          for (int index1 = index; index1 <= 3; ++index1)
          {
            g3Parameters.SetMask[index1] = (byte) 0;
            g3Parameters.SetPattern[index1] = (byte) 0;
            g3Parameters.ClearMask[index1] = (byte) 0;
            g3Parameters.ClearPattern[index1] = (byte) 0;
            g3Parameters.StateMask[index1] = (byte) 0;
            g3Parameters.StatePattern[index1] = (byte) 0;
            g3Parameters.OutDelay[index1] = (byte) 0;
            // OutState resets to 240 rather than 0, unlike the other arrays.
            g3Parameters.OutState[index1] = (byte) 240;
            g3Parameters.Flags[index1] = (byte) 0;
            g3Parameters.Timer[index1] = (byte) 0;
          }
          // The offline reset sets only AuxInMode; it does not check current values first.
          if (this.resetAuxInputMode.IsEnabled && this.resetAuxInputMode.IsChecked == true)
            MainWindow.OfflineController.Configuration.AuxInMode = (byte) 0;
          MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
        }
        // Reloads the page so the lists and counts show the saved state.
        this.mainWindow.UserControlFrame.Refresh();
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - SpecialLogicFunctionEnhancedScreen", " ", ex.Message, DateTime.Now.ToString());
      }
      finally
      {
        this.Save.IsEnabled = true;
        Mouse.OverrideCursor = Cursors.Arrow;
      }
    }

    private void Next_Click(object sender, RoutedEventArgs e)
    {
      try
      {
        // Blocks moving on when no location is used, or only the loading zone's two are.
        if (SpecialLogicFunctionEnhancedScreen.usedLocations == 0 || SpecialLogicFunctionEnhancedScreen.usedLocations == 2 && MainWindow.loadingZoneLoaded)
        {
          MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a Special Logic Function");
        }
        else
        {
          // When connected, EditController is refreshed from the live controller's parameters
          // before the next step works on it.
          if (ZoneController.ControllerConnected)
            MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);
          this.NavigationService.Navigate((object) new SpecialLogicFunctionEnhancedScreen2());
        }
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Next_Click - SpecialLogicFunctionEnhancedScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    private void RemoveSplLogicFunc_Checked(object sender, RoutedEventArgs e)
    {
      try
      {
        this.resetAuxInputMode.IsEnabled = true;
        this.description.Text = "This will remove the current Special Logic Function from the connected EZLogic controller.";
        this.Save.Visibility = Visibility.Visible;
        this.Next.Visibility = Visibility.Hidden;
        // Starts a fresh selection list, dropping any functions picked so far in this wizard.
        SpecialLogicFunctionEnhancedScreen.selectedSplLogicList = new List<string>();
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RemoveSplLogicFunc_Checked - SpecialLogicFunctionEnhancedScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    private void RemoveSplLogicFunc_Unchecked(object sender, RoutedEventArgs e)
    {
      try
      {
        // Leaves the description text as it is; only the buttons and the reset option switch back.
        this.resetAuxInputMode.IsEnabled = false;
        this.Save.Visibility = Visibility.Hidden;
        this.Next.Visibility = Visibility.Visible;
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RemoveSplLogicFunc_Checked - SpecialLogicFunctionEnhancedScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    private void AddSplLogicFunction_Click(object sender, RoutedEventArgs e)
    {
      try
      {
        if (this.splLogicListBox.SelectedItem == null)
          return;
        // Reads the block count from the text, the digit just before ")". For example, "PE On
        // Delay (1) *" becomes "PE On Delay (1)", and the character at Length-2 is "1".
        string s = this.splLogicListBox.SelectedItem.ToString().Replace(" *", "");
        int num = Convert.ToInt32(s.Substring(s.Length - 2, 1));
        // Rejects the addition before any state changes. With 3 used and a 2-block function, 5 > 4
        // shows the warning.
        if ((SpecialLogicFunctionEnhancedScreen.usedLocations + num) > 4)
        {
          MainWindow.TOAST_NOTIFICATION.ShowWarning("There is not enough room to add this function. You can create space by removing one or more functions");
        }
        else
        {
          SpecialLogicFunctionEnhancedScreen.usedLocations += num;
          ((ItemCollection) this.selectedSplLogicListbox.Items).Add((object) s);
          // The stored name keeps its " (N)" suffix but not the " *" marker.
          SpecialLogicFunctionEnhancedScreen.selectedSplLogicList.Add(s);
          // Next becomes available once something beyond the loading zone is chosen. With a
          // loading zone loaded, the count must exceed 2; without one, it must exceed 0.
          if (SpecialLogicFunctionEnhancedScreen.usedLocations > 4)
            MainWindow.TOAST_NOTIFICATION.ShowWarning("Cannot add more than a total of 4 blocks");
          else if (SpecialLogicFunctionEnhancedScreen.usedLocations > 2 && this.loadingZoneLoaded || !this.loadingZoneLoaded && SpecialLogicFunctionEnhancedScreen.usedLocations > 0)
          {
            this.Next.IsEnabled = true;
            this.Save.Visibility = Visibility.Hidden;
            this.Next.Visibility = Visibility.Visible;
            Mouse.OverrideCursor = Cursors.Arrow;
          }
          this.availabilityLbl.Content = (object) (SpecialLogicFunctionEnhancedScreen.usedLocations.ToString() + " of 4 locations currently used");
        }
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AddSplLogicFunction_Click - SpecialLogicFunctionEnhancedScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    private void RemoveSplLogicFunction_Click(object sender, RoutedEventArgs e)
    {
      try
      {
        if (this.selectedSplLogicListbox.SelectedItem == null)
          return;
        string str = this.selectedSplLogicListbox.SelectedItem.ToString();
        // Entries that begin with "Loading Zone" are refused here; the loading zone is changed
        // from the main screen.
        if (str.StartsWith("Loading Zone", StringComparison.Ordinal))
        {
          MainWindow.TOAST_NOTIFICATION.ShowWarning("The loading zone function cannot be removed from this wizard." + Environment.NewLine + "Select LOADING ZONE on the main screen to change or remove the loading zone function.");
        }
        else
        {
          // Reads the same one-digit block count as the add handler. Loaded items carry it as "
          // (N)" built from loadedNumOfBlocks.
          int num = Convert.ToInt32(str.Substring(str.Length - 2, 1));
          SpecialLogicFunctionEnhancedScreen.usedLocations -= num;
          this.selectedSplLogicListbox.Items.Remove((object) str);
          SpecialLogicFunctionEnhancedScreen.selectedSplLogicList.Remove(str);
          // With nothing left, the page switches to remove mode. Calling the Checked handler
          // directly enables the reset option, shows Save and clears selectedSplLogicList.
          if (SpecialLogicFunctionEnhancedScreen.usedLocations == 0)
          {
            this.removeSplLogicFunc.IsEnabled = false;
            this.RemoveSplLogicFunc_Checked(sender, (RoutedEventArgs) e);
            this.Save.Visibility = Visibility.Visible;
            this.Next.Visibility = Visibility.Hidden;
          }
          else if (SpecialLogicFunctionEnhancedScreen.usedLocations == 2 && this.loadingZoneLoaded)
          {
            this.Save.Visibility = Visibility.Visible;
            this.Next.Visibility = Visibility.Hidden;
          }
          else if (SpecialLogicFunctionEnhancedScreen.usedLocations < 4)
            this.addSplLogicFunction.IsEnabled = true;
          this.availabilityLbl.Content = (object) (SpecialLogicFunctionEnhancedScreen.usedLocations.ToString() + " of 4 locations currently used");
        }
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "RemoveSplLogicFunction_Click - SpecialLogicFunctionEnhancedScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }

    private void SplLogicListBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
    {
      try
      {
        // Strips the required marker and then the four-character " (N)" suffix to get the bare
        // name, for example "Zone Kill (1) *" to "Zone Kill". A null selection throws here, and
        // the exception is caught and logged.
        string str = ((Selector) (sender as ListBox)).SelectedValue.ToString().Replace(" *", "");
        string trim = str.Substring(0, str.Length - 4);
        foreach (SpecialLogicFunctionDetails splLogic in MainWindow.splLogicList)
        {
          // The first function whose name matches sets the description, and the loop stops.
          if (trim == splLogic.Name)
          {
            // These four names show fixed text here instead of their Description property.
            if (trim == "Zone Kill")
            {
              this.description.Text = "Enables the Zone Kill control signal independently over ride and shut down the zone.";
              break;
            }
            if (trim == "PE Off Delay")
            {
              this.description.Text = "Adds an off-delay timer to the photo-eye output when using the Auxiliary Output Port.";
              break;
            }
            if (trim == "PE On Delay")
            {
              this.description.Text = "Adds an on-delay timer to the photo-eye output when using the Auxiliary Output Port.";
              break;
            }
            if (trim == "Accumulation Delay")
            {
              this.description.Text = "Provides an adjustable delay before a zone stops driving when all other conditons have been met to stop the zone. Same as \"Accumulation Delay\" option except time is adjustable.";
              break;
            }
            // Any other matching function shows the description stored with it.
            this.description.Text = splLogic.Description;
            break;
          }
        }
      }
      catch (Exception ex)
      {
        MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SplLogicListBox_SelectionChanged - SpecialLogicFunctionEnhancedScreen", " ", ex.Message, DateTime.Now.ToString());
      }
    }
  }
}
