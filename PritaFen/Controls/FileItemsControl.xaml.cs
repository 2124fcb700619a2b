/*
 * Shows the File side menu, a grid of action buttons beside a frame that hosts one page at a time.
 * The static pageName carries the selected button's name across instances of the control: the
 * constructor reads it to pick the highlighted button and the first page, and both click handlers
 * write it. The backup/restore handler also sets the static isBackup before showing or reloading
 * the BackupRestore page. The backup and restore rows are shown only when a DZC controller is
 * connected or, offline, when controller selection 3 or 4 is chosen; otherwise their height is
 * zero.
 */
using PritaFen.Classes;

using System;
using System.Windows.Controls;
using System.Windows.Media;

namespace PritaFen.Controls
{
    public partial class FileItemsControl : UserControl
    {
        private readonly MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;
        private readonly string baseUri = "/PritaFen;component/Screens/File/";
        /// <summary>
        /// Static, so it keeps its value when the control is rebuilt; it is null until a handler
        /// sets it.
        /// </summary>
        public static string pageName;
        public static bool isBackup = true;
        public static bool isIndividual = false;

        public FileItemsControl()
        {
            try
            {
                InitializeComponent();
                // && binds tighter than ||, so this reads (connected and not DZC) or (offline and
                // selection is neither 3 nor 4). Connected with DZC, or offline with selection 3,
                // hides nothing and takes the else branch.
                if (ZoneController.ControllerConnected == true && MainWindow.controllerIsDZC == false || ZoneController.ControllerConnected == false && MainWindow.offlineControllerSelected != 3 && MainWindow.offlineControllerSelected != 4)
                {
                    // Backup button
                    this.navGrid.RowDefinitions[3].Height = new System.Windows.GridLength(0, System.Windows.GridUnitType.Star);

                    // Restore Button
                    this.navGrid.RowDefinitions[4].Height = new System.Windows.GridLength(0, System.Windows.GridUnitType.Star);

                    // Row Height
                    this.rowHeight.Height = new System.Windows.GridLength(11, System.Windows.GridUnitType.Star);
                }
                else
                {
                    // The three rows weigh 1 + 1 + 9 = 11 stars here and 0 + 0 + 11 = 11 when
                    // hidden, so the other rows keep the same share either way.
                    this.navGrid.RowDefinitions[3].Height = new System.Windows.GridLength(1, System.Windows.GridUnitType.Star);
                    this.navGrid.RowDefinitions[4].Height = new System.Windows.GridLength(1, System.Windows.GridUnitType.Star);
                    this.rowHeight.Height = new System.Windows.GridLength(9, System.Windows.GridUnitType.Star);
                }

                // Yellow marks the button whose Name equals pageName and every other button is set
                // to light grey; with pageName null, no button matches.
                foreach (object x in navGrid.Children)
                {
                    if (x is Button)
                    {
                        if (((Button)x).Name == pageName)
                        {
                            ((Button)x).Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                        }
                        else
                        {
                            ((Button)x).Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                        }
                    }
                }

                // Any value other than openConfig, backup or restore, including null, falls
                // through to the load defaults page, which is why that button is highlighted
                // explicitly there.
                if (pageName == "openConfig")
                {
                    pageFrame.Source = new Uri(baseUri + "OpenConfig.xaml", UriKind.RelativeOrAbsolute);
                }
                else if (pageName == "backup" || pageName == "restore")
                {
                    pageFrame.Source = new Uri(baseUri + "BackupRestore.xaml", UriKind.RelativeOrAbsolute);
                }
                else
                {
                    loadFromDefaults.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    pageFrame.Source = new Uri(baseUri + "LoadDefaultsScreen.xaml", UriKind.RelativeOrAbsolute);
                }
                pageFrame.Refresh();
            }
            catch (Exception ex)
            {
                // Errors are logged and not rethrown, so the control may be left partly set up.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "FileItemsControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Serves the loadFromDefaults, openConfig, saveConfig and exit buttons. Each if/else below
        /// sets one of these four buttons to yellow or grey, so only the clicked one ends up
        /// highlighted unless a branch switches the highlight back to load defaults.
        /// </summary>
        private void Configuration_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                foreach (object x in navGrid.Children)
                {
                    if (x is Button)
                    {
                        ((Button)x).Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                    }
                }

                mainWindow.ResetBottomNavBarButtons();

                Button senderButton = sender as Button;
                // Saved first so a rebuilt control reopens this page; the open and save branches
                // may overwrite it with loadFromDefaults.
                pageName = senderButton.Name;
                if (senderButton.Name == "loadFromDefaults")
                {
                    loadFromDefaults.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    pageFrame.Source = new Uri(baseUri + "LoadDefaultsScreen.xaml", UriKind.RelativeOrAbsolute);
                }
                else
                {
                    loadFromDefaults.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                }

                if (senderButton.Name == "openConfig")
                {
                    // The frame shows a blank screen while LoadConfigurationFile runs. If it
                    // returns false, the control falls back to the load defaults page, its
                    // highlight and its pageName.
                    pageFrame.Source = new Uri("/PritaFen;component/Screens/BlankScreen.xaml", UriKind.RelativeOrAbsolute);
                    openConfig.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    if (MainWindow.defaults.LoadConfigurationFile() == true)
                    {
                        pageFrame.Source = new Uri(baseUri + "OpenConfig.xaml", UriKind.RelativeOrAbsolute);
                    }
                    else
                    {
                        pageName = "loadFromDefaults";
                        openConfig.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                        pageFrame.Source = new Uri(baseUri + "LoadDefaultsScreen.xaml", UriKind.RelativeOrAbsolute);
                        loadFromDefaults.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    }
                }
                else
                {
                    openConfig.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                }

                if (senderButton.Name == "saveConfig")
                {
                    saveConfig.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    pageFrame.Source = new Uri("/PritaFen;component/Screens/BlankScreen.xaml", UriKind.RelativeOrAbsolute);
                    // Whatever the result, the frame returns to the load defaults page; the result
                    // only decides whether a toast is shown.
                    bool success = MainWindow.defaults.SaveConfigurationFile();
                    pageName = "loadFromDefaults";
                    saveConfig.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                    pageFrame.Source = new Uri(baseUri + "LoadDefaultsScreen.xaml", UriKind.RelativeOrAbsolute);
                    loadFromDefaults.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));

                    if (success == true)
                    {
                        // BLDC is tested before DZC, so if both flags are set the .BDEZL message
                        // wins.
                        if (MainWindow.controllerIsBLDC)
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configurations saved successfully to a .BDEZL file");
                        }
                        else if (MainWindow.controllerIsDZC)
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configurations saved successfully to a .DEZL file");
                        }
                        else
                        {
                            MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configurations saved successfully to a .EZL file");
                        }
                    }
                }
                else
                {
                    saveConfig.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                }

                if (senderButton.Name == "exit")
                {
                    exit.Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    // The main window is closed first, then the whole application is shut down.
                    mainWindow.Close();
                    System.Windows.Application.Current.Shutdown();
                }
                else
                {
                    exit.Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Configuration_Click - FileItemsControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }


        /// <summary>
        /// Handles the backup and restore buttons, both of which load the same BackupRestore page.
        /// </summary>
        private void BackupRestore_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            string name = ((Button)sender).Name;
            foreach (object x in navGrid.Children)
            {
                if (x is Button)
                {
                    if (((Button)x).Name == name)
                    {
                        ((Button)x).Background = new SolidColorBrush(Color.FromArgb(255, 255, 238, 0));
                    }
                    else
                    {
                        ((Button)x).Background = new SolidColorBrush(Color.FromArgb(255, 241, 241, 241));
                    }
                }
            }

            if (name == "backup")
            {
                // Any name other than backup counts as restore.
                isBackup = true;
            }
            else
            {
                isBackup = false;
            }

            try
            {
                // When the frame already shows BackupRestore, Refresh reloads it so it can read
                // the new isBackup value.
                if (pageFrame.CurrentSource.ToString().Contains("BackupRestore.xaml"))
                {
                    pageFrame.Refresh();
                }
                else
                {
                    pageFrame.Source = new Uri(baseUri + "BackupRestore.xaml", UriKind.RelativeOrAbsolute);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "BackupRestore_Click - FileItemsControl", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // In finally, so pageName records the clicked button even if navigation throws.
                pageName = name;
            }
        }
    }
}
