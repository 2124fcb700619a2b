using System;
using System.Windows;
using System.Windows.Controls;

namespace PritaFen.Windows
{
    /// <summary>
    /// Interaction logic for OfflineWindowDialogBox.xaml
    /// </summary>
    public partial class OfflineWindowDialogBox : Window
    {
        private int selected;

        public OfflineWindowDialogBox()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Returns the chosen kind: 1 Gen3 standard, 2 Gen3 enhanced, 3 DZC, 4 B-DZC, or 0 for
        /// Exit or a closed window.
        /// </summary>
        public static int ShowDialogBox()
        {
            OfflineWindowDialogBox dialogBox = new OfflineWindowDialogBox();
            dialogBox.ShowDialog();
            return dialogBox.selected;
        }

        private void Controller_Click(object sender, RoutedEventArgs e)
        {
            selected = Convert.ToInt32(((Button)sender).Tag);
            Close();
        }
    }
}
