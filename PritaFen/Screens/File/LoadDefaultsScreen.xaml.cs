/*
 * Lists the model titles from MainWindow.configFiles and, after the user confirms, loads the
 * chosen model's defaults into the connected controller or into the offline configuration. It then
 * switches the main window to the Configuration tab, showing Gen3ConfigControl.
 */
using PritaFen.Classes;
using PritaFen.Windows;
using System;
using System.Windows;
using System.Windows.Controls;

namespace PritaFen.Screens.File
{
    /// <summary>
    /// Lists the model files that ReadModelNames found in defaults\ and loads the chosen one.
    /// </summary>
    public partial class LoadDefaultsScreen : Page
    {
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;

        public LoadDefaultsScreen()
        {
            InitializeComponent();
            // Model files hold single-zone settings, so a DZC kind gets an empty list.
            if (!(MainWindow.controllerIsDZC || MainWindow.offlineControllerSelected == 3 || MainWindow.offlineControllerSelected == 4))
            {
                // The configFiles arrays start at index 1, so list position i-1 holds
                // ModelTitle[i]. For example, the first file's title lands at list index 0.
                for (int i = 1; i <= MainWindow.configFiles.NumberOfFiles; i++)
                {
                    modelList.Items.Add(MainWindow.configFiles.ModelTitle[i]);
                }
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // SelectedIndex is -1 when nothing is chosen, which includes the empty list a DZC
                // kind gets.
                if (modelList.SelectedIndex < 0)
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Please select a model");
                    return;
                }
                // The warning names the target: the defaults replace either the connected
                // controller's settings or the offline configuration.
                string dldIndicator = ZoneController.ControllerConnected ? "This will replace all the settings in the connected controller. " : "This will replace all the offline configuration settings. ";
                if (WindowDialogBox.ShowDialogBox(dldIndicator + Environment.NewLine + "Do you really want to do this?"))
                {
                    // ModelFilename holds "name.ezd"; LoadSelectedDefaults adds the extension.
                    MainWindow.defaults.LoadSelectedDefaults(System.IO.Path.GetFileNameWithoutExtension(MainWindow.configFiles.ModelFilename[modelList.SelectedIndex + 1]));
                    MainWindow.PreviewMode = false;
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Defaults loaded successfully");
                    // The tab and button state are set before the frame is pointed at
                    // Gen3ConfigControl.
                    MainWindow.Selected_Button = "SleepTimer";
                    MainWindow.currentTabName = "Configuration";
                    mainWindow.HighlightSelectedNavigationButton("Configuration");
                    mainWindow.UserControlFrame.Source = new Uri("/PritaFen;component/Controls/Gen3ConfigControl.xaml", UriKind.RelativeOrAbsolute);
                }
            }
            catch (Exception ex)
            {
                // Any failure, including one inside LoadSelectedDefaults, is only logged, and the
                // screen stays where it was.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - LoadDefaultsScreen", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
