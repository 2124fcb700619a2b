using PritaFen.Classes;
using PritaFen.Windows;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.Controller
{
    /// <summary>
    /// Interaction logic for CloneScreen.xaml
    /// </summary>
    public partial class CloneScreen : Page
    {
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// Set by the bottom bar before it opens this page: "cloneUp", "cloneDown" or "cloneBoth",
        /// the names of this page's buttons. The page runs that clone once when it loads.
        /// </summary>
        public static string buttonName = "";

        public CloneScreen()
        {
            InitializeComponent();
        }

        private void Page_Loaded(object sender, RoutedEventArgs e)
        {
            if (buttonName != "")
            {
                string name = buttonName;
                buttonName = "";
                Clone(name);
            }
        }

        private void Clone_Click(object sender, RoutedEventArgs e)
        {
            Clone(((Button)sender).Name);
        }

        /// <summary>
        /// A connected DZC or B-DZC is asked to clone the connected zone's parameters and logic
        /// blocks (and a B-DZC its motor profile) up, down or both ways. Anything else goes
        /// through the matching bottom bar button, which clones a Gen3 controller or warns.
        /// </summary>
        private void Clone(string name)
        {
            try
            {
                if (!ZoneController.ControllerConnected || !(MainWindow.controllerIsDZC || MainWindow.controllerIsBLDC))
                {
                    ((Button)mainWindow.FindName(name + "Shortcut")).RaiseEvent(new RoutedEventArgs(Button.ClickEvent));
                    return;
                }

                string direction = name == "cloneUp" ? "Up" : name == "cloneDown" ? "Down" : "Both Directions";
                if (!WindowDialogBox.ShowDialogBox("This will replace the settings in all controllers " + direction.ToUpper() + " from this point with the settings in the currently-connected controller, except for controllers that have Clone Protection enabled.\r\n\r\nDo you really want to do this?"))
                {
                    return;
                }

                Mouse.OverrideCursor = Cursors.Wait;
                ChRp channel = MainWindow.channel;
                int zone = MainWindow.systemMap.ConnectedZoneAddress;
                int dzcId = MainWindow.systemMap.ConnectedDZCId;
                DualZoneController dzc = MainWindow.dualZoneController;
                BLDCController bldc = MainWindow.bldcController;
                bool result = true;

                if (name != "cloneDown")
                {
                    if (MainWindow.controllerIsBLDC)
                        result = bldc.CloneUpstream(channel, zone) && bldc.CloneLogicBlockUpstream(channel, zone, dzcId) && dzc.CloneProfileUpstream(channel, zone);
                    else
                        result = dzc.CloneUpstream(channel, zone) && dzc.CloneLogicBlockUpstream(channel, zone, dzcId);
                }
                if (result && name != "cloneUp")
                {
                    if (MainWindow.controllerIsBLDC)
                        result = bldc.CloneDownstream(channel, zone) && bldc.CloneLogicBlockDownstream(channel, zone, dzcId) && dzc.CloneProfileDownstream(channel, zone);
                    else
                        result = dzc.CloneDownstream(channel, zone) && dzc.CloneLogicBlockDownstream(channel, zone, dzcId);
                }

                if (result)
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("Cloning " + direction + " successfully started");
                else
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Cloning " + direction + " failed to start");
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Clone - CloneScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
