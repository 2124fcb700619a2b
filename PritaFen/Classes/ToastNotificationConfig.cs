/*
 * Holds a toast's message and color text, raises PropertyChanged when either changes, and serves
 * as the notification's display part a ToastNotificationControl built around this object.
 */
using PritaFen.Controls;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using ToastNotifications.Core;

namespace PritaFen.Classes
{
    public class ToastNotificationConfig : NotificationBase, INotifyPropertyChanged
    {
        private ToastNotificationControl _displayPart;
        public override NotificationDisplayPart DisplayPart
        {
            // The control is created on first read and cached, so later reads return the same
            // instance.
            get { return _displayPart ?? (_displayPart = new ToastNotificationControl(this)); }
        }


        private string _message;
        private string _toastColor;

        /// <summary>
        /// Both values go through the property setters, but no handler can be subscribed yet during
        /// construction.
        /// </summary>
        public ToastNotificationConfig(string message, string color)
        {
            Message = message;
            ToastColor = color;
        }
        public string Message
        {
            get
            {
                return _message;
            }
            set
            {
                _message = value;
                OnPropertyChanged("Message");
            }
        }
        public string ToastColor
        {
            get
            {
                return _toastColor;
            }
            set
            {
                _toastColor = value;
                OnPropertyChanged("ToastColor");
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged([CallerMemberName]string propertyName = null)
        {
            // When nothing has subscribed, no event is raised.
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
