/*
 * Drives the page for backing up or restoring controller configurations, either for one DZC or for
 * the whole system, as chosen by two mode buttons. The static flags FileItemsControl.isIndividual
 * and isBackup select the mode, and AssignValues repaints the labels, the DZC panel and the mode
 * buttons to match them. The hover handlers use the brush colours as state: green background with
 * light text marks the selected button, and hovering darkens its text. The save handler checks the
 * connection and the inputs, then calls BackupConfigurations or RestoreConfigurations on the bound
 * BackupAndRestoreDZC and opens the report page if it sets showReport.
 */
using PritaFen.Classes;
using PritaFen.Controls;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Navigation;

namespace PritaFen.Screens.File
{
    /// <summary>
    /// Interaction logic for BackupRestore.xaml
    /// </summary>
    public partial class BackupRestore : Page
    {
        /// <summary>
        /// Bound as the page's DataContext; the save handler reads its showReport flag after each
        /// backup or restore.
        /// </summary>
        public BackupAndRestoreDZC backupRestoreConfigurations;
        /// <summary>
        /// Holds "individual" or "system", the Name of the selected mode button, so the hover
        /// handlers can compare it with sender names.
        /// </summary>
        private string btnName = string.Empty;

        public BackupRestore()
        {
            InitializeComponent();
            // Runs before the DataContext is set, so it must not depend on
            // backupRestoreConfigurations.
            AssignValues();
            DataContext = backupRestoreConfigurations = new BackupAndRestoreDZC();
        }

        /// <summary>
        /// This method is used to Assign values to the controls in UI
        /// </summary>
        private void AssignValues()
        {
            // The selected button gets light text (#FFE9F0F0) on green (#FF60C800) and the other
            // gets dark text (#FF1C1C1C) on grey; the hover handlers compare brush ToString output
            // against these exact #AARRGGBB strings.
            if (FileItemsControl.isIndividual)
            {
                btnName = "individual";
                // Individual mode starts from the currently connected DZC's id, which the user may
                // overwrite.
                tbDzcId.Text = MainWindow.systemMap.ConnectedDZCId.ToString();
                dzcPanel.Visibility = Visibility.Visible;
                if (FileItemsControl.isBackup)
                {
                    lblBackupRestore.Content = "Individual DZC Backup";
                    lblDescription.Text = "Take the backup of a specific DZC (both Zone A and Zone B) in the current SmartWire Network.";
                    btnSave.Content = "BACKUP";
                }
                else
                {
                    lblBackupRestore.Content = "Individual DZC Restore";
                    lblDescription.Text = "Restore the configurations of a specific DZC (both Zone A and Zone B) in the current SmartWire Network.";
                    btnSave.Content = "RESTORE";
                }
                individual.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                individual.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                system.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                system.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
            else
            {
                btnName = "system";
                dzcPanel.Visibility = Visibility.Hidden;
                if (FileItemsControl.isBackup)
                {
                    lblBackupRestore.Content = "System Backup";
                    lblDescription.Text = "Take the backup of all the DZC's (both Zone A and Zone B) in the current SmartWire Network.";
                    btnSave.Content = "BACKUP";
                }
                else
                {
                    lblBackupRestore.Content = "System Restore";
                    lblDescription.Text = "Restore the configurations of all the DZC's (both Zone A and Zone B) in the current SmartWire Network.";
                    btnSave.Content = "RESTORE";
                }
                system.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                system.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                individual.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                individual.Background = new SolidColorBrush(Color.FromArgb(255, 221, 221, 221));
            }
        }

        private void Button_MouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                Button btn = sender as Button;
                // Only the selected mode button reacts to hover; unselected buttons keep their
                // dark text.
                if (btnName == btn.Name)
                {
                    // Swaps the light text for dark text on the green background, e.g. #FFE9F0F0
                    // becomes #FF1C1C1C.
                    if (btn.Foreground.ToString() == "#FFE9F0F0" && btn.Background.ToString() == "#FF60C800")
                    {
                        btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                    }
                }
            }
            catch (System.Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Button_MouseEnter - BackupRestore", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        private void Button_MouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                // Walks every button in btnPanel rather than only the sender, so any button left
                // dark by hovering is repainted.
                foreach (var item in btnPanel.Children)
                {
                    if (item is Button)
                    {
                        Button btn = item as Button;
                        if (btn.Name == btnName)
                        {
                            // Undoes the hover from Button_MouseEnter, but only while the button
                            // still has the green selected background.
                            if (btn.Foreground.ToString() == "#FF1C1C1C" && btn.Background.ToString() == "#FF60C800")
                            {
                                btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 233, 240, 240));
                            }
                        }
                        else
                        {
                            btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Button_MouseLeave - BackupRestore", " ", ex.Message, System.DateTime.Now.ToString());
            }
        }

