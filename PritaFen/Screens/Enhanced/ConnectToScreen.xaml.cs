/*
 * A WPF page for choosing which controller in the chain the application talks to. It fills its
 * dropdown from the shared MainWindow.addControllers list and preselects the entry whose IsChecked
 * is set. Choosing index 0 reveals a textbox for typing a controller address. Save turns the
 * chosen controller's Tag, or the typed number, into MainWindow.RemoteAddress by adding 2048 and
 * then calls MainWindow.enhanced.ConnectToAddress. Cancel restores the selection and address of
 * the checked controller. The dropdown stays disabled unless a controller is connected and either
 * the initialize or the map flag has been set.
 */
using PritaFen.Classes;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Screens.Enhanced
{
    /// <summary>
    /// Interaction logic for ConnectToScreen.xaml
    /// </summary>
    public partial class ConnectToScreen : Page, INotifyPropertyChanged
    {
        #region Notify Property Changed
        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            // Copying the delegate to a local first means a subscriber that unsubscribes between
            // the null check and the call cannot cause a NullReferenceException.
            PropertyChangedEventHandler handler = PropertyChanged;
            if (handler != null)
            {
                handler(this, new PropertyChangedEventArgs(propertyName));
            }
        }
        #endregion  

        #region Properties  
        private string isDropdownPopulatedNotification = "";
        public string IsDropdownPopulatedNotification
        {
            get { return isDropdownPopulatedNotification; }
            // The change notification is raised on every assignment, even when the value is
            // unchanged.
            set
            {
                isDropdownPopulatedNotification = value;
                OnPropertyChanged("IsDropdownPopulatedNotification");
            }
        }
        #endregion

        #region Variables
        /// <summary>
        /// Holds a reference to the same list as MainWindow.addControllers, not a copy, so item
        /// positions here match the dropdown built in ConnectToComboBox_Loaded.
        /// </summary>
        List<MapControllerChainHelper> connectedControllers = MainWindow.addControllers;
        /// <summary>
        /// Is null if the application's main window is not a MainWindow, because `as` yields null
        /// on a failed cast.
        /// </summary>
        MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
        /// <summary>
        /// Set by ConnectToComboBox_SelectionChanged when index 0 is chosen, and read by Save_Click
        /// to switch to the typed-address path.
        /// </summary>
        private bool isAnotherSelected;
        #endregion

        #region Methods

        #region Screen Lifetime   
        public ConnectToScreen()
        {
            try
            {
                InitializeComponent();
                Mouse.OverrideCursor = Cursors.Wait;
                this.DataContext = this;
                if (ZoneController.ControllerConnected)
                {                 
                    // count ends as the index of the first checked controller. For example, if the
                    // second of three entries is checked, count is 1. If none is checked, count
                    // equals the list's Count.
                    int count = 0;
                    foreach (MapControllerChainHelper item in connectedControllers)
                    {
                        if (item.IsChecked)
                            break;
                        count++;
                    }
                    connectToComboBox.SelectedIndex = count;
                    // The dropdown is locked unless either the addressing-and-map initialization
                    // flag or the map-controller flag has been set.
                    if (!InitializeAddressingAndMapScreen.intializeClicked && !MapControllerChainScreen.mapControllerClicked)
                    {
                        connectToComboBox.IsEnabled = false;
                        warning.Visibility = Visibility.Visible;
                        warningText.Text = "Use the \"Initialize Addressing and Map\" feature to enable this dropdown.";
                        warningText.Visibility = Visibility.Visible;
                    }
                }
                else
                {
                    // No controller is connected, so the warning is shown with its default text
                    // and the dropdown is disabled.
                    warning.Visibility = Visibility.Visible;
                    warningText.Visibility = Visibility.Visible;
                    connectToComboBox.IsEnabled = false;
                    IsDropdownPopulatedNotification = "";
                }
            }
            catch (Exception e)
            {
                // Any failure during setup is logged to the XML log rather than rethrown, so the
                // page still opens.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConnectToScreen - ConnectToScreen", " ", e.Message, DateTime.Now.ToString());
            }
            finally
            {// Return to normal
                // Runs on every path, so the wait cursor set above is always cleared.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        #endregion

        #region Button/Input Related Methods
        private void ConnectToComboBox_Loaded(object sender, RoutedEventArgs e)
        {
            try
            {
                // Adds one item per controller in list order, so combo index i refers to
                // connectedControllers[i]. Save_Click and Cancel_Click rely on this.
                foreach (MapControllerChainHelper device in connectedControllers)
                {
                    // The checkbox is disabled, so it only displays the controller's IsChecked
                    // state and cannot be changed here.
                    CheckBox checkBox = new CheckBox() { IsChecked = device.IsChecked, IsEnabled = false };
                    TextBlock text = new TextBlock() { Text = device.Text, Margin = new Thickness(5, 0, 0, 0) };
                    StackPanel panel = new StackPanel() { Orientation = Orientation.Horizontal, VerticalAlignment = VerticalAlignment.Center };
                    panel.Children.Add(checkBox);
                    panel.Children.Add(text);
                    ComboBoxItem item = new ComboBoxItem();
                    item.Content = panel;
                    item.IsEnabled = device.IsEnabled;
                    // Disabled controllers cannot be selected and are greyed out to show that.
                    if (!item.IsEnabled)
                        item.Foreground = new SolidColorBrush(Colors.Gray);
                    else
                        item.Foreground = new SolidColorBrush(Colors.Black);
                    connectToComboBox.VerticalContentAlignment = VerticalAlignment.Center;
                    connectToComboBox.Items.Add(item);
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConnectToComboBox_Loaded - ConnectToScreen", " ", exception.Message, DateTime.Now.ToString());
            }
        }
        private void ConnectToComboBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            try
            {
                // Index 0 is the entry that takes a manually typed controller address. Hidden
                // rather than Collapsed keeps the label and textbox's layout space when they are
                // not shown.
                if (connectToComboBox.SelectedIndex == 0)
                {
                    controllerNumLbl.Visibility = Visibility.Visible;
                    controllerNumTextbox.Visibility = Visibility.Visible;
                    isAnotherSelected = true;
                }
                else
                {
                    controllerNumLbl.Visibility = Visibility.Hidden;
                    controllerNumTextbox.Visibility = Visibility.Hidden;
                    isAnotherSelected = false;
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ConnectToComboBox_SelectionChanged - ConnectToScreen", " ", exception.Message, DateTime.Now.ToString());
            }

        }
        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Finds the checked controller and resets RemoteAddress to its Tag plus 2048; for
                // example, Tag 3 gives 2051. If none is checked, RemoteAddress keeps its current
                // value and the selection index becomes the list's Count.
                int count = 0;
                foreach (MapControllerChainHelper device in connectedControllers)
                {
                    if (device.IsChecked)
                    {
                        MainWindow.RemoteAddress = device.Tag + 2048;
                        break;
                    }
                    count++;
                }
                connectToComboBox.SelectedIndex = count;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ConnectToScreen", " ", exception.Message, DateTime.Now.ToString());
            }
        }
        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Mouse.OverrideCursor = Cursors.Wait;
                // Save is disabled during the work so repeated clicks cannot start overlapping
                // connections. The finally block turns it back on.
                Save.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
                    // Maps the selected combo index to its controller and sets RemoteAddress. With
                    // SelectedIndex -1 nothing matches, and RemoteAddress is left unchanged.
                    for (int i = 0; i < connectedControllers.Count; i++)
                    {
                        if (connectToComboBox.SelectedIndex == i)
                        {
                            MainWindow.RemoteAddress = connectedControllers[i].Tag + 2048;
                            break;
                        }
                    }
                    if (isAnotherSelected)
                    {
                        if (string.IsNullOrEmpty(controllerNumTextbox.Text))
                        {
                            Mouse.OverrideCursor = Cursors.Arrow;
                            MainWindow.TOAST_NOTIFICATION.ShowWarning("Address of the controller cannot be empty");
                            // Returning here still runs the finally block, which re-enables Save.
                            return;
                        }
                        bool isFound = false;
                        // The typed text must exactly equal some controller's Text. If it matches
                        // but is not numeric, Convert.ToInt32 throws, and the catch below logs the
                        // exception.
                        foreach (MapControllerChainHelper item in MainWindow.addControllers)
                        {
                            if (item.Text == controllerNumTextbox.Text)
                                isFound = true;
                        }
                        if (isFound)
                        {
                            MainWindow.RemoteAddress = Convert.ToInt32(controllerNumTextbox.Text) + 2048;
                            MainWindow.enhanced.ConnectToAddress();
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowError("Controller address not found");
                        }
                    }
                    else if (connectToComboBox.SelectedIndex == -1)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a controller from the dropdown list");
                        Mouse.OverrideCursor = Cursors.Arrow;
                    }
                    else if (connectedControllers[connectToComboBox.SelectedIndex].Text.Contains("Local") &&
                             !InitializeAddressingAndMapScreen.intializeClicked && !MapControllerChainScreen.mapControllerClicked)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Already connected to a local controller");
                    }
                    else
                    {
                        // Sleep(0) gives up the rest of the current thread's time slice before
                        // connecting.
                        Thread.Sleep(0);
                        MainWindow.enhanced.ConnectToAddress();
                        // The success message is chosen by whether the selected entry's Text
                        // contains "Local". It is shown only if ConnectToAddress returned without
                        // throwing.
                        if (connectedControllers[connectToComboBox.SelectedIndex].Text.Contains("Local"))
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Connection to local controller successful");
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Connection to a remote controller successful");
                        }
                    }
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to an enhanced controller to enable this feature");
                }
                // Refreshes the hosting frame after every outcome except the early return for an
                // empty address and thrown exceptions.
                mainWindow.UserControlFrame.Refresh();
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ConnectToScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        #endregion
        #endregion
    }
}
