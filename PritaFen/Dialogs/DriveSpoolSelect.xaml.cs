/*
 * Asks for the drive spool and roller type, then hands their list indexes to ConfigureSpeedDialog,
 * whose factor arrays follow the same order as the two lists built here. Save closes this window
 * either way, then opens the speed dialog or shows a warning if either choice is missing.
 */
#pragma warning disable CS0108, CS0105, CS0067
using System;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;

namespace PritaFen.Dialogs
{
    public partial class DriveSpoolSelect : System.Windows.Window
    {
        public static int selectedControllerType = 0;

        public DriveSpoolSelect()
        {
            InitializeComponent();

            var drive_spools = new[]
            {
                "STD E24 Spool - 094.41501",
                "E24 Speed Up Spool - 094.41502",
                "3\" OD Drive Spool - MP-002175",
                "4\" Pd Drive Spool - 094.41503"
            };

            var roller_types = new[]
            {
                "1.9 Roller",
                "1.7 Roller w/Plastisol coating to 1.9",
                "1.9 Roller w/Plastisol coating to 2.15"
            };

            driveSpoolComboBox.ItemsSource = drive_spools;
            rollerTypeComboBox.ItemsSource = roller_types;
        }

        /// <summary>
        /// Returns selectedControllerType only when DialogResult is true after the modal window
        /// closes, and 0 otherwise.
        /// </summary>
        public static int ShowDialogBox()
        {
            DriveSpoolSelect d = new DriveSpoolSelect();
            d.ShowDialog();
            int newMode = 0;

            if (d.DialogResult == true)
            {
                newMode = selectedControllerType;
            }

            return newMode;
        }

        private async void Save_Click(object sender, RoutedEventArgs e)
        {
            int drive_spool = driveSpoolComboBox.SelectedIndex;
            int roller_type = rollerTypeComboBox.SelectedIndex;

            // SelectedIndex is -1 when nothing is chosen in that combo box.
            if (drive_spool == -1 || roller_type == -1)
            {
                this.Close();
                await Task.Delay(100);
                MainWindow.TOAST_NOTIFICATION.ShowWarning("Drive spool and roller type required to continue. Please try again.");
            }
            else
            {
                ConfigureSpeedDialog configureSpeedDialog = new ConfigureSpeedDialog(drive_spool, roller_type);
                // This window closes first; ShowDialog then blocks until the speed dialog is
                // dismissed.
                this.Close();
                configureSpeedDialog.ShowDialog();
            }
        }

        private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            this.Close();
        }
    }
}