        private void Button_MouseClick(object sender, RoutedEventArgs e)
        {
            Button btn = sender as Button;
            // Any button not named "individual" switches to system mode and clears the DZC id box.
            if (btn.Name == "individual")
            {
                FileItemsControl.isIndividual = true;
            }
            else
            {
                FileItemsControl.isIndividual = false;
                tbDzcId.Text = string.Empty;
            }
            // Repaints both mode buttons for the new mode, which resets the clicked button's text
            // to light.
            AssignValues();
            // The pointer is still over the clicked button, so its hover state (dark text) is
            // applied again after the repaint.
            if (btn.Foreground.ToString() == "#FFE9F0F0" && btn.Background.ToString() == "#FF60C800")
            {
                btn.Foreground = new SolidColorBrush(Color.FromArgb(255, 28, 28, 28));
            }
        }

        private void BtnCancel_Click(object sender, RoutedEventArgs e)
        {
            // Resets the id to the connected DZC whatever the current mode, and empties the chosen
            // folder.
            tbDzcId.Text = MainWindow.systemMap.ConnectedDZCId.ToString();
            tbPath.Clear();
        }

        private void BtnSave_Click(object sender, RoutedEventArgs e)
        {
            // The button is disabled and the wait cursor shown for the whole operation, then both
            // are restored at the end of the method.
            btnSave.IsEnabled = false;
            Mouse.OverrideCursor = Cursors.Wait;
            if (!ZoneController.ControllerConnected)
            {
                MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
            }
            else
            {
                // System mode needs only a folder; individual mode needs a folder and a non-empty
                // DZC id.
                if ((!FileItemsControl.isIndividual || string.IsNullOrEmpty(tbDzcId.Text) == false) && string.IsNullOrEmpty(tbPath.Text) == false)
                {
                    int dzcID = 0;
                    // If parsing fails dzcID stays 0, which the range check below rejects in
                    // individual mode; in system mode the parsed value, 0 for an empty box, is
                    // passed on unchecked.
                    int.TryParse(tbDzcId.Text, out dzcID);
                    // Individual ids must lie in 1..CountOfDZCDevices; with 4 devices, "4" passes
                    // while "0" and "5" are rejected.
                    if (!FileItemsControl.isIndividual || (dzcID <= MainWindow.systemMap.CountOfDZCDevices && dzcID > 0))
                    {
                        if (FileItemsControl.isBackup)
                        {
                            backupRestoreConfigurations.BackupConfigurations(tbPath.Text, dzcID);
                        }
                        else
                        {
                            backupRestoreConfigurations.RestoreConfigurations(tbPath.Text, dzcID);
                        }
                        if (backupRestoreConfigurations.showReport)
                        {
                            NavigationService.Navigate(new System.Uri("/PritaFen;component/Screens/File/Report.xaml", System.UriKind.RelativeOrAbsolute));
                        }
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Entered DZC ID is not valid");
                    }
                }
                else
                {
                    if (FileItemsControl.isIndividual)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Both File Location and DZC ID are required");
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("File Location is required");
                    }
                }
            }
            Mouse.OverrideCursor = Cursors.Arrow;
            btnSave.IsEnabled = true;
        }

        private void DZCID_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            // The pattern matches any non-digit, so typed text containing one is marked handled
            // and never reaches the box.
            Regex regex = new Regex("[^0-9]+");
            e.Handled = regex.IsMatch(e.Text);
        }

        /// <summary>
        /// This method is used to open a file location browser box and select a folder to save configuration files.
        /// </summary>
        private void BtnBrowseFile_Click(object sender, RoutedEventArgs e)
        {
            using (var fbd = new System.Windows.Forms.FolderBrowserDialog())
            {
                fbd.ShowDialog();
                // The selected path is copied whether the dialog was confirmed or cancelled; an
                // empty result leaves the box empty and triggers the warning.
                tbPath.Text = fbd.SelectedPath;
                if (string.IsNullOrEmpty(fbd.SelectedPath))
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please choose folder to save files");
                }
            }
        }
    }
}
