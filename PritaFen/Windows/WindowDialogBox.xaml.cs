using System.Windows;

namespace PritaFen.Windows
{
    /// <summary>
    /// Interaction logic for WindowDialogBox.xaml
    /// </summary>
    public partial class WindowDialogBox : Window
    {
        /// <summary>
        /// Progress mode: the text, a progress bar and one button. The button closes the dialog
        /// with true, which callers take as a cancel; a dialog closed by the caller returns false.
        /// </summary>
        public WindowDialogBox(string text, string cancelText)
        {
            InitializeComponent();
            DialogText = text;
            rightButton.Content = cancelText;
        }

        public string DialogText
        {
            get { return dialogText.Text; }
            set { dialogText.Text = value; }
        }

        /// <summary>
        /// Asks a question with two buttons and returns true only for the right one.
        /// </summary>
        public static bool ShowDialogBox(string msg, string leftText = "NO", string rightText = "YES")
        {
            WindowDialogBox dialogBox = new WindowDialogBox(msg, rightText);
            dialogBox.progressBar.Visibility = Visibility.Collapsed;
            dialogBox.leftButton.Content = leftText;
            dialogBox.leftButton.Visibility = Visibility.Visible;
            return dialogBox.ShowDialog() == true;
        }

        private void Button_Click(object sender, RoutedEventArgs e)
        {
            DialogResult = sender == rightButton;
        }
    }
}
