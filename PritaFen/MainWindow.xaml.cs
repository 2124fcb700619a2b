/*
 * Hosts the main WPF window of a tool that reads settings from a controller over a COM-port
 * channel, shows them in pages loaded into a frame, and clones them to other zones, with an
 * offline editing mode when no controller is present. The constructor detects the controller type,
 * builds the zone side bar for dual-zone controllers and picks an offline model if needed. It then
 * starts LoadPritaFen on a BackgroundWorker while LaunchPritaFen lays out the navigation on the UI
 * thread, and UpdateUI ends the startup when the worker finishes. Most state lives in public
 * static fields shared with the pages: connection flags, the offline model code, the system map
 * with the connected zone address and id, and three ZoneController instances for the read, edited
 * and offline copies. Dual-zone controllers are addressed per zone, with zone A at the controller
 * number and zone B at that number plus 128.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Diagnostics;
using System.Windows;
using System.Windows.Media;
using System.IO.Ports;
using System.Threading;
using System.Threading.Tasks;
using PritaFen.Classes;
using System.Windows.Input;
using PritaFen.Screens.BLDCSettings;
using PritaFen.Controls;
using System.Windows.Media.Imaging;
using System.IO;
using PritaFen.Windows;
using System.Runtime.CompilerServices;
using PritaFen.Screens.Controller;
using ToastNotifications.Core;
using System.Net.NetworkInformation;
using System.Net;
using System.Management;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;

namespace PritaFen
{
    public partial class MainWindow : Window, INotifyPropertyChanged
    {

        /// <summary>
        /// Built once, at type initialisation, from the user's Personal folder plus a fixed
        /// subfolder, with the executing assembly's version appended to the folder name. Each
        /// assembly version therefore gets its own folder. The path is joined with backslash
        /// separators.
        /// </summary>
        public static string fileSaveLocation = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) + "\\PritaFen\\PritaFen " + System.Reflection.Assembly.GetExecutingAssembly().GetName().Version;

        public static ConfigFiles configFiles = new ConfigFiles();

        public static LogFile logFile = new LogFile();

        public static GenerateDiagnosticInformation generateDiagnosticInfo = new GenerateDiagnosticInformation();

        /// <summary>
        /// Holds what was read from a connected base (non dual-zone) controller. RefillFormWhoIs
        /// shows its Whois and clone protection, LoadPritaFen copies it into EditController after
        /// the reads, and a disconnect copies it into OfflineController.
        /// </summary>
        public static ZoneController MyZoneController = new ZoneController();

        /// <summary>
        /// Working copy of the controller data. For a base controller it is replaced by
        /// copyInfo.CopyParameters from MyZoneController. For a dual-zone zone only its
        /// G3Parameters logic-block arrays are filled, straight from the raw logic-block reply.
        /// </summary>
        public static ZoneController EditController = new ZoneController();

        /// <summary>
        /// Model used when no controller is connected. SetControllerValues gives it a SizeByte when
        /// it still has none, and a disconnect from a base controller replaces it with a copy of
        /// MyZoneController.
        /// </summary>
        public static ZoneController OfflineController = new ZoneController();

        public static List<MapControllerChainHelper> addControllers = new List<MapControllerChainHelper>();

        /// <summary>
        /// Entries 0 to 800 are created in LoadPritaFen, each with Tag equal to its index. Entry 0
        /// is then relabelled as the free-entry choice, given the marker Tag 9999, and added to the
        /// connect-to dropdown.
        /// </summary>
        public static System.Windows.Forms.ToolStripMenuItem[] AddressMenuItem = new System.Windows.Forms.ToolStripMenuItem[801];

        //Variables for discharge and infeed zones
        public static int dischargeZoneAddress = 0;
        public static int infeedZoneAddress = 0;

        /// <summary>
        /// Offline model code. 0 means nothing was chosen, and SetControllerValues then shuts the
        /// application down. 1 is a standard base controller and 2 an enhanced one, 3 is a
        /// dual-zone controller and 4 a dual-zone controller with a BLDC profile. A disconnect
        /// writes 1 or 2 from IsEnhanced, or 3 or 4 from controllerIsBLDC, so the offline layout
        /// matches the controller just left.
        /// </summary>
        public static int offlineControllerSelected = 0;

        public static string configFileName = string.Empty;

        public static string deviceAddressText = string.Empty;

        /// <summary>
        /// Model number text of the connected zone, or Offline when nothing could be read. It is
        /// also the first argument of most exception log entries in this window.
        /// </summary>
        public static string modelNum = string.Empty;

        /// <summary>
        /// Sub-page picked inside the current tab. MenuItem_Click sets a default for each tab.
        /// Refresh_Click refuses to run while this is ZoneStatusMonitor or BLDCMonitoring.
        /// </summary>
        public static string Selected_Button = "SleepTimer";

        /// <summary>
        /// Caption of the tab shown in UserControlFrame. Handlers compare it before navigating:
        /// when the target tab is already shown they call Refresh on the frame, so the page reloads
        /// with the static page name they just set.
        /// </summary>
        public static string currentTabName = "Configuration";

        /// <summary>
        /// These three flags gate the clone shortcuts. When one is false its handler shows a
        /// warning instead of cloning, except that Clone Both for dual-zone and BLDC zones ignores
        /// cloneBothEnabled.
        /// </summary>
        public static bool cloneUpEnabled = true;

        public static bool cloneDownEnabled = true;

        public static bool cloneBothEnabled = true;

        /// <summary>
        /// Cleared by LoadPritaFen once a connected controller has been read successfully.
        /// </summary>
        public static bool EZLogicFirstLoad = true;

        public static bool mapControllerChainEnbaled = true;

        public static bool initializeAddressingEnabled = true;

        public static ConfigurationValues configVal = new ConfigurationValues();

        public static DualZoneController dualZoneController = new DualZoneController();

        public static BLDCController bldcController = new BLDCController();

        /// <summary>
        /// Single channel passed to every dualZoneController and bldcController read and write in
        /// this window. The disconnect path closes its COM port.
        /// </summary>
        public static ChRp channel = new ChRp();

        /// <summary>
        /// Shared dual-zone system map. ConnectedDZCId is the controller treated as local.
        /// ConnectedZoneAddress is the address currently read: the controller number for zone A, or
        /// that number plus 128 for zone B. ConnectedZoneId is the zone number shown on the
        /// side-bar buttons.
        /// </summary>
        public static DZCSystemMap systemMap = new DZCSystemMap();

        public static string comPortName = string.Empty;

        /// <summary>
        /// After a successful logic-block read this field is pointed at ChRp.RxMsg. Array
        /// assignment only copies the reference, so from then on it is the channel's receive buffer
        /// rather than this 255-byte array.
        /// </summary>
        public static byte[] logicBlock = new byte[255];

        public static byte[] deviceStatus = new byte[255];

        public static byte[] ioDeviceStatus = new byte[255];

        public static byte[] ioWhoIS = new byte[255];

        public static int minZoneID = 0;

        public static int maxZoneID = 0;

        /// <summary>
        /// Set from systemMap.ConnectedDZCId when the side bar is built from a successful map
        /// query.
        /// </summary>
        public static int currentDZCId = 0;

        public static bool isBaseController = false;

        public static List<CompleteSystemMapInfo> completeSysMap = new List<CompleteSystemMapInfo>();

        public static int ConnectedDZCNodeAddress = 0;

        /// <summary>
        /// Result of the last CheckForTypeOfController call made by the connect button.
        /// AssignLabelAndImage shows CONNECTED only when this and
        /// ZoneController.ControllerConnected are both true.
        /// </summary>
        public static bool isControllerDetected = true;

        public static List<SpecialLogicFunctionDetails> splLogicList = new List<SpecialLogicFunctionDetails>();

        public static List<string> loadedSplLogics = new List<string>();

        public static List<int> loadedNumOfBlocks = new List<int>();

        public static int loadingZoneFuntionNumber = 0;

        public static ControllerConnection controllerConnection = new ControllerConnection();

        public static LoadSpecialLogicFunctions loadSpecialLogics = new LoadSpecialLogicFunctions();

        public static LoadAndSaveConfigurations defaults = new LoadAndSaveConfigurations();

        public static ControllerInformation controllerInfo = new ControllerInformation();

        public static WriteToController writeToController = new WriteToController();

        public static Gen3DiagnosticInformation diagInfo = new Gen3DiagnosticInformation();

        public static Gen3ExecutionCommands exeCommands = new Gen3ExecutionCommands();

        public static Gen3EnhancedFeatures enhanced = new Gen3EnhancedFeatures();

        public static CompareControllerInstances compareInstances = new CompareControllerInstances();

        public static CopyControllerInformation copyInfo = new CopyControllerInformation();

        public static AutoResetEvent resetEvent = new AutoResetEvent(true);

        public static List<Report> reportList = new List<Report>();

        public static FileItemsControl fileItemsControl = new FileItemsControl();

        public const byte REMOTETIMEERROR = (byte)'\x0083';

        public const byte LOCALTIMEERROR = (byte)'\x0082';

        /// <summary>
        /// Read from MyZoneController.Whois on the UI thread during LoadPritaFen. It decides
        /// whether the Enhanced tab is laid out, and which offline code (2 or 1) a disconnect
        /// records.
        /// </summary>
        public static bool IsEnhanced = false;

        public static bool EditMode = false;

        public static bool PreviewMode = false;

        public static bool isStandard = false;

        public static bool isStatusClicked = false;

        /// <summary>
        /// Set when startup finds no connected controller and shows the offline model dialog.
        /// </summary>
        public static bool isLaunchedOffline = false;

        public static bool isLoadDefaultsClicked = false;

        public static int LocalAddress = 0;

        public static int RemoteAddress = 0;

        public static byte[] MyFileBytes;

        public static int timerValue = 0;

        public static bool controllerNotAsSelected = false;

        /// <summary>
        /// Toast view model for user messages. It is created in the constructor and created again
        /// before the connect and disconnect messages.
        /// </summary>
        public static ToastViewModel TOAST_NOTIFICATION = default(ToastViewModel);

        /// <summary>
        /// In this window controllerIsBLDC is set to true only together with controllerIsDZC, from
        /// the model number read from a zone. A second dot-separated item equal to 602 sets both
        /// flags; any other second item sets DZC alone.
        /// </summary>
        public static bool controllerIsDZC = false;

        public static bool controllerIsBLDC = false;

        /// <summary>
        /// True when the zone being read is neither zone of systemMap.ConnectedDZCId. Example: with
        /// ConnectedDZCId 4, addresses 4 and 132 are local, while address 6 or 134 is remote.
        /// </summary>
        public static bool isConnectedToRemoteDZC = false;

        /// <summary>
        /// Checked before switching zones from the side bar. While it is false, the switch is
        /// undone and the previous address, zone and remote flag are restored.
        /// </summary>
        public static bool isSystemMapReady = false;

        public static bool isRefreshed = false;

        public static bool previousStatus = false;

        public static bool loadingZoneLoaded = false;

        /// <summary>
        /// Filled by SWDVersionCheck from the first two space-separated tokens of the version
        /// service reply. The URL's last path segment is also the file name used for the download
        /// and for the installer that DownloadCompleted starts.
        /// </summary>
        private string stableVersionNumber = string.Empty;


        private string stableVersionURL = string.Empty;

        /// <summary>
        /// Set by SWDVersionCheck when the named installed product is found. DownloadCompleted
        /// reads it to word its prompt as an update or as a missing install.
        /// </summary>
        private bool isFound = false;

        /// <summary>
        /// Runs LoadPritaFen off the UI thread, with UpdateUI as its completion handler. The
        /// handlers are attached once in the constructor, and Refresh_Click starts the same worker
        /// again.
        /// </summary>
        public readonly BackgroundWorker worker = new BackgroundWorker();

        /// <summary>
        /// Startup order matters. Controller detection runs first, because the dual-zone steps and
        /// SetControllerValues read the flags it leaves; SetControllerValues may show the offline
        /// dialog or shut down. Only then is the loading worker started, while LaunchPritaFen lays
        /// out the window on the UI thread at the same time, using the flags as they stand before
        /// the worker's reads.
        /// </summary>
        public MainWindow()
        {
            try
            {
                InitializeComponent();

                // The wait cursor stays until UpdateUI or Window_Loaded put the arrow back;
                // SetControllerValues also switches it briefly around its dialog.
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                TOAST_NOTIFICATION = new ToastViewModel();

                ZoneController.RemoteMode = false;

                progressBar.Visibility = System.Windows.Visibility.Visible;
                lblProgressBar.Visibility = System.Windows.Visibility.Visible;

                // Its effect on ZoneController.ControllerConnected and controllerIsDZC is what the
                // next steps branch on.
                controllerConnection.CheckForTypeOfController();

                if (controllerIsDZC)
                {
                    CheckForExistingSWDInstallation();
                    CreateVerticalNavBar();
                }

                // May show the offline model dialog, and closes the application when no model is
                // chosen.
                SetControllerValues();

                worker.DoWork += LoadPritaFen;
                worker.RunWorkerCompleted += UpdateUI;

                // RunWorkerAsync returns at once, so LaunchPritaFen runs while LoadPritaFen may
                // still be reading. Worker-side control changes reach the window through
                // Dispatcher.Invoke.
                worker.RunWorkerAsync();
                LaunchPritaFen();

                // A Thread created this way is a foreground thread by default, so it keeps the
                // process alive until LogFile.UpdateLogFile returns.
                Thread thread = new Thread(LogFile.UpdateLogFile);
                thread.Start();
            }
            catch(Exception ex)
            {
                // A startup exception is only logged; the window still opens in whatever state it
                // reached.
                logFile.AddToXMLIfException("Failed inside Main constructor", "MainWindow()", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Appends the text and a newline to a file on the current user's desktop, opening the file
        /// in append mode on each call. Any I/O exception is written to the console. The method
        /// contains no await, so it runs to completion synchronously before its task is returned.
        /// </summary>
        public static async Task WriteToDebugLog(string string_to_write)
        {
            try
            {
                var dir = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);
                StreamWriter sw = new StreamWriter(Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) + "\\debug_logger.txt", true);
                sw.Write(string_to_write + "\n");
                sw.Close();
            }
            catch(Exception ex){
                Console.WriteLine(ex);
            }
        }

        /// <summary>
        /// RunWorkerCompleted handler for the startup and refresh worker. BackgroundWorker raises
        /// it on the thread that started the worker, here the UI thread, so it touches controls
        /// directly. It clears the progress text and hides both progress controls. It also
        /// re-enables Refresh, which Refresh_Click disabled, and restores the arrow cursor.
        /// </summary>
        public void UpdateUI(object sender, RunWorkerCompletedEventArgs e)
        {
            ProgressLabel = "";
            lblProgressBar.Visibility = progressBar.Visibility = Visibility.Hidden;

            TOAST_NOTIFICATION.ShowSuccess("Success");
            btnRefresh.IsEnabled = true;
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
        }

        /// <summary>
        /// Chooses which navigation tabs and columns are visible from the connection flags and the
        /// offline model code, then opens the start page: Configuration when connected, File when
        /// offline. It runs on the UI thread at startup and from Refresh_Click, possibly before
        /// LoadPritaFen has read anything. The worker therefore adjusts the BLDC and Enhanced
        /// layout again once it knows more.
        /// </summary>
        private void LaunchPritaFen()
        {
            // Reset to the base-controller caption. The dual-zone branch below renames it, because
            // there the shortcut opens the range clone.
            cloneBothShortcutLabel.Content = "Clone Both";
            
            //The controller is DZC OR One of components fro Enhanced control is present
            if (controllerIsDZC == true || (IsEnhanced == true) || (!ZoneController.ControllerConnected && offlineControllerSelected != 1))
            {
                // Dual-zone layout: connected to a dual-zone controller, or offline with model 3
                // or 4. The outer test also admits an enhanced base controller and other offline
                // models except 1, and those fall to the else branch below. Example: offline model
                // 4 enters here and also shows the BLDC tab.
                if (controllerIsDZC == true || offlineControllerSelected == 3 || offlineControllerSelected == 4)
                {
                    cloneBothShortcutLabel.Content = "Clone Range";

                    // Column 0 of the window grid holds the zone side bar. It gets a star share
                    // only while connected and zero width offline.
                    if (ZoneController.ControllerConnected == true)
                    {
                        mainWindow.ColumnDefinitions[0].Width = new GridLength(50, GridUnitType.Star);
                    }
                    else
                    {
                        mainWindow.ColumnDefinitions[0].Width = new GridLength(0, GridUnitType.Star);
                    }

                    DZCSettings.Visibility = Visibility.Visible;
                    Enhanced.Visibility = Visibility.Hidden;
                    navigationButtonsGrid.ColumnDefinitions[3].Width = new GridLength(1, GridUnitType.Star);

                    SWDSettings.Visibility = Visibility.Visible;
                    swd.Width = new GridLength(1, GridUnitType.Star);

                    // && binds tighter than ||, so this reads: connected and BLDC, or offline with
                    // model 4.
                    if (ZoneController.ControllerConnected && controllerIsBLDC == true || (!ZoneController.ControllerConnected && offlineControllerSelected == 4))
                    {
                        BLDCSettings.Visibility = Visibility.Visible;
                        bldc_column.Width = new GridLength(1, GridUnitType.Star);
                    }
                    else
                    {
                        BLDCSettings.Visibility = Visibility.Collapsed;
                        bldc_column.Width = System.Windows.GridLength.Auto;
                    }
                }
                else
                {
                    // Enhanced base controller, or another offline model that is not 3 or 4. The
                    // side bar and navigation column 4 get zero width, and the Enhanced tab
                    // replaces the dual-zone tab in column 3.
                    mainWindow.ColumnDefinitions[0].Width = new GridLength(0, GridUnitType.Pixel);
                    navigationButtonsGrid.ColumnDefinitions[4].Width = new GridLength(0, GridUnitType.Pixel);

                    DZCSettings.Visibility = Visibility.Hidden;
                    Enhanced.Visibility = Visibility.Visible;
                    navigationButtonsGrid.ColumnDefinitions[3].Width = new GridLength(1, GridUnitType.Star);



                    SWDSettings.Visibility = Visibility.Collapsed;
                    swd.Width = System.Windows.GridLength.Auto;
                }
            }
            else
            {
                // Connected standard base controller or offline model 1. The side bar and
                // navigation columns 3 and 4 get zero width, leaving only the common tabs.
                mainWindow.ColumnDefinitions[0].Width = new GridLength(0, GridUnitType.Pixel);
                navigationButtonsGrid.ColumnDefinitions[3].Width = new GridLength(0, GridUnitType.Pixel);
                navigationButtonsGrid.ColumnDefinitions[4].Width = new GridLength(0, GridUnitType.Pixel);

                SWDSettings.Visibility = Visibility.Collapsed;
                swd.Width = System.Windows.GridLength.Auto;

                
            }

            // The start page depends only on the connection. The File page also hides the
            // controller-information dropdown, which is only filled while connected.
            if (ZoneController.ControllerConnected)
            {
                HighlightSelectedNavigationButton("Configuration");
                comboBoxMain.Visibility = Visibility.Visible;
                UserControlFrame.Source = new Uri("/PritaFen;component/Controls/Gen3ConfigControl.xaml", UriKind.RelativeOrAbsolute);
            }
            else
            {
                HighlightSelectedNavigationButton("File");
                UserControlFrame.Source = new Uri("/PritaFen;component/Controls/FileItemsControl.xaml", UriKind.RelativeOrAbsolute);
                comboBoxMain.Visibility = Visibility.Hidden;
            }

            AssignLabelAndImage();
        }

        /// <summary>
        /// DoWork handler that does the slow reads on a worker thread. It loads lookup data and
        /// builds the address menu. For a dual-zone controller it then reads the zone's identity,
        /// its BLDC profile when applicable, parameters, configuration and logic blocks at
        /// systemMap.ConnectedZoneAddress. For a base controller it reads identity, parameters,
        /// configuration and device status through controllerInfo. A failed identity read marks the
        /// controller disconnected and sets modelNum to Offline before returning. Control changes
        /// go through Dispatcher.Invoke, while ProgressLabel is set directly from this thread.
        /// </summary>
        public void LoadPritaFen(object sender, DoWorkEventArgs e)
        {
            loadSpecialLogics.LoadSpecialLogicFunctionDetails();
            configFiles.GetConfigFileNames();
            configFiles.ReadModelNames();

            // Creates 801 WinForms ToolStripMenuItem entries, indexes 0 to 800, each tagged with
            // its own index.
            for (int i = 0; i <= 800; i++)
            {
                AddressMenuItem[i] = new System.Windows.Forms.ToolStripMenuItem() { Tag = i };
            }

            // Entry 0 becomes the free-entry choice. Its Tag 9999 sets it apart from the numeric
            // addresses, and it is the entry handed to the connect-to dropdown.
            AddressMenuItem[0].Text = "Other Address...";
            AddressMenuItem[0].Tag = 9999;
            // Emptied so a reload does not keep entries from the previous load.
            addControllers.Clear();

            controllerInfo.AddToConnectToDropdown(AddressMenuItem[0]);

            if (ZoneController.ControllerConnected)
            {
                if(controllerIsDZC)
                {
                    // A ConnectedDZCId of 0 leaves isConnectedToRemoteDZC as it was. Otherwise the
                    // zone is local only when its address is the connected controller's own zone A
                    // (the id, below 128) or zone B (the id plus 128, above 128).
                    if (systemMap.ConnectedDZCId != 0)
                    {
                        if (systemMap.ConnectedZoneAddress == systemMap.ConnectedDZCId && systemMap.ConnectedZoneAddress < 128 ||
                            systemMap.ConnectedZoneAddress == systemMap.ConnectedDZCId + 128 && systemMap.ConnectedZoneAddress > 128)
                        {
                            isConnectedToRemoteDZC = false;
                        }
                        else
                        {
                            isConnectedToRemoteDZC = true;
                        }


                    }

                    byte[] buffer = new byte[256];

                    // Thread.Sleep(0) only gives the rest of this thread's time slice to other
                    // ready threads; it adds no fixed delay.
                    Thread.Sleep(0);

                    // Identity is read at the connected zone address. On success the reply strings
                    // are taken from dualZoneController.whoIsData, indexed as RefillDzcWhoIs
                    // shows.
                    if (dualZoneController.GetDZCWhoIs(channel, systemMap.ConnectedZoneAddress, systemMap.ConnectedDZCId, true))
                    {

                        Thread.Sleep(0);

                        if (dualZoneController.whoIsData != null)
                        {
                            // RefillDzcWhoIs writes combo labels, so it runs on the UI thread
                            // through Dispatcher.Invoke, which blocks this worker until it
                            // finishes.
                            System.Windows.Application.Current.Dispatcher.Invoke(delegate
                            {
                                RefillDzcWhoIs();
                            });

                            // The model number is item 2 of the identity strings. Example: a value
                            // whose second dot-separated item is 602 marks the zone as BLDC. A
                            // value with no dot splits into a single item and leaves both flags as
                            // they were.
                            modelNum = dualZoneController.whoIsData[2];
                            string[] modItems = modelNum.Split('.');

                            if(modItems != null)
                            {
                                if(modItems.Length > 1)
                                {
                                    if(modItems[1] == "602")
                                    {
                                        controllerIsDZC = true;
                                        controllerIsBLDC = true;
                                    }
                                    else
                                    {
                                        controllerIsDZC = true;
                                        controllerIsBLDC = false;
                                    }
                                }
                             }
                        }

                        // For a BLDC zone the profile is read first, and the BLDC tab column is
                        // then set to a fixed 145 pixels. Otherwise the tab is collapsed and its
                        // column sized to its content.
                        if(controllerIsBLDC == true)
                        {
                            ProgressLabel = "Reading BLDC Profile";
                            bldcController.ReadBLDCProfile(channel, systemMap.ConnectedZoneAddress, ref bldcController.BLDC_Profile_Object, systemMap.ConnectedDZCId);
                            
                            System.Windows.Application.Current.Dispatcher.Invoke(delegate
                            {
                                BLDCSettings.Visibility = Visibility.Visible;
                                bldc_column.Width = new GridLength(145, GridUnitType.Pixel);
                                this.UserControlFrame.Refresh();
                            });
                        } else
                        {
                            System.Windows.Application.Current.Dispatcher.Invoke(delegate
                            {
                                BLDCSettings.Visibility = Visibility.Collapsed;
                                bldc_column.Width = System.Windows.GridLength.Auto;
                                this.UserControlFrame.Refresh();
                            });
                        }
                        // The three zone reads run in a fixed order: parameters, configuration,
                        // then logic blocks. Each fills its object in dualZoneController by ref
                        // and is followed by a frame refresh on the UI thread, so the page already
                        // shown reloads with the values read so far.
                        ProgressLabel = "Reading Zone Parameters";
                        dualZoneController.ReadParametersFromZone(channel, systemMap.ConnectedZoneAddress, ref dualZoneController.Module_Parameter_Object, systemMap.ConnectedDZCId);
                        System.Windows.Application.Current.Dispatcher.Invoke(delegate
                        {
                            this.UserControlFrame.Refresh();
                        });
                        ProgressLabel = "Reading Zone Configurations";
                        dualZoneController.ReadConfigurationsFromZone(channel, systemMap.ConnectedZoneAddress, ref dualZoneController.Module_Configuration_Object, systemMap.ConnectedDZCId);
                        System.Windows.Application.Current.Dispatcher.Invoke(delegate
                        {
                            this.UserControlFrame.Refresh();
                        });
                        ProgressLabel = "Reading Zone Logic Blocks";
                        // Only this read's result is tested. On success the raw reply is still in
                        // ChRp.RxMsg, and the logic blocks are decoded from it.
                        if (dualZoneController.ReadLogicBlocksFromZone(channel, systemMap.ConnectedZoneAddress, ref dualZoneController.Module_Logic_Block_Object, systemMap.ConnectedDZCId))
                        {
                            logicBlock = ChRp.RxMsg;

                            int index = 0;
                            int offset = 3;

                            // Decodes five blocks with a stride of 11 bytes, starting at byte 3.
                            // Each block yields ten fields, read in order through the
                            // post-incremented offset, which is reset to 3 for every block.
                            // Example: block 2 reads SetMask from byte 25 and Timer from byte 34,
                            // and the last block ends at byte 56. Five is also the size
                            // SetControllerValues passes to ResizeG3SpecialLogicArrays for
                            // dual-zone controllers.
                            for (int i = 0; i <= 4; i++)
                            {
                                offset = 3;
                                EditController.G3Parameters.SetMask[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.SetPattern[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.ClearMask[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.ClearPattern[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.StateMask[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.StatePattern[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.OutDelay[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.OutState[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.Flags[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.Timer[index] = logicBlock[(11 * i) + offset++];

                                index++;
                            }
                            System.Windows.Application.Current.Dispatcher.Invoke(delegate
                            {
                                this.UserControlFrame.Refresh();
                            });
                        }
                    }
                    else
                    {
                        // Identity failure: the controller is treated as disconnected and the
                        // method returns before EZLogicFirstLoad is cleared. The layout
                        // LaunchPritaFen already chose is not redone here.
                        ZoneController.ControllerConnected = false;
                        modelNum = "Offline";
                        return;
                    }
                }
                else
                {
                    ProgressLabel = "Getting Controller Information";
                    // After GetWhoIsInfo succeeds, both RefillFormWhoIs and the IsEnhanced read
                    // take their values from MyZoneController.
                    if (controllerInfo.GetWhoIsInfo())
                    {
                        System.Windows.Application.Current.Dispatcher.Invoke(delegate
                        {
                            RefillFormWhoIs();
                        });
                        // IsEnhanced is read inside Dispatcher.Invoke, so it is known before the
                        // layout choice at the end of this branch.
                        System.Windows.Application.Current.Dispatcher.Invoke(delegate
                        {
                            IsEnhanced = MyZoneController.Whois.IsEnhanced;
                        });



                        System.Windows.Application.Current.Dispatcher.Invoke(delegate
                        {
                            this.UserControlFrame.Refresh();
                        });

                        // Parameters, configuration and device status follow in this order, each
                        // followed by a frame refresh on the UI thread.
                        ProgressLabel = "Getting Parameter Information";
                        controllerInfo.GetParameterInfo();
                        System.Windows.Application.Current.Dispatcher.Invoke(delegate
                        {
                            this.UserControlFrame.Refresh();
                        });
                        ProgressLabel = "Getting Configuration Information";
                        controllerInfo.GetConfigInfo();
                        System.Windows.Application.Current.Dispatcher.Invoke(delegate
                        {
                            this.UserControlFrame.Refresh();
                        });
                        ProgressLabel = "Getting Device Status";
                        controllerInfo.GetDeviceStatus();
                        System.Windows.Application.Current.Dispatcher.Invoke(delegate
                        {
                            this.UserControlFrame.Refresh();
                        });
                        // After all four reads, copyInfo.CopyParameters brings MyZoneController's
                        // values into EditController, and its result replaces the EditController
                        // reference.
                        EditController = copyInfo.CopyParameters(MyZoneController, EditController);
                        // LaunchPritaFen may have laid out the window before IsEnhanced was known,
                        // so the enhanced or standard column layout is applied again here.
                        if (IsEnhanced)
                        {
                            System.Windows.Application.Current.Dispatcher.Invoke(delegate
                            {
                                mainWindow.ColumnDefinitions[0].Width = new GridLength(0, GridUnitType.Pixel);
                                navigationButtonsGrid.ColumnDefinitions[4].Width = new GridLength(0, GridUnitType.Pixel);
                                navigationButtonsGrid.ColumnDefinitions[3].Width = new GridLength(1, GridUnitType.Star);
                                DZCSettings.Visibility = Visibility.Hidden;
                                Enhanced.Visibility = Visibility.Visible;
                                SWDSettings.Visibility = Visibility.Collapsed;
                                swd.Width = System.Windows.GridLength.Auto;
                                this.UserControlFrame.Refresh();
                            });
                        }
                        else
                        {
                            System.Windows.Application.Current.Dispatcher.Invoke(delegate
                            {
                                mainWindow.ColumnDefinitions[0].Width = new GridLength(0, GridUnitType.Pixel);
                                navigationButtonsGrid.ColumnDefinitions[4].Width = new GridLength(0, GridUnitType.Pixel);
                                navigationButtonsGrid.ColumnDefinitions[3].Width = new GridLength(0, GridUnitType.Pixel);
                                DZCSettings.Visibility = Visibility.Hidden;
                                Enhanced.Visibility = Visibility.Hidden;
                                SWDSettings.Visibility = Visibility.Collapsed;
                                swd.Width = System.Windows.GridLength.Auto;
                                this.UserControlFrame.Refresh();
                            });
                        }
                        EZLogicFirstLoad = false;
                    }
                    else
                    {
                        ZoneController.ControllerConnected = false;
                        modelNum = "Offline";
                        return;
                    }
                }
                // Reached only after one of the connected branches succeeds; both failure paths
                // return above.
                EZLogicFirstLoad = false;
            }
            else
            {
                // Offline: nothing is read. modelNum becomes Offline, which is also the label used
                // in later exception log entries.
                ProgressLabel = "Loading Offline Mode";
                modelNum = "Offline";
            }
        }

        private void CloseButton_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The window is closed first, then Shutdown ends the whole application, including
                // any other open windows.
                Close();
                Application.Current.Shutdown();
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "CloseButton_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
        }

        private void MinimizeButton_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                this.WindowState = WindowState.Minimized;
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "MinimizeButton_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
        }

        private void MainWindow_MouseDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                // DragMove throws unless the left button is down, hence the button check before
                // moving the borderless window.
                if (e.ChangedButton == MouseButton.Left)
                    this.DragMove();
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "MainWindow_MouseDown - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Shows the startup connection toast and restores the arrow cursor. For a dual-zone
        /// controller, a CountOfDZCDevices of 0 gives a warning that only the local controller is
        /// reachable.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            if(ZoneController.ControllerConnected)
            {
                if(controllerIsDZC)
                {
                    if(systemMap.CountOfDZCDevices == 0)
                    {
                        TOAST_NOTIFICATION.ShowWarning("SmartWire Network is not ready. Connected to a local controller");
                    }
                    else
                    {
                        TOAST_NOTIFICATION.ShowSuccess("System map detected. Connected to local controller");
                    }
                }
                else
                {
                    TOAST_NOTIFICATION.ShowSuccess("Connection successful");
                }
            }
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
        }

        private void UpdateButton_Click(object sender, RoutedEventArgs e)
        {        
            WindowDialogBox.ShowDialogBox("Updates are available. Install now?", "NO", "YES");            
        }

        /// <summary>
        /// Sets the identity dropdown captions to match the order in which RefillDzcWhoIs or
        /// RefillFormWhoIs fill the value labels. A dual-zone controller gets nine rows; a base
        /// controller gets six, with rows 7 to 9 collapsed. The left margin is 400 for dual-zone
        /// and 460 for base, the same closed positions that ComboBoxMain_DropDownClosed restores.
        /// Offline nothing is changed.
        /// </summary>
        private void ComboBoxMain_Loaded(object sender, RoutedEventArgs e)
        {
            if (ZoneController.ControllerConnected)
            {
                if (controllerIsDZC)
                {
                    comboBoxItem2Text.Text = "Model Number:";
                    comboBoxItem1Text.Text = "Description:";
                    comboBoxItem3Text.Text = "Device Name:";
                    comboBoxItem4Text.Text = "Serial Number:";
                    comboBoxItem5Text.Text = "Application Firmware:";
                    comboBoxItem6Text.Text = "Application CRC:";
                    comboBoxItem7Text.Text = "Bootloader Firmware:";
                    comboBoxItem8Text.Text = "PCB Assembly:";
                    comboBoxItem9Text.Text = "Hardware Revision:";

                    comboBoxItem7Lbl.Visibility = comboBoxItem7Text.Visibility = comboBoxItem8Lbl.Visibility = comboBoxItem8Text.Visibility = comboBoxItem9Lbl.Visibility = comboBoxItem9Text.Visibility = Visibility.Visible;
                    comboBoxMain.Margin = new Thickness(400, 51, 27, 542);
                }
                else
                {
                    comboBoxItem1Text.Text = "Firmware Version:";
                    comboBoxItem2Text.Text = "Model Number:";
                    comboBoxItem3Text.Text = "Hardware Version:";
                    comboBoxItem4Text.Text = "Date Of Manufacture:";
                    comboBoxItem5Text.Text = "Clone Protection:";
                    comboBoxItem6Text.Text = "Controller Type:";

                    comboBoxItem7Lbl.Visibility = comboBoxItem7Text.Visibility = comboBoxItem8Lbl.Visibility = comboBoxItem8Text.Visibility = comboBoxItem9Lbl.Visibility = comboBoxItem9Text.Visibility = Visibility.Collapsed;
                    comboBoxMain.Margin = new Thickness(460, 51, 27, 542);
                }
            }
        }

        /// <summary>
        /// Opening refreshes the labels from data already held, without a new read. It moves the
        /// dropdown 60 pixels left for a base controller (460 to 400) and 75 pixels left for a
        /// dual-zone controller (400 to 325); DropDownClosed moves it back. For dual-zone, modelNum
        /// is resynced from identity item 2.
        /// </summary>
        private void ComboBoxMain_DropDownOpened(object sender, EventArgs e)
        {
            if (!controllerIsDZC)
            {
                comboBoxMain.Margin = new Thickness(400, 51, 27, 542);
                RefillFormWhoIs();
            }
            else
            {
                comboBoxMain.Margin = new Thickness(325, 51, 27, 542);
                if (dualZoneController.whoIsData != null)
                {
                    RefillDzcWhoIs();
                    modelNum = dualZoneController.whoIsData[2];
                }           
            }
        }

        private void ComboBoxMain_DropDownClosed(object sender, EventArgs e)
        {
            if (!controllerIsDZC)
            {
                comboBoxMain.Margin = new Thickness(460, 51, 27, 542);
            }
            else
            {
                comboBoxMain.Margin = new Thickness(400, 51, 27, 542);
            }
        }

        /// <summary>
        /// Toggles the connection. Disconnect stops the running monitor timers and copies the
        /// online data into the offline objects. It then clears the connection flag, closes the COM
        /// port and returns to the File page. Connect detects the controller again and, if one is
        /// found, runs the same reload as the Refresh button. The button is disabled meanwhile, and
        /// finally re-enables it and restores the cursor even after a logged exception.
        /// </summary>
        private void ConnectionButton_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                connectionButton.IsEnabled = false;

                //If already connected to a controller
                if (ZoneController.ControllerConnected)
                {
                    bool result = WindowDialogBox.ShowDialogBox("Are you sure you want to disconnect from the currently connected EZLogic controller?", "CANCEL", "DISCONNECT");
                    System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                    if (result)
                    {
                        //To stop timer for DZC Monitor
                        if (controllerIsDZC)
                        {
                            // Each monitor timer is disabled, stopped and disposed before
                            // channel.CloseComPort further down is reached.
                            if(ZoneStatusMonitorDZCScreen.timMonitor != null)
                            {
                                ZoneStatusMonitorDZCScreen.timMonitor.Enabled = false;
                                ZoneStatusMonitorDZCScreen.timMonitor.Stop();
                                ZoneStatusMonitorDZCScreen.timMonitor.Dispose();
                                Thread.Sleep(0);
                            }
                            if(ZoneStatusMonitorBLDCScreen.timMonitor != null)
                            {
                                ZoneStatusMonitorBLDCScreen.timMonitor.Enabled = false;
                                ZoneStatusMonitorBLDCScreen.timMonitor.Stop();
                                ZoneStatusMonitorBLDCScreen.timMonitor.Dispose();
                                Thread.Sleep(0);
                            }

                            if(BLDCMonitoringScreen.timMonitor != null)
                            {
                                BLDCMonitoringScreen.timMonitor.Enabled = false;
                                BLDCMonitoringScreen.timMonitor.Stop();
                                BLDCMonitoringScreen.timMonitor.Dispose();
                                Thread.Sleep(0);
                            }

                            // Offline model code for the controller just left: 3 for dual-zone, or
                            // 4 for a BLDC zone, whose profile object is also assigned as the
                            // offline profile. Copy_Online_Object_To_Offline_Object then takes
                            // over the zone objects.
                            offlineControllerSelected = 3;
                            if(controllerIsBLDC == true)
                            {
                                offlineControllerSelected = 4;
                                bldcController.Offline_BLDC_Profile_Object = bldcController.BLDC_Profile_Object;
                            }
                            dualZoneController.Copy_Online_Object_To_Offline_Object();

                            ZoneController.ControllerConnected = false;

                            // The side-bar buttons are removed from the panel, but their names
                            // stay registered in the window's name scope.
                            // AssignButtonCommonProperties checks this before registering a name
                            // again.
                            verticalNavBar.Children.Clear();

                            mainWindow.ColumnDefinitions[0].Width = new GridLength(0, GridUnitType.Pixel);
                        }
                        else
                        {
                            // Base controller: 2 for enhanced, 1 for standard, then
                            // MyZoneController is copied into OfflineController for offline
                            // editing.
                            if (IsEnhanced == true)
                            {
                                offlineControllerSelected = 2;
                            }
                            else
                            {
                                offlineControllerSelected = 1;
                            }
                            OfflineController = copyInfo.CopyParameters(MyZoneController, OfflineController);

                            //To stop timer for Zone Status Monitor
                            if (ZoneStatusMonitorScreen.timMonitor != null)
                            {
                                ZoneStatusMonitorScreen.timMonitor.Enabled = false;
                                ZoneStatusMonitorScreen.timMonitor.Stop();
                                ZoneStatusMonitorScreen.timMonitor.Dispose();
                                Thread.Sleep(0);
                            }

                            ZoneController.ControllerConnected = false;
                        }
                        // Common to both kinds: after the flag is cleared the port is closed, the
                        // connection image and label are updated, and a new ToastViewModel shows
                        // the result.
                        channel.CloseComPort();
                        AssignLabelAndImage();

                        TOAST_NOTIFICATION = new ToastViewModel();
                        TOAST_NOTIFICATION.ShowSuccess("Successfully disconnected from the connected controller");

                        ResetBottomNavBarButtons();
                        HighlightSelectedNavigationButton("File");
                        comboBoxMain.Visibility = Visibility.Hidden;
                        UserControlFrame.Source = new Uri("/PritaFen;component/Controls/FileItemsControl.xaml", UriKind.RelativeOrAbsolute);
                    }
                }
                //If not already connected to a controller
                else
                {
                    bool result = WindowDialogBox.ShowDialogBox("Are you sure you want to connect to the physically connected EZLogic controller?", "CANCEL", "CONNECT");
                    System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                    if (result)
                    {
                        Thread.Sleep(0);
                        // The detection result becomes isControllerDetected, which
                        // AssignLabelAndImage also checks. Refresh_Click reloads only if
                        // ZoneController.ControllerConnected is true by the time it runs;
                        // otherwise it just refreshes the frame.
                        isControllerDetected = controllerConnection.CheckForTypeOfController();
                        TOAST_NOTIFICATION = new ToastViewModel();

                        if (isControllerDetected)
                        {
                            Refresh_Click(sender, e);
                        }
                        else
                        {
                            TOAST_NOTIFICATION.ShowWarning("Controller not found. Please make sure you have a controller connected");
                        }
                    }
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "ConnectionButton_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
            finally
            {
                connectionButton.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// The tooltip follows the connection label's text, which AssignLabelAndImage sets to
        /// CONNECTED or NOT CONNECTED, so the two strings must stay in step.
        /// </summary>
        private void ConnectionButton_MouseEnter(object sender, MouseEventArgs e)
        {
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Hand;

            if (lblConnection.Content.ToString() == "CONNECTED")
            {
                ((System.Windows.Controls.Button)sender).ToolTip = "Click to Disconnect";
            }
            else
            {
                ((System.Windows.Controls.Button)sender).ToolTip = "Click to Connect";
            }

        }

        private void ConnectionButton_MouseLeave(object sender, MouseEventArgs e)
        {
            // Sets the override to Arrow rather than clearing it, which replaces any Wait cursor
            // that was set.
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
        }

        /// <summary>
        /// Opens a configuration file through defaults.LoadConfigurationFile. On success the File
        /// page is shown with pageName openConfig; otherwise the current page is only refreshed.
        /// The tab layout is then adjusted from the connection state, the offline model and
        /// SWD_Parameter_Protect.
        /// </summary>
        private void OpenShortcut_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                openShortcut.IsEnabled = false;

                ResetBottomNavBarButtons();

                if (defaults.LoadConfigurationFile())
                {
                    FileItemsControl.pageName = "openConfig";
                    HighlightSelectedNavigationButton("File");
                    UserControlFrame.Navigate(new FileItemsControl());
                }
                else
                {
                    this.UserControlFrame.Refresh();
                }

                currentTabName = "File";

                // The same SWD_Parameter_Protect test, on
                // dualZoneController.Module_Configuration_Object, applies to connected dual-zone
                // or BLDC zones and to offline models 3 and 4.
                if((ZoneController.ControllerConnected && (controllerIsDZC == true || controllerIsBLDC == true) && dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled) ||
                    (!ZoneController.ControllerConnected && (offlineControllerSelected == 3 || offlineControllerSelected == 4) && dualZoneController.Module_Configuration_Object.SWD_Parameter_Protect == Enable_Type_e.Enabled))
                {
                    if (currentTabName == "SWD Parameters")
                    {
                        UserControlFrame.Source = new Uri("/PritaFen;component/Controls/Gen3ConfigControl.xaml", UriKind.RelativeOrAbsolute);
                        Selected_Button = "SleepTimer";
                        currentTabName = "Configuration";
                    }
                }
                else
                {
                    // Outside that case, navigation column 4 gets zero width, and the BLDC tab is
                    // shown at 145 pixels for a BLDC zone or offline model 4.
                    navigationButtonsGrid.ColumnDefinitions[4].Width = new GridLength(0, GridUnitType.Pixel);
                    if(controllerIsBLDC == true || offlineControllerSelected == 4)
                    {
                        BLDCSettings.Visibility = Visibility.Visible;
                        bldc_column.Width = new GridLength(145, GridUnitType.Pixel);
                    }
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "OpenShortcut_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
            finally
            {
                openShortcut.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// SaveConfigurationFile runs on a thread-pool thread, and the awaited continuation resumes
        /// on the UI thread. The frame refresh and the finally block can therefore touch controls
        /// directly. The success toast depends on the static LoadAndSaveConfigurations.isOpen flag
        /// after the save.
        /// </summary>
        private async void SaveShortcut_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                saveShortcut.IsEnabled = false;

                ResetBottomNavBarButtons();

                await Task.Run(() => defaults.SaveConfigurationFile());

                if (LoadAndSaveConfigurations.isOpen)
                {
                    TOAST_NOTIFICATION.ShowSuccess("Configurations saved successfully.");
                }

                this.UserControlFrame.Refresh();
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "SaveShortcut_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
            finally
            {
                saveShortcut.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// For a connected controller it repeats the startup sequence: detection, offline and array
        /// setup, the dual-zone side bar, then LoadPritaFen on the shared worker, with UpdateUI
        /// re-enabling the button at the end. The monitor screens are rejected first, and in that
        /// case the button is re-enabled before returning. When not connected, only the current
        /// page is reloaded.
        /// </summary>
        private void Refresh_Click(object sender, RoutedEventArgs e)
        {
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
            btnRefresh.IsEnabled = false;

            if(Selected_Button == "ZoneStatusMonitor" || Selected_Button == "BLDCMonitoring")
            {
                TOAST_NOTIFICATION.ShowError("Refresh button disabled on selected screen.");
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
                btnRefresh.IsEnabled = true;
                return;
            }
            
            if (ZoneController.ControllerConnected)
            {
                progressBar.Visibility = lblProgressBar.Visibility = Visibility.Visible;
                ProgressLabel = "Getting Controller Information";
                ZoneController.RemoteMode = false;
                
                controllerConnection.CheckForTypeOfController();
                SetControllerValues();
                if(controllerIsDZC)
                {
                    CheckForExistingSWDInstallation();
                    CreateVerticalNavBar();
                }
                // RunWorkerAsync returns at once. The lines after it run while LoadPritaFen is
                // still reading, so the check below sees the connection flag left by detection,
                // not by the worker.
                worker.RunWorkerAsync();

                // If the flag is false here, the side bar is emptied and the progress label reads
                // Loading Offline Mode.
                if (!ZoneController.ControllerConnected)
                {
                    ProgressLabel = "Loading Offline Mode";
                    verticalNavBar.Children.Clear();
                }

                ComboBoxMain_Loaded(sender, e);
                LaunchPritaFen();
            }
            else
            {
                this.UserControlFrame.Refresh();
                TOAST_NOTIFICATION.ShowSuccess("Success");
                btnRefresh.IsEnabled = true;
            }
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
        }

        /// <summary>
        /// Clone Up from the connected controller. For non-BLDC zones the user confirms first. A
        /// dual-zone controller is then cloned zone by zone by EZCloneUp with the current
        /// parameters, while a base controller gets a single upstream clone command run on a
        /// thread-pool thread. BLDC zones skip the dialog and open the Clone screen with buttonName
        /// cloneUp. The early return in the disabled case still runs finally, so the button and
        /// cursor are restored.
        /// </summary>
        private async void CloneUp_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                cloneUpShortcut.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    ResetBottomNavBarButtons();

                    if (cloneUpEnabled == true)
                    {
                        if(controllerIsBLDC == false)
                        {
                            // The cursor is switched to Arrow while the confirmation dialog is
                            // open and back to Wait once it returns.
                            System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
                            bool result = WindowDialogBox.ShowDialogBox("This will replace the settings in all controllers UP from this point with the settings in the currently-connected controller, except for controllers that have Clone Protection enabled.\r\n\r\nDo you really want to do this?");
                            System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                            //for clone up
                            //check for cloning protect and if no then only read all the parameters and write the values to all controllers
                            //if result is true
                            if (result)
                            {
                                if(controllerIsDZC == true)
                                {
                                    //DZC CloneUp
                                    EZCloneUp(systemMap.ConnectedZoneId, dualZoneController.Module_Parameter_Object); //will update upto System map only
                                    
                                } //Base controller clone-up
                                else if (await Task.Run(() => exeCommands.SendCloneUpstream()))
                                {
                                    TOAST_NOTIFICATION.ShowSuccess("Cloning Up successfully started");
                                }
                                else
                                {
                                    TOAST_NOTIFICATION.ShowWarning("Cloning Up failed to start");
                                }
                            }
                        }
                        else
                        {
                            // The static page name and button name are set before navigating, so
                            // the page opened next sees them.
                            ControllerItemsControl.pageName = "Clone";
                            CloneScreen.buttonName = "cloneUp";

                            if (currentTabName != "Controller")
                            {
                                // Raises the Controller navigation button's Click through its UI
                                // Automation invoke pattern, so that button's own handler switches
                                // the tab. When the Controller tab is already shown, the frame is
                                // only refreshed.
                                ButtonAutomationPeer buttonAutomationPeer = new ButtonAutomationPeer(Controller);
                                IInvokeProvider invokeProv = buttonAutomationPeer.GetPattern(PatternInterface.Invoke) as IInvokeProvider;
                                invokeProv.Invoke();
                            }
                            else
                            {
                                this.UserControlFrame.Refresh();
                            }
                        }                     
                    }
                    else
                    {
                        TOAST_NOTIFICATION.ShowWarning("This feature is disabled in \"Remote Mode\". To enable this feature connect to local controller from ConnectTo dropdown list.");
                        return;
                    }
                                                           
                }
                else
                {
                    TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "CloneUp_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
            finally
            {
                cloneUpShortcut.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Mirror of CloneUp_Click for the downstream direction, using EZCloneDown,
        /// SendCloneDownstream and buttonName cloneDown.
        /// </summary>
        private async void CloneDown_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                cloneDownShortcut.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    ResetBottomNavBarButtons();

                    if (cloneDownEnabled == true)
                    {
                        if(controllerIsBLDC == false)
                        {
                            System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
                            bool result = WindowDialogBox.ShowDialogBox("This will replace the settings in all controllers DOWN from this point with the settings in the currently-connected controller, except for controllers that have Clone Protection enabled.\r\n\r\nDo you really want to do this?");
                            System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                            //for clone down
                            //check for cloning protect and if no only download theTxParameterRecord and transmit to all the zones
                            //if result is true
                            if (result)
                            {
                                if(controllerIsDZC == true)
                                {
                                    EZCloneDown(systemMap.ConnectedZoneId, dualZoneController.Module_Parameter_Object);
                                } //Base controller clone-down
                                else if (await Task.Run(() => exeCommands.SendCloneDownstream()))
                                {
                                    TOAST_NOTIFICATION.ShowSuccess("Cloning Down successfully started");
                                }
                                else
                                {
                                    TOAST_NOTIFICATION.ShowWarning("Cloning Down failed to start");
                                }
                            }
                        }
                        else
                        {
                            ControllerItemsControl.pageName = "Clone";
                            CloneScreen.buttonName = "cloneDown";

                            if (currentTabName != "Controller")
                            {
                                ButtonAutomationPeer buttonAutomationPeer = new ButtonAutomationPeer(Controller);
                                IInvokeProvider invokeProv = buttonAutomationPeer.GetPattern(PatternInterface.Invoke) as IInvokeProvider;
                                invokeProv.Invoke();
                            }
                            else
                            {
                                this.UserControlFrame.Refresh();
                            }
                        }
                        
                    }
                    else
                    {
                        TOAST_NOTIFICATION.ShowWarning("This feature is disabled in \"Remote Mode\". To enable this feature connect to local controller from ConnectTo dropdown list.");
                        return;
                    }                    
                }
                else
                {
                    TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "CloneDown_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
            finally
            {
                cloneDownShortcut.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
       
        /// <summary>
        /// For dual-zone and BLDC zones, Clone Both opens the range clone on the Clone screen
        /// without checking cloneBothEnabled; LaunchPritaFen captions the shortcut Clone Range
        /// there. For a base controller it needs cloneBothEnabled and a confirmation before sending
        /// the both-directions command on a thread-pool thread.
        /// </summary>
        private async void CloneBoth_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                cloneBothShortcut.IsEnabled = false;

                if (ZoneController.ControllerConnected)
                {
                    ResetBottomNavBarButtons();
                    //the feature is just range clone for DZC
                    if(controllerIsDZC == true || controllerIsBLDC == true)
                    {
                        ControllerItemsControl.pageName = "Clone";
                        CloneScreen.buttonName = "cloneBoth";

                        if (currentTabName != "Controller")
                        {
                            ButtonAutomationPeer buttonAutomationPeer = new ButtonAutomationPeer(Controller);
                            IInvokeProvider invokeProv = buttonAutomationPeer.GetPattern(PatternInterface.Invoke) as IInvokeProvider;
                            invokeProv.Invoke();
                        }
                        else
                        {
                            UserControlFrame.Refresh();
                        }
                    }
                    else if (cloneBothEnabled == true)
                    {
                        System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
                        bool result = WindowDialogBox.ShowDialogBox("This will replace the settings in all controllers BOTH DIRECTIONS from this point with the settings in the currently-connected controller, except for controllers that have Clone Protection enabled.\r\n\r\nDo you really want to do this?");
                        System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                        if (result)
                        {
                            if (await Task.Run(() => exeCommands.SendCloneBothDirections()))
                            {
                                TOAST_NOTIFICATION.ShowSuccess("Cloning Both Directions successfully started");
                            }
                            else
                            {
                                TOAST_NOTIFICATION.ShowWarning("Cloning Both Directions failed to start");
                            }
                        }
                    }
                    else
                    {
                        TOAST_NOTIFICATION.ShowWarning("This feature is not supported when connected to a Remote controller.");
                        return;
                    }                    
                }
                else
                {
                    TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }

            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "CloneBoth_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
            finally
            {
                cloneBothShortcut.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Opens the File page with pageName loadFromDefaults. Source is set first, and when the
        /// File tab was already showing the frame is refreshed as well, so the page reloads with
        /// the new pageName. Navigation column 4 is hidden for connected base controllers and for
        /// offline models other than 3 and 4.
        /// </summary>
        private void LoadDefaultsShortcut_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
                loadDefaultsShortcut.IsEnabled = true;

                ResetBottomNavBarButtons();

                FileItemsControl.pageName = "loadFromDefaults";

                HighlightSelectedNavigationButton("File");
                UserControlFrame.Source = new Uri("/PritaFen;component/Controls/FileItemsControl.xaml", UriKind.RelativeOrAbsolute);

                if (currentTabName == "File")
                {
                    this.UserControlFrame.Refresh();
                }

                currentTabName = "File";

                if((ZoneController.ControllerConnected && !controllerIsDZC) ||
                    (!ZoneController.ControllerConnected && offlineControllerSelected != 3 && offlineControllerSelected != 4))
                {
                    navigationButtonsGrid.ColumnDefinitions[4].Width = new GridLength(0, GridUnitType.Pixel);
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "LoadDefaultsShortcut_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
            finally
            {
                loadDefaultsShortcut.IsEnabled = true;
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Opens the zone status monitor under the Controller tab, unless
        /// ControllerItemsControl.pageName already names it, in which case nothing happens.
        /// Selected_Button becomes ZoneStatusMonitor, which makes Refresh_Click refuse to run while
        /// the monitor is shown.
        /// </summary>
        private void StatusMonitorShortCut_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ControllerItemsControl.pageName != "ZoneStatusMonitor")
                {
                    System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                    ResetBottomNavBarButtons();

                    HighlightSelectedNavigationButton("Controller");
                    ControllerItemsControl.pageName = "ZoneStatusMonitor";

                    if (currentTabName == "Controller")
                    {
                        this.UserControlFrame.Refresh();
                    }
                    else
                    {
                        UserControlFrame.Source = new Uri("/PritaFen;component/Controls/ControllerItemsControl.xaml", UriKind.RelativeOrAbsolute);
                        currentTabName = "Controller";
                    }

                    Selected_Button = "ZoneStatusMonitor";
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "StatusMonitorShortCut_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
            finally
            {
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// Builds the side bar of zone buttons for a dual-zone controller. The map is queried only
        /// while connected. A successful query that reports at least one controller fills the bar
        /// from the map; anything else shows the failure text and a default pair for controller 1.
        /// The bar is then scrolled 140 pixels (two 70-pixel buttons) for each id above 3. Example:
        /// ConnectedDZCId 5 gives 70 * ((5 - 3) * 2) = 280.
        /// </summary>
        private void CreateVerticalNavBar()
        {
            lblProgressBar.Content = "Creating System Map";

            bool sysMapQuerySuccesful = false;

            if (ZoneController.ControllerConnected == true)
            {
                sysMapQuerySuccesful = dualZoneController.QuerySystemMap(channel, 0);
            }

            if (sysMapQuerySuccesful && systemMap.CountOfDZCDevices != 0)
            {                
                verticalNavBar.Children.Clear();
                systemMapFailureText.Visibility = Visibility.Hidden;

                currentDZCId = systemMap.ConnectedDZCId;

                SystemMapFound(systemMap);
            }
            else
            {
                NoSystemMap();
                systemMapFailureText.Visibility = Visibility.Visible;
            }
            verticalScrollViewer.ScrollToVerticalOffset(70 * ((systemMap.ConnectedDZCId - 3) * 2));
        }

        /// <summary>
        /// Adds one pair of buttons per DzcZonesInformation entry, in list order. It passes the
        /// controller count and the connected controller so the matching pair is highlighted.
        /// </summary>
        private void SystemMapFound(DZCSystemMap systemMap)
        {
            foreach (var item in systemMap.DzcZonesInformation)
            {
                CreateSystemMapButtons(item.ZoneAId, item.ZoneBId, item.DzcId, systemMap.CountOfDZCDevices, systemMap.ConnectedDZCId);
            }
        }

        /// <summary>
        /// Fallback when there is no map. When connected, old buttons are removed and the failure
        /// text is hidden here, though the caller shows it again right after. A single default pair
        /// is then added with totalDzcCount 0, which makes CreateSystemMapButtons set the connected
        /// address, controller and zone to 1.
        /// </summary>
        private void NoSystemMap()
        {
            if(ZoneController.ControllerConnected)
            {
                verticalNavBar.Children.Clear();
                systemMapFailureText.Visibility = Visibility.Hidden;
            }
            else
            {
                systemMapFailureText.Visibility = Visibility.Visible;
            }

            CreateSystemMapButtons(1, 2, 1, 0, 0);
                
        }

        /// <summary>
        /// Adds the zone A and zone B buttons for one controller. Tag carries the bus address,
        /// controllerNum for zone A and controllerNum + 128 for zone B, and Content carries the
        /// zone number, with a zone id of 255 shown as Disabled. Example: controller 3 with zones 5
        /// and 6 gives tags 3 and 131 and captions 5 and 6. If controller 3 is the connected one,
        /// both buttons get the highlight colour and ConnectedZoneId becomes 5.
        /// </summary>
        private void CreateSystemMapButtons(int zoneAId, int zoneBId, int controllerNum, int totalDzcCount, int currentDzcId)
        {
            Button zoneA = new Button();
            Button zoneB = new Button();
            if (totalDzcCount != 0)
            {
                zoneA.Name = "button" + zoneAId.ToString();
                if(zoneAId != 255)
                {
                    zoneA.Content = zoneAId.ToString();
                }
                else
                {
                    zoneA.Content = "Disabled";
                }
                zoneA.Tag = controllerNum;
                zoneA.BorderThickness = new Thickness(0, 0, 0, 1);
                zoneA.BorderBrush = new SolidColorBrush(Colors.LightGray);
                AssignButtonCommonProperties(ref zoneA);
            
                zoneB.Name = "button" + (zoneAId + 128).ToString();
                if(zoneBId != 255)
                {
                    zoneB.Content = zoneBId.ToString();
                }
                else
                {
                    zoneB.Content = "Disabled";
                }
                zoneB.Tag = controllerNum + 128;
                zoneB.BorderThickness = new Thickness(0, 0, 0, 1);
                zoneB.BorderBrush = new SolidColorBrush(Color.FromArgb(255, 109, 110, 113));
                AssignButtonCommonProperties(ref zoneB);
                               
                // Only the connected controller's pair is highlighted. Zone A becomes the
                // connected zone unless it is Disabled; in that case zone B is enlarged and
                // becomes the connected zone if it is enabled.
                if(currentDzcId == Convert.ToInt32(zoneA.Tag))
                {
                    zoneA.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));
                    zoneB.Background = new SolidColorBrush(Color.FromArgb(255, 96, 200, 0));

                    if (zoneA.Content.ToString() != "Disabled")
                    {
                        zoneA.FontSize = 35;
                        systemMap.ConnectedZoneId = Convert.ToInt32(zoneA.Content.ToString());
                    }
                    else
                    {
                        zoneB.FontSize = 35;
                        if (zoneB.Content.ToString() != "Disabled")
                        {
                            systemMap.ConnectedZoneId = Convert.ToInt32(zoneB.Content.ToString());
                        }                        
                    }
                }
            }
            else
            {
                zoneA.Name = "button1";
                zoneA.Content = "1";
                zoneA.Tag = controllerNum;
                zoneA.BorderThickness = new Thickness(0, 0, 0, 1);
                zoneA.BorderBrush = new SolidColorBrush(Colors.LightGray);
                // Here the Tag is controllerNum, which NoSystemMap passes as 1.
                systemMap.ConnectedZoneAddress = Convert.ToInt32(zoneA.Tag);
                systemMap.ConnectedDZCId = 1;
                systemMap.ConnectedZoneId = 1;
                AssignButtonCommonProperties(ref zoneA);
                zoneA.FontSize = 35;

                zoneB.Name = "button2";
                zoneB.Content = "2";
                zoneB.Tag = controllerNum + 128;
                zoneB.BorderThickness = new Thickness(0, 0, 0, 1);
                zoneB.BorderBrush = new SolidColorBrush(Color.FromArgb(255, 109, 110, 113));
                AssignButtonCommonProperties(ref zoneB);
                // Backgrounds are set after AssignButtonCommonProperties, because that method
                // overwrites Background.
                zoneA.Background = new SolidColorBrush(Colors.LightGray);
                zoneB.Background = new SolidColorBrush(Colors.LightGray);
            }


            verticalNavBar.Children.Add(zoneA);
            verticalNavBar.Children.Add(zoneB);
        }

        /// <summary>
        /// Applies the shared look, hooks Click to LoadSelectedControllerSettings and registers the
        /// button's Name in the window's name scope. RegisterName throws when a name is already
        /// registered. It is therefore skipped when FindName already finds the name, as happens
        /// when the bar is rebuilt with the same zones.
        /// </summary>
        private void AssignButtonCommonProperties(ref Button button)
        {
            button.Height = 70;
            button.FontFamily = new System.Windows.Media.FontFamily("Arial Narrow");
            button.Background = new SolidColorBrush(Color.FromArgb(255, 237, 237, 237));
            button.Foreground = new SolidColorBrush(Color.FromArgb(255, 52, 52, 52));
            button.FontSize = 14;
            button.Click += new RoutedEventHandler(LoadSelectedControllerSettings);
            if (verticalNavBar.FindName(button.Name) == null)
            {
                this.RegisterName(button.Name, button);
            }
        }
        
        /// <summary>
        /// Click handler for side-bar buttons that switches reading to the clicked zone. Running
        /// monitor workers are asked to cancel first. A click on the zone already connected only
        /// refreshes, and a click on a Disabled zone offers to enable it. Otherwise the zone's
        /// identity is read at its Tag address. If that succeeds, the map's address and zone move
        /// to it, the remote flag is recomputed, and parameters, configuration, logic blocks and,
        /// for BLDC zones, the profile are read on the UI thread.
        /// </summary>
        private async void LoadSelectedControllerSettings(object sender, RoutedEventArgs e)
        {
            Console.WriteLine("***SWITCH CONTROLLER***");

            // CancelAsync only sets CancellationPending; each worker stops when its own code
            // checks that flag.
            if(ZoneStatusMonitorDZCScreen.zsmWorker.IsBusy || BLDCMonitoringScreen.bldcWorker.IsBusy)
            {
                if(ZoneStatusMonitorDZCScreen.zsmWorker.IsBusy)
                {
                    ZoneStatusMonitorDZCScreen.zsmWorker.CancelAsync();
                }

                
                if(BLDCMonitoringScreen.bldcWorker.IsBusy)
                {
                    BLDCMonitoringScreen.bldcWorker.CancelAsync();
                }
                
            }
            
            

            bool dzcIDUpdate = false;
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

            // Content holds either a zone number as text or Disabled. The && below short-circuits,
            // so Convert.ToInt32 is never given Disabled, which would throw a FormatException.
            Button tempObj = sender as Button;

            //only if the content number is different from the previous
            if (tempObj.Content.ToString() != "Disabled" &&
                Convert.ToInt32(tempObj.Content) != systemMap.ConnectedZoneId)
            {
                if(tempObj.Content.ToString() != "Disabled")
                {
                    // Identity comes first, read at the clicked button's Tag address. Nothing in
                    // the map changes until this succeeds; on failure an error toast is shown and
                    // the handler returns.
                    if(dualZoneController.GetDZCWhoIs(channel, Convert.ToInt32(tempObj.Tag), systemMap.ConnectedDZCId, true))
                    {
                        // The current address, zone and remote flag are saved so they can be
                        // restored if the network is not ready below.
                        var previousZoneAddress = systemMap.ConnectedZoneAddress;
                        var previousZoneId = systemMap.ConnectedZoneId;
                        bool previousRemote = isConnectedToRemoteDZC;
                        systemMap.ConnectedZoneAddress = Convert.ToInt32(tempObj.Tag);
                        systemMap.ConnectedZoneId = Convert.ToInt32(tempObj.Content.ToString());

                        Thread.Sleep(0);

                        if (systemMap.ConnectedDZCId != 0)
                        {
                            if (systemMap.ConnectedZoneAddress == systemMap.ConnectedDZCId && systemMap.ConnectedZoneAddress < 128 ||
                                systemMap.ConnectedZoneAddress == systemMap.ConnectedDZCId + 128 && systemMap.ConnectedZoneAddress > 128)
                            {
                                isConnectedToRemoteDZC = false;
                            }
                            else
                            {
                                isConnectedToRemoteDZC = true;
                            }
                                                                                  
                        }

                        //Call query system map to start nav buttons if not started already
                        //Work around solution
                        if(isSystemMapReady == false)
                        {
                            // With the map not ready, QuerySystemMap is issued again and the
                            // switch is undone. The saved address, zone and remote flag are
                            // restored, and the handler returns with the cursor reset.
                            dualZoneController.QuerySystemMap(channel, 0);
                            System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
                            TOAST_NOTIFICATION.ShowWarning("SmartWire Network is not ready. Can not access remote controllers. Please refresh the application after couple of minutes");
                            systemMap.ConnectedZoneAddress = previousZoneAddress;
                            systemMap.ConnectedZoneId = previousZoneId;
                            isConnectedToRemoteDZC = previousRemote;
                            return;
                        }                                                

                        // Same model-number test as in LoadPritaFen, but the BLDC tab is shown or
                        // collapsed directly, since this handler runs on the UI thread.
                        if (dualZoneController.whoIsData != null)
                        {
                            RefillDzcWhoIs();
                            modelNum = dualZoneController.whoIsData[2];
                            string[] modItems = modelNum.Split('.');

                            if (modItems != null)
                            {
                                if (modItems.Length > 1)
                                {
                                    if (modItems[1] == "602")
                                    {
                                        controllerIsDZC = true;
                                        controllerIsBLDC = true;
                                        BLDCSettings.Visibility = Visibility.Visible;
                                        bldc_column.Width = new GridLength(145, GridUnitType.Pixel);                                        
                                    }
                                    else
                                    {
                                        controllerIsDZC = true;
                                        controllerIsBLDC = false;
                                        BLDCSettings.Visibility = Visibility.Collapsed;
                                        bldc_column.Width = System.Windows.GridLength.Auto;                                        
                                    }
                                }
                            }
                        }
                        Thread.Sleep(0);

                        // The reads run in the same order as in LoadPritaFen. Their results only
                        // go to the console, except the logic-block result, which gates the decode
                        // below.
                        bool recvd_status = dualZoneController.ReadParametersFromZone(channel, systemMap.ConnectedZoneAddress, ref dualZoneController.Module_Parameter_Object, systemMap.ConnectedDZCId);
                        Console.WriteLine("param: " + recvd_status.ToString());
                        Thread.Sleep(0);
                        recvd_status = dualZoneController.ReadConfigurationsFromZone(channel, systemMap.ConnectedZoneAddress, ref dualZoneController.Module_Configuration_Object, systemMap.ConnectedDZCId);
                        Console.WriteLine("config: " + recvd_status.ToString());
                        Thread.Sleep(0);
                        recvd_status = dualZoneController.ReadLogicBlocksFromZone(channel, systemMap.ConnectedZoneAddress, ref dualZoneController.Module_Logic_Block_Object, systemMap.ConnectedDZCId);
                        Console.WriteLine("logic: " + recvd_status.ToString());
                        Thread.Sleep(0);
                        if (recvd_status == true)
                        {
                            logicBlock = ChRp.RxMsg;

                            int index = 0;
                            int offset = 3;

                            // Same five-block decode as in LoadPritaFen: stride 11 from byte 3,
                            // with ten fields per block written into EditController.
                            for (int i = 0; i <= 4; i++)
                            {
                                offset = 3;

                                EditController.G3Parameters.SetMask[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.SetPattern[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.ClearMask[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.ClearPattern[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.StateMask[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.StatePattern[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.OutDelay[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.OutState[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.Flags[index] = logicBlock[(11 * i) + offset++];
                                EditController.G3Parameters.Timer[index] = logicBlock[(11 * i) + offset++];

                                index++;
                            }
                        }

                        if (controllerIsBLDC == true)
                        {
                            bool bldc_recvdstatus = bldcController.ReadBLDCProfile(channel, systemMap.ConnectedZoneAddress, ref bldcController.BLDC_Profile_Object, systemMap.ConnectedDZCId);
                            Console.WriteLine("bldc_profile: " + bldc_recvdstatus.ToString());
                        }

                        ResetBottomNavBarButtons();
                    }
                    else
                    {
                        TOAST_NOTIFICATION.ShowError("Failed to fetch information for the selected zone. Please try again");
                        System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
                        return;
                    }
                    
                    // Enlarges the clicked button and resets every other side-bar button to size
                    // 14. Tag is compared as an object reference, and the clicked button's own Tag
                    // is the same boxed object, so it always matches itself.
                    foreach (var child in verticalNavBar.Children)
                    {
                        if(child as Button != null)
                        {
                            Button currentButton = (Button)child;

                            if (tempObj.Tag == currentButton.Tag)
                            {
                                currentButton.FontSize = 35;
                            }
                            else
                            {
                                currentButton.FontSize = 14;
                            }
                        }                        
                    }

                    // The toast wording follows the recomputed remote flag. With ConnectedDZCId 0
                    // the flag was not recomputed, so a neutral message is shown.
                    if (systemMap.ConnectedDZCId != 0)
                    {
                        if (isConnectedToRemoteDZC == false)
                        {
                            TOAST_NOTIFICATION.ShowSuccess("Connected to the local controller");
                        }
                        else
                        {
                            TOAST_NOTIFICATION.ShowSuccess("Connected to a remote controller");
                        }
                    }
                    else
                    {
                        TOAST_NOTIFICATION.ShowSuccess("Connected to the selected zone");
                    }
                }
                else
                {
                    EnableSelectedZone(tempObj);
                }

            }
            else if (tempObj.Content.ToString() == "Disabled")
            {
                EnableSelectedZone(tempObj);
            }
            // The BLDC Settings tab stays open only for a BLDC zone. Otherwise the Configuration
            // tab button is invoked through UI Automation, as if clicked.
            if(currentTabName == "BLDC Settings" && controllerIsBLDC == false)
            {
                ButtonAutomationPeer buttonAutomationPeer = new ButtonAutomationPeer(Configuration);
                IInvokeProvider invokeProv = buttonAutomationPeer.GetPattern(PatternInterface.Invoke) as IInvokeProvider;
                invokeProv.Invoke();

            }
            if(dzcIDUpdate)
            {
                dzcIDUpdate = false;
            }

            // Every path that does not return early ends by reloading the frame, so the page shows
            // the newly selected zone.
            this.UserControlFrame.Refresh();
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
        }

        /// <summary>
        /// Offers to enable a Disabled zone. On confirmation the connected address moves to the
        /// button's Tag. When connected, that zone's configuration is read, ACE_Zone_OpType is set
        /// to ACE_Enabled and the configuration is written back. The side bar is not rebuilt, so
        /// the success toast asks for a power cycle before the map shows the change.
        /// </summary>
        private void EnableSelectedZone(Button selectedButton)
        {
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
            bool result = WindowDialogBox.ShowDialogBox("The selected zone is disabled. Do you want to enable the zone?", "CANCEL", "ENABLE");
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

            if (result)
            {
                systemMap.ConnectedZoneAddress = Convert.ToInt32(selectedButton.Tag);
                if (ZoneController.ControllerConnected)
                {
                    dualZoneController.ReadConfigurationsFromZone(channel, systemMap.ConnectedZoneAddress, ref dualZoneController.Module_Configuration_Object, systemMap.ConnectedDZCId);
                    dualZoneController.Module_Configuration_Object.ACE_Zone_OpType = ACE_Operation_Type_e.ACE_Enabled;
                    if (dualZoneController.WriteConfigurationsToZone(channel, systemMap.ConnectedZoneAddress, ref dualZoneController.Module_Configuration_Object, systemMap.ConnectedDZCId))
                    {
                        TOAST_NOTIFICATION.ShowSuccess("Enabled the zone successfully. Please do a power cycle to see the changes in the system map");
                    }
                    else
                    {
                        TOAST_NOTIFICATION.ShowError("Failed to enable the zone. Please try again later");
                    }
                }
            }
        }

        /// <summary>
        /// Prepares the controller models before loading. Offline, the user picks a model in
        /// OfflineWindowDialogBox. A SizeByte of 0 marks an OfflineController that is not set up
        /// yet: it gets 17 for model 1 and 50 for model 2, models 3 and 4 leave it as it is, and
        /// choice 0 closes the application. The special-logic arrays are then sized to 5 on all
        /// three models for dual-zone controllers and offline models 3 and 4, and to 4 on
        /// MyZoneController alone otherwise.
        /// </summary>
        private void SetControllerValues()
        {
            if(ZoneController.ControllerConnected == false)
            {
                isLaunchedOffline = true;
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Arrow;
                offlineControllerSelected = OfflineWindowDialogBox.ShowDialogBox();
                System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;

                if(OfflineController.G3Parameters.SizeByte == 0)
                {
                    if(offlineControllerSelected == 1)
                    {
                        OfflineController.G3Parameters.SizeByte = 17;
                    } 
                    else if (offlineControllerSelected == 2)
                    {
                        OfflineController.G3Parameters.SizeByte = 50;
                    }
                    else if(offlineControllerSelected == 0) //No controller selected from offline
                    {                        
                        Close();
                        Application.Current.Shutdown();
                        return;
                    }
                }  
            }
            
            if((ZoneController.ControllerConnected == true && controllerIsDZC == true) || (ZoneController.ControllerConnected == false && (offlineControllerSelected == 3 || offlineControllerSelected == 4)))
            {
                OfflineController.G3Parameters.ResizeG3SpecialLogicArrays(5);
                MyZoneController.G3Parameters.ResizeG3SpecialLogicArrays(5);
                EditController.G3Parameters.ResizeG3SpecialLogicArrays(5);
            }
            else
            {
                MyZoneController.G3Parameters.ResizeG3SpecialLogicArrays(4);
            }
        }

        /// <summary>
        /// Highlights the navigation button whose Name equals the argument and resets the rest.
        /// Matching is by Name, not caption: MenuItem_Click passes the clicked button's Name while
        /// it picks the page from its Content.
        /// </summary>
        public void HighlightSelectedNavigationButton(string selectedButton)
        {
            try
            {
                foreach (var child in navigationButtonsGrid.Children)
                {
                    if (child is System.Windows.Controls.Button)
                    {
                        System.Windows.Controls.Button button = (System.Windows.Controls.Button)child;
                        if (button.Name == selectedButton)
                        {
                            button.Background = new SolidColorBrush(Colors.LightGray);
                            button.FontSize = 15;
                            button.FontWeight = FontWeights.DemiBold;
                            button.FontFamily = new System.Windows.Media.FontFamily("/PritaFen;component/Resources/#Lato");
                        }
                        else
                        {
                            button.Background = new SolidColorBrush(Color.FromArgb(255, 237, 237, 237));
                            button.FontSize = 14;
                            button.FontWeight = FontWeights.Normal;
                            button.FontFamily = new System.Windows.Media.FontFamily("/PritaFen;component/Resources/#Arial Narrow");
                        }
                    }
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "HighlightSelectedNavigationButton - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Handler for the navigation tab buttons. It highlights the clicked tab, shows the
        /// identity dropdown only when connected and stops the base status monitor timer. It then
        /// loads the tab's page into the frame and records currentTabName and a default
        /// Selected_Button. The page is chosen by the button's caption, so captions must match the
        /// strings here; an unknown caption changes only the highlight.
        /// </summary>
        private void MenuItem_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                ResetBottomNavBarButtons();

                System.Windows.Controls.Button buttonObj = sender as System.Windows.Controls.Button;

                HighlightSelectedNavigationButton(buttonObj.Name);
                // Both flags are cleared on every tab change; only the File tab sets
                // isLoadDefaultsClicked again.
                isLoadDefaultsClicked = false;
                isStatusClicked = false;

                if(ZoneController.ControllerConnected)
                {
                    comboBoxMain.Visibility = Visibility.Visible;
                }
                else
                {
                    comboBoxMain.Visibility = Visibility.Hidden;
                }

                if (ZoneStatusMonitorScreen.timMonitor != null)
                {
                    //to stop status monitor timer
                    ZoneStatusMonitorScreen.timMonitor.Enabled = false;
                    ZoneStatusMonitorScreen.timMonitor.Stop();
                    ZoneStatusMonitorScreen.timMonitor.Dispose();
                }
                if (buttonObj.Content.ToString() == "Configuration")
                {
                    UserControlFrame.Source = new Uri("/PritaFen;component/Controls/Gen3ConfigControl.xaml", UriKind.RelativeOrAbsolute);
                    currentTabName = "Configuration";
                    Selected_Button = "SleepTimer";
                }
                else if (buttonObj.Content.ToString() == "File")
                {
                    // pageName is cleared so the File page opens at its default view; the
                    // Controller tab does the same below.
                    FileItemsControl.pageName = "";

                    UserControlFrame.Source = new Uri("/PritaFen;component/Controls/FileItemsControl.xaml", UriKind.RelativeOrAbsolute);
                    isLoadDefaultsClicked = true;
                    currentTabName = "File";
                    Selected_Button = "loadFromDefaults";
                }
                else if (buttonObj.Content.ToString() == "Controller")
                {
                    ControllerItemsControl.pageName = "";

                    UserControlFrame.Source = new Uri("/PritaFen;component/Controls/ControllerItemsControl.xaml", UriKind.RelativeOrAbsolute);
                    currentTabName = "Controller";
                    Selected_Button = "Clone";
                }
                else if (buttonObj.Content.ToString() == "Enhanced")
                {
                    UserControlFrame.Source = new Uri("/PritaFen;component/Controls/EnhancedItemsControl.xaml", UriKind.RelativeOrAbsolute);
                    currentTabName = "Enhanced";
                    Selected_Button = "";
                }
                else if (buttonObj.Content.ToString() == "DZC Settings")
                {
                    
                    UserControlFrame.Source = new Uri("/PritaFen;component/Controls/DZCItemsControl.xaml", UriKind.RelativeOrAbsolute);
                    currentTabName = "DZC Settings";
                    Selected_Button = "ProducedSignals";
                }
                else if(buttonObj.Content.ToString() == "BLDC Settings")
                {
                    UserControlFrame.Source = new Uri("/PritaFen;component/Controls/BLDCItemsControl.xaml", UriKind.RelativeOrAbsolute);
                    currentTabName = "BLDC Settings";
                    Selected_Button = "MotorModel";
                }
                else if (buttonObj.Content.ToString() == "SWD Parameters")
                {
                    UserControlFrame.Source = new Uri("/PritaFen;component/Controls/SWDParametersItemsControl.xaml", UriKind.RelativeOrAbsolute);
                    currentTabName = "SWD Parameters";
                    Selected_Button = "SWDParameterProtect";
                }
                else if (buttonObj.Content.ToString() == "Help")
                {
                    UserControlFrame.Source = new Uri("/PritaFen;component/Controls/HelpItemsControl.xaml", UriKind.RelativeOrAbsolute);
                    currentTabName = "Help";
                    Selected_Button = "AboutPritaFen";
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "MenuItem_Click - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Returns every Button directly inside the bottom shortcut bar to the plain background and
        /// border; other child types are left alone.
        /// </summary>
        public void ResetBottomNavBarButtons()
        {
            foreach (var child in bottomNavBarGrid.Children)
            {
                if (child is System.Windows.Controls.Button)
                {
                    ((System.Windows.Controls.Button)child).Background = new SolidColorBrush(Color.FromArgb(255, 237, 237, 237));
                    ((System.Windows.Controls.Button)child).BorderBrush = new SolidColorBrush(Color.FromArgb(255, 224, 219, 211));
                }
            }
        }

        /// <summary>
        /// Shows the connected image and CONNECTED only when ZoneController.ControllerConnected and
        /// isControllerDetected are both true, otherwise the disconnected image and NOT CONNECTED.
        /// BeginInit and EndInit bracket the UriSource assignment as BitmapImage requires. The
        /// label text is what ConnectionButton_MouseEnter compares against.
        /// </summary>
        private void AssignLabelAndImage()
        {
            try
            {
                BitmapImage btmImage = new BitmapImage();

                btmImage.BeginInit();

                if (ZoneController.ControllerConnected && isControllerDetected)
                {                
                    btmImage.UriSource = new Uri(@"/PritaFen;component/Images/Connection-Disconection/ConnectedNew.png", UriKind.Relative);

                    btmImage.EndInit();

                    ConnectionImage.Source = btmImage;

                    lblConnection.Content = "CONNECTED";
                    lblConnection.Foreground = new SolidColorBrush(Color.FromArgb(255, 45, 247, 45));
                }
                else
                {
                    btmImage.UriSource = new Uri(@"/PritaFen;component/Images/Connection-Disconection/DisconnectedNew.png", UriKind.Relative);

                    btmImage.EndInit();

                    ConnectionImage.Source = btmImage;
                    lblConnection.Content = "NOT CONNECTED";
                    lblConnection.Foreground = new SolidColorBrush(Color.FromArgb(255, 162, 9, 9));
                }

                lblConnection.VerticalAlignment = VerticalAlignment.Center;
                lblConnection.FontSize = 15;
                lblConnection.FontFamily = new System.Windows.Media.FontFamily("Arial Narrow");
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "AssignLabelAndImage - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
        }

        //Insert the whois response onto the combobox

        private void RefillFormWhoIs()
        {
            try
            {
                // Fills the six base-controller rows from MyZoneController: firmware, model,
                // hardware revision and manufacture date from Whois. Clone Protection shows
                // Disabled when CloneProtection is 0 and Enabled for any other value, and the type
                // shows Enhanced or Standard from Whois.IsEnhanced. It writes labels directly, so
                // it must run on the UI thread, which is why LoadPritaFen calls it through the
                // dispatcher.
                WhoIs whoIs = MyZoneController.Whois;

                comboBoxItem1Lbl.Content = whoIs.FirmwareRevision.ToString();
                comboBoxItem2Lbl.Content = whoIs.ModelNumber.ToString();
                comboBoxItem3Lbl.Content = whoIs.HardwareRevision.ToString();
                comboBoxItem4Lbl.Content = whoIs.DOM.ToString();

                if (MyZoneController.Configuration.CloneProtection == 0)
                {
                    comboBoxItem5Lbl.Content = "Disabled";
                }
                else
                {
                    comboBoxItem5Lbl.Content = "Enabled";
                }

                if (whoIs.IsEnhanced)
                {
                    comboBoxItem6Lbl.Content = "Enhanced";
                }
                else
                {
                    comboBoxItem6Lbl.Content = "Standard";
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "RefillFormWhoIs - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Copies the dual-zone identity strings into the nine value labels, in the index order
        /// that matches the captions set in ComboBoxMain_Loaded. Example: item 8 is the
        /// description, item 2 the model number and item 0 the PCB assembly. whoIsData needs at
        /// least nine items; each caller checks it for null first.
        /// </summary>
        public void RefillDzcWhoIs()
        {
            string[] buffer = dualZoneController.whoIsData;

            // One exact padded description string is shown under a different text; any other
            // description is shown as received.
            if(buffer[8] == "EZLogic 4.0 BLDC ExtPwr   ")
            {
                comboBoxItem1Lbl.Content = "EZLogic 4.0 B-DZC ExtPwr   ";
            }
            else
            {
                comboBoxItem1Lbl.Content = buffer[8];
            }
            
            comboBoxItem2Lbl.Content = buffer[2];
            comboBoxItem3Lbl.Content = buffer[7];
            comboBoxItem4Lbl.Content = buffer[3];
            comboBoxItem5Lbl.Content = buffer[4];
            comboBoxItem6Lbl.Content = buffer[5];
            comboBoxItem7Lbl.Content = buffer[6];
            comboBoxItem8Lbl.Content = buffer[0];
            comboBoxItem9Lbl.Content = buffer[1];
        }

        /// <summary>
        /// Starts the installed-version check on its own BackgroundWorker, so the web request and
        /// the installed-product query run off the UI thread.
        /// </summary>
        private void CheckForExistingSWDInstallation()
        {
            BackgroundWorker updateSWDWorker = new BackgroundWorker();
            updateSWDWorker.DoWork += SWDVersionCheck;
            updateSWDWorker.RunWorkerAsync();                      
        }

        /// <summary>
        /// Runs on a worker thread. When a network is available, it fetches a reply holding a
        /// version number and a download URL separated by a space. It then looks through installed
        /// products reported by WMI for one with a specific name. If that product is older, or not
        /// installed at all, the installer is downloaded into the Personal folder under the URL's
        /// last path segment, and DownloadCompleted offers to run it. A failure at any step is only
        /// logged.
        /// </summary>
        private void SWDVersionCheck(object sender, DoWorkEventArgs e)
        {
            WebClient webClient;
            string latestVersion = string.Empty;
            try
            {
                if (NetworkInterface.GetIsNetworkAvailable() == true)
                {
                    webClient = new WebClient();

                    webClient.DownloadFileCompleted += new AsyncCompletedEventHandler(DownloadCompleted);
                    var json = webClient.DownloadString("https://api.updates.example/api/getNewestVersion");
                    // The reply is split on spaces: token 0 is a whole-number version and token 1
                    // the URL. A reply with fewer than two tokens throws, and the catch below logs
                    // it.
                    stableVersionNumber = json.Split(' ')[0];
                    stableVersionURL = json.Split(' ')[1];
                    
                    // Win32_Product lists Windows Installer products through WMI. The loop stops
                    // at the first product with the matching name.
                    ManagementObjectSearcher searcher = new ManagementObjectSearcher(
                    new SelectQuery("Win32_Product"));

                    foreach (ManagementObject soft in searcher.Get())
                    {
                        if (soft["Name"] != null)
                        {
                            if (soft["Name"].ToString() == "SWD-Assist")
                            {
                                isFound = true;
                                latestVersion = soft["Version"].ToString();

                                string downloadLocation = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\" + stableVersionURL.Substring(stableVersionURL.LastIndexOf("/") + 1);

                                int newValue = Convert.ToInt32(stableVersionNumber);
                                // The installed version is compared as an integer made from its
                                // first four characters with dots removed. Example: installed
                                // version 2.10.5 gives 2.10, then 210, and a reply version of 211
                                // is higher, so the download starts. A version shorter than four
                                // characters makes Substring throw, which is logged.
                                int oldValue = Convert.ToInt32(latestVersion.Substring(0, 4).Replace(".", ""));
                                if (oldValue < newValue)
                                {
                                    // DownloadFileAsync is started on the UI thread through the
                                    // dispatcher, so WebClient raises DownloadFileCompleted there
                                    // and DownloadCompleted can show its dialog.
                                    Application.Current.Dispatcher.Invoke(delegate
                                    {
                                        webClient.DownloadFileAsync(new Uri(stableVersionURL), Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\" + stableVersionURL.Substring(stableVersionURL.LastIndexOf("/") + 1));
                                    });
                                }

                                break;
                            }
                        }

                    }

                    // Not installed at all: the same download starts, and DownloadCompleted words
                    // its prompt as not found.
                    if (isFound == false)
                    {
                        Application.Current.Dispatcher.Invoke(delegate
                        {
                            webClient.DownloadFileAsync(new Uri(stableVersionURL), Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\" + stableVersionURL.Substring(stableVersionURL.LastIndexOf("/") + 1));
                        });

                    }
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "SWDVersionCheck - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Asks whether to install the downloaded file. On yes, it starts the file from the
        /// Personal folder with a hidden window and a fixed argument string. The path is rebuilt
        /// from stableVersionURL the same way as the download target, so the two must stay in step.
        /// </summary>
        private void DownloadCompleted(object sender, AsyncCompletedEventArgs e)
        {
            try
            {
                string updateType = "update available";
                if (isFound == false)
                {
                    updateType = "not found";
                }
                bool result = WindowDialogBox.ShowDialogBox("SWD-Assist " + updateType + ". Do you want to install?", "Cancel", "Install");                
                if (result)
                {
                    var startInfo = new ProcessStartInfo();
                    startInfo.WindowStyle = ProcessWindowStyle.Hidden;
                    startInfo.FileName = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\" + stableVersionURL.Substring(stableVersionURL.LastIndexOf("/") + 1);
                    startInfo.Arguments = "/S /v/qn";
                    var process = new Process { StartInfo = startInfo };
                    process.Start();
                }
            }
            catch (Exception x)
            {
                logFile.AddToXMLIfException(modelNum, "DownloadCompleted - MainWindow", " ", x.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Copies one object to each zone below the connected zone id, from connectedZoneId - 1
        /// down to 1, on a BackgroundWorker while a modal progress dialog blocks the caller. An
        /// EZPlus_Parameter_Object is written through dualZoneController, a BLDC profile object
        /// through bldcController, and any other type writes nothing. Each zone's configuration is
        /// read first into Temp_Module_Configuration_Object. Zones with a non-zero
        /// Clone_Copy_Protect are skipped with a progress note, and zones with address 255 or a
        /// failed read are passed over without one.
        /// </summary>
        public void EZCloneUp(int connectedZoneId, object cloneObj)
        {
            WindowDialogBox dialogBox = new WindowDialogBox("Preparing to Clone Up", "CANCEL");
                        
            BackgroundWorker cloneUpWorker = new BackgroundWorker()
            {
                WorkerReportsProgress = true,
                WorkerSupportsCancellation = true
            };

            cloneUpWorker.DoWork += (sender, e) =>
            {
                int totalMachines;
                int temp = 0;

                BackgroundWorker worker = (BackgroundWorker)sender;
                // Example: with connected zone 5, totalMachines is 4 and the loop visits zones 4,
                // 3, 2 and 1, reporting 25, 50, 75 and 100 percent. With zone 1 the count is 0,
                // the loop does not run, and completion is reported as a success.
                totalMachines = connectedZoneId - 1;

                if(cloneObj is EZPlus_Parameter_Object)
                {
                    EZPlus_Parameter_Object tempObj = (EZPlus_Parameter_Object)cloneObj;

                    for (int i = 1; i <= totalMachines; i++)
                    {
                        if (worker.CancellationPending == true)
                        {
                            e.Cancel = true;
                            return;
                        }

                        temp = connectedZoneId - i;
                        // Zone ids become bus addresses through DZCSystemMap.GetZoneAddress, and
                        // 255 is treated as no address.
                        byte zoneAdd = DZCSystemMap.GetZoneAddress(temp);

                        if (zoneAdd != 255)
                        {
                            if (dualZoneController.ReadConfigurationsFromZone(channel, zoneAdd, ref dualZoneController.Temp_Module_Configuration_Object, systemMap.ConnectedDZCId))
                            {
                                int progress = ((i * 100) / totalMachines);

                                if ((byte)dualZoneController.Temp_Module_Configuration_Object.Clone_Copy_Protect == 0)
                                {
                                    worker.ReportProgress(progress, "Cloning Zone " + temp);

                                    // A failed write sets e.Cancel, but the loop carries on with
                                    // the remaining zones. With e.Cancel set, RunWorkerCompleted
                                    // sees Cancelled and reports the run as canceled.
                                    if (!dualZoneController.WriteParametersToZone(channel, zoneAdd, ref tempObj, systemMap.ConnectedDZCId))
                                    {
                                        worker.ReportProgress(progress, "Cloning Failed at Zone " + temp);
                                        e.Cancel = true;
                                    }
                                }
                                else
                                {
                                    worker.ReportProgress(progress, "Zone " + temp + " Skipped (Clone Protection Enabled)");
                                }
                            }
                        }
                    }
                } else if (cloneObj is Classes.BLDCModels.EZPlus_BLDC_Profile_Object)
                {
                    Classes.BLDCModels.EZPlus_BLDC_Profile_Object tempObj = (Classes.BLDCModels.EZPlus_BLDC_Profile_Object)cloneObj;

                    for (int i = 1; i <= totalMachines; i++)
                    {
                        if (worker.CancellationPending == true)
                        {
                            e.Cancel = true;
                            return;
                        }

                        temp = connectedZoneId - i;
                        byte zoneAdd = DZCSystemMap.GetZoneAddress(temp);

                        if (zoneAdd != 255)
                        {
                            if (dualZoneController.ReadConfigurationsFromZone(channel, zoneAdd, ref dualZoneController.Temp_Module_Configuration_Object, systemMap.ConnectedDZCId))
                            {
                                int progress = ((i * 100) / totalMachines);

                                if ((byte)dualZoneController.Temp_Module_Configuration_Object.Clone_Copy_Protect == 0)
                                {
                                    worker.ReportProgress(progress, "Cloning Zone " + temp);
                                    
                                    if (!bldcController.WriteParametersToZone(channel, zoneAdd, ref tempObj, systemMap.ConnectedDZCId))
                                    {
                                        worker.ReportProgress(progress, "Cloning Failed at Zone " + temp);
                                        e.Cancel = true;
                                    }
                                }
                                else
                                {
                                    worker.ReportProgress(progress, "Zone " + temp + " Skipped (Clone Protection Enabled)");
                                }
                            }
                        }
                    }
                }
                
            };

            // ProgressChanged and RunWorkerCompleted are raised on the thread that called
            // RunWorkerAsync, here the UI thread, so they update the dialog directly.
            cloneUpWorker.ProgressChanged += (sender, e) =>
            {
                dialogBox.DialogText = (string)e.UserState;
                dialogBox.progressBar.Value = e.ProgressPercentage;
            };

            // Closing the dialog here also ends the ShowDialog call below.
            cloneUpWorker.RunWorkerCompleted += (sender, e) =>
            {
                dialogBox.Close();
                if (!e.Cancelled)
                    TOAST_NOTIFICATION.ShowSuccess("Cloning Up Successful");
                else
                    TOAST_NOTIFICATION.ShowWarning("Cloning Up was canceled");
            };

            cloneUpWorker.RunWorkerAsync();

            // ShowDialog blocks this method, and with it the clone click handler, until the dialog
            // closes. A true dialog result requests cancellation, which the loop checks at the
            // start of each zone.
            var dialogResult = dialogBox.ShowDialog();
            if (dialogResult == true)
            {
                cloneUpWorker.CancelAsync();
            }
        }

        /// <summary>
        /// Counterpart of EZCloneUp for zones above the connected one: from connectedZoneId + 1 up
        /// to twice the number of entries in completeSysMap. It uses the same protection check,
        /// write selection and progress dialog.
        /// </summary>
        public void EZCloneDown(int connectedZoneId, object cloneObj)
        {
            WindowDialogBox dialogBox = new WindowDialogBox("Preparing to Clone Down", "CANCEL");

            BackgroundWorker cloneDownWorker = new BackgroundWorker()
            {
                WorkerReportsProgress = true,
                WorkerSupportsCancellation = true
            };

            cloneDownWorker.DoWork += (sender, e) =>
            {
                BackgroundWorker worker = (BackgroundWorker)sender;

                // Example: 3 entries in completeSysMap mean zones up to 6, so from connected zone
                // 2 totalMachines is 4 and zones 3 to 6 are visited at 25, 50, 75 and 100 percent.
                // From the last zone or beyond, the count is 0 or negative and nothing is written.
                int totalMachines = (completeSysMap.Count * 2) - connectedZoneId;

                if (cloneObj is EZPlus_Parameter_Object)
                {
                    EZPlus_Parameter_Object tempObj = (EZPlus_Parameter_Object)cloneObj;

                    for (int i = 1; i <= totalMachines; i++)
                    {
                        if (worker.CancellationPending == true)
                        {
                            e.Cancel = true;
                            return;
                        }

                        int temp = connectedZoneId + i;
                        byte zoneAdd = DZCSystemMap.GetZoneAddress(temp);

                        if (zoneAdd != 255)
                        {
                            if (dualZoneController.ReadConfigurationsFromZone(channel, zoneAdd, ref dualZoneController.Temp_Module_Configuration_Object, systemMap.ConnectedDZCId))
                            {
                                int progress = ((i * 100) / totalMachines);

                                if ((byte)dualZoneController.Temp_Module_Configuration_Object.Clone_Copy_Protect == 0)
                                {
                                    worker.ReportProgress(progress, "Cloning Zone " + temp);

                                    if (!dualZoneController.WriteParametersToZone(channel, zoneAdd, ref tempObj, systemMap.ConnectedDZCId))
                                    {
                                        worker.ReportProgress(progress, "Cloning Failed at Zone " + temp);
                                        e.Cancel = true;
                                    }
                                }
                                else
                                {
                                    worker.ReportProgress(progress, "Zone " + temp + " Skipped (Clone Protection Enabled)");
                                }
                            }
                        }
                    }
                } else if (cloneObj is Classes.BLDCModels.EZPlus_BLDC_Profile_Object)
                {
                    Classes.BLDCModels.EZPlus_BLDC_Profile_Object tempObj = (Classes.BLDCModels.EZPlus_BLDC_Profile_Object) cloneObj;

                    for (int i = 1; i <= totalMachines; i++)
                    {
                        if (worker.CancellationPending == true)
                        {
                            e.Cancel = true;
                            return;
                        }

                        int temp = connectedZoneId + i;
                        byte zoneAdd = DZCSystemMap.GetZoneAddress(temp);

                        if (zoneAdd != 255)
                        {
                            if (dualZoneController.ReadConfigurationsFromZone(channel, zoneAdd, ref dualZoneController.Temp_Module_Configuration_Object, systemMap.ConnectedDZCId))
                            {
                                int progress = ((i * 100) / totalMachines);

                                if ((byte)dualZoneController.Temp_Module_Configuration_Object.Clone_Copy_Protect == 0)
                                {
                                    worker.ReportProgress(progress, "Cloning Zone " + temp);
                                    
                                    if (!bldcController.WriteParametersToZone(channel, zoneAdd, ref tempObj, systemMap.ConnectedDZCId))
                                    {
                                        worker.ReportProgress(progress, "Cloning Failed at Zone " + temp);
                                        e.Cancel = true;
                                    }
                                }
                                else
                                {
                                    worker.ReportProgress(progress, "Zone " + temp + " Skipped (Clone Protection Enabled)");
                                }
                            }
                        }
                    }
                }

            };

            cloneDownWorker.ProgressChanged += (sender, e) =>
            {
                dialogBox.DialogText = (string)e.UserState;
                dialogBox.progressBar.Value = e.ProgressPercentage;
            };

            cloneDownWorker.RunWorkerCompleted += (sender, e) =>
            {
                dialogBox.Close();

                if (!e.Cancelled)
                    TOAST_NOTIFICATION.ShowSuccess("Cloning Down Successful");
                else
                    TOAST_NOTIFICATION.ShowWarning("Cloning Down was canceled");
            };

            cloneDownWorker.RunWorkerAsync();

            var dialogResult = dialogBox.ShowDialog();
            if (dialogResult == true)
            {
                cloneDownWorker.CancelAsync();
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// The null-conditional invoke does nothing when no handler is subscribed.
        /// </summary>
        protected virtual void OnPropertyChanged(string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        /// <summary>
        /// Progress text for the startup and refresh reads. The setter raises PropertyChanged on
        /// every assignment, even for an unchanged value, and is called from the worker thread in
        /// LoadPritaFen as well as from the UI thread.
        /// </summary>
        public string ProgressLabel
        {
            get { return _progressLabel; }
            set
            {
                _progressLabel = value;
                OnPropertyChanged("ProgressLabel");
            }
        }
        private string _progressLabel;
    }
}
