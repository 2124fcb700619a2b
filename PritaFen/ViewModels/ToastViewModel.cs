using PritaFen.Classes;
using System;
using System.Windows;
using System.Windows.Threading;

namespace PritaFen
{
    /// <summary>
    /// Shows each message for a few seconds as a toast in the lower right corner of the screen.
    /// Callers on other threads are served too: the toast is always made on the UI thread.
    /// </summary>
    public class ToastViewModel
    {
        public void ShowSuccess(string message)
        {
            Show(message, "#FF60C800");
        }

        public void ShowWarning(string message)
        {
            Show(message, "#FFFF8C00");
        }

        public void ShowError(string message)
        {
            Show(message, "#FFE01010");
        }

        private void Show(string message, string color)
        {
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                Window toast = new Window
                {
                    Content = new ToastNotificationConfig(message, color).DisplayPart,
                    Width = 320,
                    SizeToContent = SizeToContent.Height,
                    WindowStyle = WindowStyle.None,
                    ResizeMode = ResizeMode.NoResize,
                    ShowInTaskbar = false,
                    ShowActivated = false,
                    Topmost = true
                };
                toast.Loaded += (s, e) =>
                {
                    toast.Left = SystemParameters.WorkArea.Right - toast.ActualWidth - 10;
                    toast.Top = SystemParameters.WorkArea.Bottom - toast.ActualHeight - 10;
                };
                DispatcherTimer timer = new DispatcherTimer { Interval = TimeSpan.FromSeconds(4) };
                timer.Tick += (s, e) =>
                {
                    timer.Stop();
                    toast.Close();
                };
                toast.Show();
                timer.Start();
            }));
        }
    }
}
