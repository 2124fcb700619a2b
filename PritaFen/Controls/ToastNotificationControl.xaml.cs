/*
 * Displays a toast notification: the constructor binds the given ToastNotificationConfig to the
 * base NotificationDisplayPart, and unloading the control calls Dispose.
 */
using PritaFen.Classes;
using ToastNotifications.Core;
using System;
using System.Windows;

namespace PritaFen.Controls
{
    /// <summary>
    /// Interaction logic for ToastNotificationControl.xaml
    /// </summary>
    public partial class ToastNotificationControl : NotificationDisplayPart, IDisposable
    {
        public ToastNotificationControl(ToastNotificationConfig vm)
        {
            InitializeComponent();
            Bind(vm);
        }

        /// <summary>
        /// Because this runs on Unloaded, Dispose is called each time the control leaves the visual
        /// tree.
        /// </summary>
        private void NotificationDisplayPart_Unloaded(object sender, RoutedEventArgs e)
        {
            Dispose();
        }

        public void Dispose()
        {

        }
    }
}
