using System;
using System.Diagnostics;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;

namespace PritaFen.Screens.Help
{
    /// <summary>
    /// Interaction logic for AboutPritaFenScreen.xaml
    /// </summary>
    public partial class AboutPritaFenScreen : Page
    {
        public AboutPritaFenScreen()
        {
            this.InitializeComponent();
            FillData();
        }

        private void FillData()
        {
            string copyrightInfo = Assembly.GetExecutingAssembly().GetCustomAttribute<AssemblyTitleAttribute>().Title + " \nVersion " + Assembly.GetExecutingAssembly().GetName().Version.Major + "." + Assembly.GetExecutingAssembly().GetName().Version.Minor
                + "." + Assembly.GetExecutingAssembly().GetName().Version.Build + "\nCopyright © 2023\n" + FileVersionInfo.GetVersionInfo(Assembly.GetEntryAssembly().Location).CompanyName;
            textInfo.Text = copyrightInfo;
        }
    }
}
