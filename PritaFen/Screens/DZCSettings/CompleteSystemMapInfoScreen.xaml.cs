/*
 * Shows the dual-zone controller entries held in the shared MainWindow.completeSysMap list as a
 * table, lets the user fill in their SWD addresses from the connected controller, and exports the
 * list to CSV. The constructor builds the grid only when systemMap reports at least one DZC
 * device, and shows a warning otherwise. Each entry becomes a two-row block: its shared values
 * span both rows, with one row for zone A and one for zone B. The query button starts a
 * BackgroundWorker that writes each device's node number back into completeSysMap while a modal
 * dialog shows progress and offers cancel. Each step logs exceptions to the XML log instead of
 * rethrowing them.
 */
using PritaFen.Classes;
using PritaFen.Windows;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using CsvHelper;
using CsvHelper.Configuration;
using System.Globalization;
using Microsoft.Win32;

namespace PritaFen.Screens.DZCSettings
{
    /// <summary>
    /// Interaction logic for CompleteSystemMapInfoScreen.xaml
    /// </summary>
    public partial class CompleteSystemMapInfoScreen : Page
    {
        /// <summary>
        /// Static, so every instance of this page shares one worker. Worker_DoWork reads
        /// CancellationPending from this field, not from its sender, and passes this field by
        /// reference to QuerySWDNode.
        /// </summary>
        static BackgroundWorker worker;
        /// <summary>
        /// Modal progress dialog created for each query. Worker_ProgressChanged updates its text
        /// and bar, and Worker_RunWorkerCompleted closes it.
        /// </summary>
        public WindowDialogBox dialogBox;
        /// <summary>
        /// Set by Worker_DoWork in its finally block, so that after a cancel the click handler can
        /// block until the device loop has really stopped.
        /// </summary>
        public AutoResetEvent resetEvent;

        /// <summary>
        /// The application's main window cast with "as", so it is null if that window is not a
        /// MainWindow. It is used only to refresh the frame after a query.
        /// </summary>
        MainWindow mainWindow = System.Windows.Application.Current.MainWindow as MainWindow;

