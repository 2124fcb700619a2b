// Stands in for the ToastNotifications package, which is not served here: only the types PritaFen uses.
using System.Windows.Controls;

namespace ToastNotifications.Core
{
    public interface INotification
    {
    }

    public abstract class NotificationBase : INotification
    {
        public abstract NotificationDisplayPart DisplayPart { get; }
    }

    public abstract class NotificationDisplayPart : UserControl
    {
        /// <summary>
        /// The notification becomes the part's DataContext, so its XAML binds to its properties.
        /// </summary>
        public void Bind<T>(T notification) where T : INotification
        {
            DataContext = notification;
        }
    }
}
