/*
 * Shows a splash image, then builds the WPF application from its XAML and runs its message loop
 * until it exits.
 */
using Microsoft.Win32;
using System;
using System.Windows;
using System.Windows.Threading;

namespace PritaFen
{
    /// <summary>
    /// Interaction logic for App.xaml
    /// </summary>
    public partial class App : Application
    {
        [STAThread]
        public static void Main()
        {
            SplashScreen splashScreen = new SplashScreen("images/splashscreen/lorriria%20image%20gray.png");
            // Passing true makes the splash close by itself once the application has finished
            // loading.
            splashScreen.Show(true);
            App app = new PritaFen.App();
            app.InitializeComponent();
            app.Run();
        }
    }
}