        /// <summary>
        /// Constructor
        /// </summary>
        public CompleteSystemMapInfoScreen()
        {
            // Any failure while building the page is logged and not rethrown, so the page still
            // opens with whatever was built before the error.
            try
            {
                InitializeComponent();
                // The gate uses the device count in systemMap, but the rows come from
                // completeSysMap. These are two separate values, and only the count decides
                // whether the table or the warning is shown.
                if (MainWindow.systemMap.CountOfDZCDevices > 0)
                {
                    CreateSysMapGrid();
                }
                else
                {
                    // With no DZC devices the grid is left empty and the warning icon and text
                    // become visible instead.
                    warning.Visibility = Visibility.Visible;
                    warningText.Visibility = Visibility.Visible;
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SWDCompleteSystemMapInfoScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Runs on success and on failure, so the cursor is an arrow once the page exists.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Method to create the complete system map grid
        /// </summary>
        private void CreateSysMapGrid()
        {
            // Grid row index. Each entry uses two rows, zone A at number and zone B at number + 1,
            // so entry k occupies rows 2k and 2k+1. For example, the third entry (k = 2) fills
            // rows 4 and 5.
            int number = 0;
            try
            {

                // Rows are appended to CompleteMapInfo inside this loop, one per zone, so the
                // table grows by two rows for each entry in completeSysMap.
                foreach (CompleteSystemMapInfo info in MainWindow.completeSysMap)
                {
                    //Create cell for DZC Number
                    Label lbl = new Label();
                    lbl.Content = info.DZCNumber;
                    lbl.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl.VerticalAlignment = VerticalAlignment.Center;

                    // The shared cells have a gray fill and a black line only on their bottom edge
                    // (Thickness 0,0,0,1). That line marks the end of the entry's two-row block.
                    Border border1 = new Border();
                    border1.Background = new SolidColorBrush(Colors.Gainsboro);
                    border1.BorderBrush = new SolidColorBrush(Colors.Black);
                    border1.BorderThickness = new Thickness(0, 0, 0, 1);
                    border1.Child = lbl;
                    Grid.SetColumn(border1, 1);
                    Grid.SetRow(border1, number);
                    // Spans both zone rows. The zone rows themselves are added later in the same
                    // iteration, which is fine because the Grid resolves row spans at layout time.
                    Grid.SetRowSpan(border1, 2);
                    CompleteMapInfo.Children.Add(border1);

                    //Create cell for SWD Address
                    Label lbl1 = new Label();
                    // A node value of 0 is displayed as "-" rather than as the number 0. Any other
                    // value is shown as is.
                    if (info.SWDNode != 0)
                    {
                        lbl1.Content = info.SWDNode;
                    }
                    else
                    {
                        lbl1.Content = "-";
                    }
                    lbl1.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl1.VerticalAlignment = VerticalAlignment.Center;

                    Border border2 = new Border();
                    border2.Background = new SolidColorBrush(Colors.Gainsboro);
                    border2.BorderBrush = new SolidColorBrush(Colors.Black);
                    border2.BorderThickness = new Thickness(0, 0, 0, 1);
                    border2.Child = lbl1;
                    // The SWD address sits in column 0 and the DZC number in column 1, the same
                    // order as the first two CSV header fields.
                    Grid.SetColumn(border2, 0);
                    Grid.SetRow(border2, number);
                    Grid.SetRowSpan(border2, 2);
                    CompleteMapInfo.Children.Add(border2);

                    //Create cell for CFG value
                    Label lbl2 = new Label();
                    lbl2.Content = info.CFG;
                    lbl2.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl2.VerticalAlignment = VerticalAlignment.Center;

                    Border border3 = new Border();
                    border3.Background = new SolidColorBrush(Colors.Gainsboro);
                    border3.BorderBrush = new SolidColorBrush(Colors.Black);
                    border3.BorderThickness = new Thickness(0, 0, 0, 1);
                    border3.Child = lbl2;
                    // CFG goes in column 11 and the B1100 flag in column 12, after the nine
                    // per-zone columns 2 to 10.
                    Grid.SetColumn(border3, 11);
                    Grid.SetRow(border3, number);
                    Grid.SetRowSpan(border3, 2);
                    CompleteMapInfo.Children.Add(border3);

                    //Create cell for ≥B1100 value
                    Label lbl3 = new Label();
                    // Zero shows "N" and every other value shows "Y".
                    if (info.B1100 == 0)
                    {
                        lbl3.Content = "N";
                    }
                    else
                    {
                        lbl3.Content = "Y";
                    }
                    lbl3.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl3.VerticalAlignment = VerticalAlignment.Center;

                    Border border4 = new Border();
                    border4.Background = new SolidColorBrush(Colors.Gainsboro);
                    border4.BorderBrush = new SolidColorBrush(Colors.Black);
                    border4.BorderThickness = new Thickness(0, 0, 0, 1);
                    border4.Child = lbl3;
                    Grid.SetColumn(border4, 12);
                    Grid.SetRow(border4, number);
                    Grid.SetRowSpan(border4, 2);
                    CompleteMapInfo.Children.Add(border4);

                    //add A info
                    CompleteSystemMapACEInfo cmAceInfo = new CompleteSystemMapACEInfo();
                    // The zone A details come from info.DZCZoneAInfo. If that is null, the next
                    // property read throws, and the catch ends the whole build, leaving the rows
                    // already added in place.
                    cmAceInfo = info.DZCZoneAInfo;

                    // A fixed 30-pixel row for zone A, appended before its cells are placed at row
                    // index number.
                    RowDefinition dZCRowZoneA = new RowDefinition();
                    dZCRowZoneA.Height = new GridLength(30, GridUnitType.Pixel);
                    CompleteMapInfo.RowDefinitions.Add(dZCRowZoneA);

                    //Create cell for ACE number
                    Label lbl4 = new Label();
                    lbl4.Content = cmAceInfo.ACENumber;
                    lbl4.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl4.VerticalAlignment = VerticalAlignment.Center;

                    // Zone A cells have the gray fill and no bottom line. Zone B cells have no
                    // fill and carry the bottom line, so each block reads as a shaded upper row
                    // over a ruled lower row.
                    Border border5 = new Border();
                    border5.Background = new SolidColorBrush(Colors.Gainsboro);
                    border5.Child = lbl4;
                    border5.Height = 30;
                    Grid.SetColumn(border5, 2);
                    Grid.SetRow(border5, number);
                    CompleteMapInfo.Children.Add(border5);

                    //Create cell for ENB
                    Label lbl5 = new Label();
                    lbl5.Content = cmAceInfo.ENB;
                    lbl5.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl5.VerticalAlignment = VerticalAlignment.Center;

                    Border border6 = new Border();
                    border6.Background = new SolidColorBrush(Colors.Gainsboro);
                    border6.Child = lbl5;
                    border6.Height = 30;
                    Grid.SetColumn(border6, 3);
                    Grid.SetRow(border6, number);
                    CompleteMapInfo.Children.Add(border6);

                    //Create cell for CTL
                    Label lbl6 = new Label();
                    // CTL 0 shows "ZPA" and 1 shows "PLC". Every other value, for example 5, shows
                    // "OVR".
                    if (cmAceInfo.CTL == 0)
                    {
                        lbl6.Content = "ZPA";
                    }
                    else if (cmAceInfo.CTL == 1)
                    {
                        lbl6.Content = "PLC";
                    }
                    else
                    {
                        lbl6.Content = "OVR";
                    }
                    lbl6.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl6.VerticalAlignment = VerticalAlignment.Center;

                    Border border7 = new Border();
                    border7.Background = new SolidColorBrush(Colors.Gainsboro);
                    border7.Child = lbl6;
                    border7.Height = 30;
                    Grid.SetColumn(border7, 4);
                    Grid.SetRow(border7, number);
                    CompleteMapInfo.Children.Add(border7);

                    //Create cell for ACT
                    Label lbl7 = new Label();
                    // ACT values 0, 1 and 2 map to fixed labels. Any other value is shown as its
                    // raw number, so an ACT of 7 displays "7".
                    if (cmAceInfo.ACT == 0)
                    {
                        lbl7.Content = "ABEZ";
                    }
                    else if (cmAceInfo.ACT == 1)
                    {
                        lbl7.Content = "E24EZ";
                    }
                    else if (cmAceInfo.ACT == 2)
                    {
                        lbl7.Content = "CREZD";
                    }
                    else
                    {
                        lbl7.Content = cmAceInfo.ACT;
                    }
                    lbl7.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl7.VerticalAlignment = VerticalAlignment.Center;

                    Border border8 = new Border();
                    border8.Background = new SolidColorBrush(Colors.Gainsboro);
                    border8.Child = lbl7;
                    border8.Height = 30;
                    Grid.SetColumn(border8, 5);
                    Grid.SetRow(border8, number);
                    CompleteMapInfo.Children.Add(border8);

                    //Create cell for LOC
                    Label lbl8 = new Label();
                    // LOC 0 shows "S" and 1 shows "I". Anything else shows "D".
                    if (cmAceInfo.LOC == 0)
                    {
                        lbl8.Content = "S";
                    }
                    else if (cmAceInfo.LOC == 1)
                    {
                        lbl8.Content = "I";
                    }
                    else
                    {
                        lbl8.Content = "D";
                    }
                    lbl8.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl8.VerticalAlignment = VerticalAlignment.Center;

                    Border border9 = new Border();
                    border9.Background = new SolidColorBrush(Colors.Gainsboro);
                    border9.Child = lbl8;
                    border9.Height = 30;
                    Grid.SetColumn(border9, 6);
                    Grid.SetRow(border9, number);
                    CompleteMapInfo.Children.Add(border9);

                    //Create cell for FLO
                    Label lbl9 = new Label();
                    // FLO 0 shows "N" and every other value shows "I".
                    if (cmAceInfo.FLO == 0)
                    {
                        lbl9.Content = "N";
                    }
                    else
                    {
                        lbl9.Content = "I";
                    }
                    lbl9.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl9.VerticalAlignment = VerticalAlignment.Center;

                    Border border10 = new Border();
                    border10.Background = new SolidColorBrush(Colors.Gainsboro);
                    border10.Child = lbl9;
                    border10.Height = 30;
                    Grid.SetColumn(border10, 7);
                    Grid.SetRow(border10, number);
                    CompleteMapInfo.Children.Add(border10);

                    //Create cell for SWP
                    Label lbl10 = new Label();
                    // SWP 0 shows "N" and every other value shows "Y".
                    if (cmAceInfo.SWP == 0)
                    {
                        lbl10.Content = "N";
                    }
                    else
                    {
                        lbl10.Content = "Y";
                    }
                    lbl10.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl10.VerticalAlignment = VerticalAlignment.Center;

                    Border border11 = new Border();
                    border11.Background = new SolidColorBrush(Colors.Gainsboro);
                    border11.Child = lbl10;
                    border11.Height = 30;
                    Grid.SetColumn(border11, 8);
                    Grid.SetRow(border11, number);
                    CompleteMapInfo.Children.Add(border11);

                    //Create cell for Pressure SetPoints 1
                    Label lbl11 = new Label();
                    // Both pressure setpoints are shown unconverted.
                    lbl11.Content = cmAceInfo.PSS1;
                    lbl11.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl11.VerticalAlignment = VerticalAlignment.Center;

                    Border border12 = new Border();
                    border12.Background = new SolidColorBrush(Colors.Gainsboro);
                    border12.Child = lbl11;
                    border12.Height = 30;
                    Grid.SetColumn(border12, 9);
                    Grid.SetRow(border12, number);
                    CompleteMapInfo.Children.Add(border12);

                    //Create cell for Pressure SetPoints 2
                    Label lbl12 = new Label();
                    lbl12.Content = cmAceInfo.PSS2;
                    lbl12.HorizontalAlignment = HorizontalAlignment.Center;
                    lbl12.VerticalAlignment = VerticalAlignment.Center;

                    Border border13 = new Border();
                    border13.Background = new SolidColorBrush(Colors.Gainsboro);
                    border13.Child = lbl12;
                    border13.Height = 30;
                    Grid.SetColumn(border13, 10);
                    Grid.SetRow(border13, number);
                    CompleteMapInfo.Children.Add(border13);

                    // Moves to the zone B row of the same entry. The shared cells above already
                    // span it through RowSpan 2.
                    number++;

                    //add B info
                    CompleteSystemMapACEInfo cmAceInfoB = new CompleteSystemMapACEInfo();
                    // The same as zone A but from DZCZoneBInfo. A null here also aborts the build
                    // through the catch.
                    cmAceInfoB = info.DZCZoneBInfo;

                    RowDefinition dZCRowZoneB = new RowDefinition();
                    dZCRowZoneB.Height = new GridLength(30, GridUnitType.Pixel);
                    CompleteMapInfo.RowDefinitions.Add(dZCRowZoneB);

                    //Create cell for ACE number
                    Label lblB1 = new Label();
                    lblB1.Content = cmAceInfoB.ACENumber;
                    lblB1.HorizontalAlignment = HorizontalAlignment.Center;
                    lblB1.VerticalAlignment = VerticalAlignment.Center;

                    // The bottom line on every zone B cell lines up with the bottom line of the
                    // spanning shared cells, closing the block.
                    Border borderB1 = new Border();
                    borderB1.BorderBrush = new SolidColorBrush(Colors.Black);
                    borderB1.BorderThickness = new Thickness(0, 0, 0, 1);
                    borderB1.Child = lblB1;
                    borderB1.Height = 30;
                    Grid.SetColumn(borderB1, 2);
                    Grid.SetRow(borderB1, number);
                    CompleteMapInfo.Children.Add(borderB1);

                    //Create cell for ENB
                    Label lblB2 = new Label();
                    lblB2.Content = cmAceInfoB.ENB;
                    lblB2.HorizontalAlignment = HorizontalAlignment.Center;
                    lblB2.VerticalAlignment = VerticalAlignment.Center;

                    Border borderB2 = new Border();
                    borderB2.BorderBrush = new SolidColorBrush(Colors.Black);
                    borderB2.BorderThickness = new Thickness(0, 0, 0, 1);
                    borderB2.Child = lblB2;
                    borderB2.Height = 30;
                    Grid.SetColumn(borderB2, 3);
                    Grid.SetRow(borderB2, number);
                    CompleteMapInfo.Children.Add(borderB2);

                    //Create cell for CTL
                    Label lblB3 = new Label();
                    // Uses the same CTL label mapping as zone A. Any change to one mapping has to
                    // be repeated in the other.
                    if (cmAceInfoB.CTL == 0)
                    {
                        lblB3.Content = "ZPA";
                    }
                    else if (cmAceInfoB.CTL == 1)
                    {
                        lblB3.Content = "PLC";
                    }
                    else
                    {
                        lblB3.Content = "OVR";
                    }
                    lblB3.HorizontalAlignment = HorizontalAlignment.Center;
                    lblB3.VerticalAlignment = VerticalAlignment.Center;

                    Border borderB3 = new Border();
                    borderB3.BorderBrush = new SolidColorBrush(Colors.Black);
                    borderB3.BorderThickness = new Thickness(0, 0, 0, 1);
                    borderB3.Child = lblB3;
                    borderB3.Height = 30;
                    Grid.SetColumn(borderB3, 4);
                    Grid.SetRow(borderB3, number);
                    CompleteMapInfo.Children.Add(borderB3);

                    //Create cell for ACT
                    Label lblB4 = new Label();
                    // Uses the same ACT mapping as zone A, with values above 2 shown raw.
                    if (cmAceInfoB.ACT == 0)
                    {
                        lblB4.Content = "ABEZ";
                    }
                    else if (cmAceInfoB.ACT == 1)
                    {
                        lblB4.Content = "E24EZ";
                    }
                    else if (cmAceInfoB.ACT == 2)
                    {
                        lblB4.Content = "CREZD";
                    }
                    else
                    {
                        lblB4.Content = cmAceInfoB.ACT;
                    }
                    lblB4.HorizontalAlignment = HorizontalAlignment.Center;
                    lblB4.VerticalAlignment = VerticalAlignment.Center;

                    Border borderB4 = new Border();
                    borderB4.BorderBrush = new SolidColorBrush(Colors.Black);
                    borderB4.BorderThickness = new Thickness(0, 0, 0, 1);
                    borderB4.Child = lblB4;
                    borderB4.Height = 30;
                    Grid.SetColumn(borderB4, 5);
                    Grid.SetRow(borderB4, number);
                    CompleteMapInfo.Children.Add(borderB4);

                    //Create cell for LOC
                    Label lblB5 = new Label();
                    // Uses the same LOC mapping as zone A.
                    if (cmAceInfoB.LOC == 0)
                    {
                        lblB5.Content = "S";
                    }
                    else if (cmAceInfoB.LOC == 1)
                    {
                        lblB5.Content = "I";
                    }
                    else
                    {
                        lblB5.Content = "D";
                    }
                    lblB5.HorizontalAlignment = HorizontalAlignment.Center;
                    lblB5.VerticalAlignment = VerticalAlignment.Center;

                    Border borderB5 = new Border();
                    borderB5.BorderBrush = new SolidColorBrush(Colors.Black);
                    borderB5.BorderThickness = new Thickness(0, 0, 0, 1);
                    borderB5.Child = lblB5;
                    borderB5.Height = 30;
                    Grid.SetColumn(borderB5, 6);
                    Grid.SetRow(borderB5, number);
                    CompleteMapInfo.Children.Add(borderB5);

                    //Create cell for FLO
                    Label lblB6 = new Label();
                    // Uses the same FLO mapping as zone A.
                    if (cmAceInfoB.FLO == 0)
                    {
                        lblB6.Content = "N";
                    }
                    else
                    {
                        lblB6.Content = "I";
                    }
                    lblB6.HorizontalAlignment = HorizontalAlignment.Center;
                    lblB6.VerticalAlignment = VerticalAlignment.Center;

                    Border borderB6 = new Border();
                    borderB6.BorderBrush = new SolidColorBrush(Colors.Black);
                    borderB6.BorderThickness = new Thickness(0, 0, 0, 1);
                    borderB6.Child = lblB6;
                    borderB6.Height = 30;
                    Grid.SetColumn(borderB6, 7);
                    Grid.SetRow(borderB6, number);
                    CompleteMapInfo.Children.Add(borderB6);

                    //Create cell for SWP
                    Label lblB7 = new Label();
                    // Uses the same SWP mapping as zone A.
                    if (cmAceInfoB.SWP == 0)
                    {
                        lblB7.Content = "N";
                    }
                    else
                    {
                        lblB7.Content = "Y";
                    }
                    lblB7.HorizontalAlignment = HorizontalAlignment.Center;
                    lblB7.VerticalAlignment = VerticalAlignment.Center;

                    Border borderB7 = new Border();
                    borderB7.BorderBrush = new SolidColorBrush(Colors.Black);
                    borderB7.BorderThickness = new Thickness(0, 0, 0, 1);
                    borderB7.Child = lblB7;
                    borderB7.Height = 30;
                    Grid.SetColumn(borderB7, 8);
                    Grid.SetRow(borderB7, number);
                    CompleteMapInfo.Children.Add(borderB7);

                    //Create cell for Pressure SetPoints 1
                    Label lblB8 = new Label();
                    lblB8.Content = cmAceInfoB.PSS1;
                    lblB8.HorizontalAlignment = HorizontalAlignment.Center;
                    lblB8.VerticalAlignment = VerticalAlignment.Center;

                    Border borderB8 = new Border();
                    borderB8.BorderBrush = new SolidColorBrush(Colors.Black);
                    borderB8.BorderThickness = new Thickness(0, 0, 0, 1);
                    borderB8.Child = lblB8;
                    borderB8.Height = 30;
                    Grid.SetColumn(borderB8, 9);
                    Grid.SetRow(borderB8, number);
                    CompleteMapInfo.Children.Add(borderB8);

                    //Create cell for Pressure SetPoints 2
                    Label lblB9 = new Label();
                    lblB9.Content = cmAceInfoB.PSS2;
                    lblB9.HorizontalAlignment = HorizontalAlignment.Center;
                    lblB9.VerticalAlignment = VerticalAlignment.Center;

                    Border borderB9 = new Border();
                    borderB9.BorderBrush = new SolidColorBrush(Colors.Black);
                    borderB9.BorderThickness = new Thickness(0, 0, 0, 1);
                    borderB9.Child = lblB9;
                    borderB9.Height = 30;
                    Grid.SetColumn(borderB9, 10);
                    Grid.SetRow(borderB9, number);
                    CompleteMapInfo.Children.Add(borderB9);

                    // The second increment of the iteration, so the next entry starts on a fresh
                    // even row.
                    number++;
                }
            }
            catch (Exception ex)
            {
                // Logs the failure. Rows and cells added before the exception stay on screen, so a
                // partial table can appear.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SWDCompleteSystemMapInfoScreen - CreateSysMapGrid", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Query the SWD addresses of the controllers
        /// </summary>
        private void QuerySWD_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Disabled so the query cannot be started twice while the modal dialog is up. The
                // finally block re-enables it on every path.
                querySWDAddr.IsEnabled = false;

                // Querying needs a live controller. Without one, only a warning toast is shown.
                if (ZoneController.ControllerConnected)
                {
                    Mouse.OverrideCursor = Cursors.Wait;
                    // A new worker for each click, with progress reporting and cancellation
                    // enabled. It is stored in the static field that Worker_DoWork reads.
                    worker = new BackgroundWorker
                    {
                        WorkerReportsProgress = true,
                        WorkerSupportsCancellation = true
                    };
                    worker.DoWork += Worker_DoWork;
                    worker.RunWorkerCompleted += Worker_RunWorkerCompleted;
                    worker.ProgressChanged += Worker_ProgressChanged;

                    // Created unsignalled before the worker starts, so the Set in Worker_DoWork
                    // cannot happen before the event exists.
                    resetEvent = new AutoResetEvent(false);
                    // Starts the worker before ShowDialog. ShowDialog blocks this handler but
                    // keeps pumping messages, so ProgressChanged and RunWorkerCompleted run on the
                    // UI thread while the dialog is open.
                    worker.RunWorkerAsync();

                    dialogBox = new WindowDialogBox("Preparing to get SWD addresses", "CANCEL");
                    // Worker_RunWorkerCompleted closes the dialog with Close() and never sets
                    // DialogResult, so ShowDialog then returns false. Only a true result, from the
                    // dialog's CANCEL button, enters the cancel path.
                    bool? result = dialogBox.ShowDialog();
                    if (result == true)
                    {
                        // Sets CancellationPending. The worker checks it before each device, so
                        // the device being queried at that moment finishes first.
                        worker.CancelAsync();
                        Mouse.OverrideCursor = Cursors.Wait;
                        // Blocks the UI thread until Worker_DoWork signals from its finally block.
                        // This keeps the worker from being disposed while its loop is still
                        // running.
                        resetEvent.WaitOne();
                        resetEvent.Reset();
                    }
                    // Disposes the worker after the dialog has closed, on either the normal or the
                    // cancel path.
                    worker.Dispose();
                    Mouse.OverrideCursor = Cursors.Arrow;
                }
                else
                {
                    // Reached only when no controller is connected. The finally block still
                    // re-enables the button.
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "QuerySWD_Click - CompleteSystemMapInfoScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                querySWDAddr.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Background worker Do Work event
        /// </summary>
        private void Worker_DoWork(object sender, DoWorkEventArgs e)
        {
            try
            {
                // Starts as success. Each failed device sets it to false, but the loop keeps
                // going, so with four devices where the second fails, the other three are still
                // queried and the result is false.
                e.Result = true;
                // The loop index is passed as the device index, so positions in completeSysMap
                // must match the order the controller uses for its devices.
                for (int i = 0; i < MainWindow.completeSysMap.Count; i++)
                {
                    // Checked once per device before each query, never during one.
                    if (worker.CancellationPending)
                    {
                        // Setting Cancel makes RunWorkerCompleted report Cancelled.
                        // BackgroundWorker then throws when Result is read, which is why the
                        // completion handler checks Cancelled first.
                        e.Cancel = true;
                        e.Result = false;
                        break;
                    }
                    else
                    {
                        // The worker is passed by reference to the query. This loop calls no
                        // ReportProgress itself, so any progress the dialog shows must come from
                        // inside that call.
                        if (MainWindow.dualZoneController.QuerySWDNode(MainWindow.channel, i, ref worker))
                        {
                            // On success, the node number is byte 12 of the shared ChRp.RxMsg
                            // receive buffer, read straight after the query returns. It is written
                            // back into the shared list that the grid and the CSV export both
                            // read.
                            MainWindow.completeSysMap[i].SWDNode = ChRp.RxMsg[12];
                        }
                        else
                        {
                            e.Result = false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // An exception ends the loop for the remaining devices and marks the run as
                // failed.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Worker_DoWork - CompleteSystemMapInfoScreen", " ", ex.Message, DateTime.Now.ToString());
                e.Result = false;
            }
            finally
            {
                // In finally, so a click handler waiting after a cancel is always released, even
                // when the loop throws.
                resetEvent.Set();
            }
        }

        /// <summary>
        /// Background worker Progress Changed event
        /// </summary>
        private void Worker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // Turns the percentage back into a device count with integer division. For 6 devices
            // at 50%, 50 * 6 / 100 = 3. For 4 devices at 33%, 132 / 100 rounds down to 1. The
            // total comes from systemMap, not from completeSysMap.Count.
            string count = (((e.ProgressPercentage * MainWindow.systemMap.CountOfDZCDevices) / 100)).ToString();
            dialogBox.DialogText = $"Getting SWD address for controllers {count}/{MainWindow.systemMap.CountOfDZCDevices}";
            // The bar takes the raw percentage from the report.
            dialogBox.progressBar.Value = e.ProgressPercentage;
        }

        /// <summary>
        /// Background worker Run Worker Completed
        /// </summary>
        private void Worker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            try
            {
                // Cancelled must be tested before Result, because reading Result of a cancelled
                // run throws.
                if (e.Cancelled == true)
                {
                    dialogBox.Close();
                    // A user cancel produces the same error toast as a device failure.
                    MainWindow.TOAST_NOTIFICATION.ShowError("One or more devices failed to get SWD address");
                }
                else
                {
                    dialogBox.Close();
                    // Result holds a bool set by Worker_DoWork: true only if every device answered
                    // and no exception occurred.
                    if ((bool)e.Result == true)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowSuccess("SWD addresses mapped successfully");
                    }
                    else
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowError("One or more devices failed to get SWD address");
                    }
                }
            }
            catch (Exception) { }
            finally
            {
                // Refreshes the main window's frame whatever the outcome, including after a
                // cancel, an error or the exception swallowed above.
                mainWindow.UserControlFrame.Refresh();
            }
        }

        /// <summary>
        /// Method to save the complete system map to a CSV file
        /// </summary>
        private void SaveToTextFile_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Disabled for the whole export, which includes the modal save dialog, and
                // re-enabled in finally.
                saveToTextFile.IsEnabled = false;

                // The export reads only the in-memory list, yet it is allowed only while a
                // controller is connected.
                if (ZoneController.ControllerConnected)
                {
                    // Passes the shared list directly, so the file holds whatever SWD nodes the
                    // last query wrote into it.
                    GenerateExcelFile(MainWindow.completeSysMap);
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SaveToTextFile_Click - CompleteSystemMapInfoScreen", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                saveToTextFile.IsEnabled = true;
            }
        }

        /// <summary>
        /// Method to generate CSV file
        /// </summary>
        /// <param name="completeSysMap"></param>
        private void GenerateExcelFile(List<CompleteSystemMapInfo> completeSysMap)
        {
            try
            {

                // Suggests a default name and limits the dialog to .csv files. The user may still
                // pick an existing file.
                SaveFileDialog saveFile = new SaveFileDialog
                {
                    FileName = "CompleteSystemMapInfo", // Default file name
                    DefaultExt = ".csv", // Default file extension
                    Filter = "CSV (Comma delimited) (*.csv)|*.csv" // Filter files by extension
                };

                // Show save file dialog box
                bool? result = saveFile.ShowDialog();

                // Process save file dialog box results
                if (result == true)
                {
                    // StreamWriter with only a path overwrites any existing file rather than
                    // appending to it.
                    using (var writer = new StreamWriter(saveFile.FileName))
                    {
                        // Uses the invariant culture, so numbers are written the same way whatever
                        // the machine's regional settings.
                        using (var csv = new CsvWriter(writer, CultureInfo.InvariantCulture, false))
                        {
                            // The whole header goes in as one unquoted field. Its commas are
                            // written as they are, so the line reads as 14 columns rather than as
                            // a single quoted value.
                            csv.WriteField("SWDAddress,DZCSeqID,ACESeqID,ACEAddress,ENB,CTL,ACT,LOC,FLO,SWP,PSS1,PSS2,CFG,≥B1100", false);
                            csv.NextRecord();

                            // Each entry produces two lines, zone A then zone B. Both repeat the
                            // entry's SWD node, DZC number, CFG and B1100 value.
                            foreach (CompleteSystemMapInfo info in completeSysMap)
                            {
                                //for Zone A
                                csv.WriteRecord(info.SWDNode);
                                // Each WriteRecord call adds fields to the current line. Nothing
                                // ends the line until NextRecord.
                                csv.WriteRecord(info.DZCNumber);
                                // The zone object is written through CsvHelper's record mapping,
                                // so its members appear as raw values. The labels used in the
                                // grid, such as "ZPA" or "ABEZ", are not applied here.
                                csv.WriteRecord(info.DZCZoneAInfo);
                                csv.WriteRecord(info.CFG);
                                csv.WriteRecord(info.B1100);
                                // Ends the zone A line, so the zone B fields start on a new
                                // record.
                                csv.NextRecord();

                                //for Zone B
                                csv.WriteRecord(info.SWDNode);
                                csv.WriteRecord(info.DZCNumber);
                                csv.WriteRecord(info.DZCZoneBInfo);
                                csv.WriteRecord(info.CFG);
                                csv.WriteRecord(info.B1100);
                                csv.NextRecord();
                            }
                        }
                    }

                    // Shown only after both using blocks have closed and flushed the file. A write
                    // error skips it and goes to the catch.
                    MainWindow.TOAST_NOTIFICATION.ShowSuccess("File saved successfully");
                }
                else
                {
                    // Shown when the user closes the save dialog without choosing a file. Nothing
                    // is written.
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("File Save Canceled");
                }
            }
            catch (Exception ex)
            {
                // A failed write is only logged. No error toast is shown, and a partly written
                // file may remain on disk.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SWDCompleteSystemMapInfoScreen_GenerateExcelFile", " ", ex.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Resets the cursor to the arrow on every path, including a cancelled save.
                Mouse.OverrideCursor = Cursors.Arrow;
            }
        }
    }
}
