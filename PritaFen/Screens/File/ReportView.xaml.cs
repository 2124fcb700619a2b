/*
 * Shows the pass/fail outcome of each step for every device report in MainWindow.reportList, and
 * can export the same data to an Excel workbook. The constructor calls CreateReport, which builds
 * a heading from the FileItemsControl flags and adds bordered labels to reportGrid, with CreateRow
 * adding one grid row per step. The save button runs GenerateExcelFile through Excel interop. It
 * writes a header row, then for each report a merged ID cell and six label/status rows through
 * CreateStatusColumnCells and CreateStatusColumns, which share rowCount by reference. Done returns
 * to the previous page.
 */
using PritaFen.Classes;
using PritaFen.Controls;
using Microsoft.Office.Interop.Excel;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using Application = System.Windows.Application;
using Border = System.Windows.Controls.Border;
using Label = System.Windows.Controls.Label;
using Page = System.Windows.Controls.Page;


namespace PritaFen.Screens.File
{
    /// <summary>
    /// Interaction logic for Report.xaml
    /// </summary>
    public partial class ReportView : Page
    {
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

        public ReportView()
        {
            InitializeComponent();

            // Runs after InitializeComponent so that lblReport and reportGrid already exist when
            // the report is built.
            CreateReport();

        }

        private void CreateReport()
        {
            // The heading combines two independent flags, so there are four possible titles; for
            // example, isIndividual true and isBackup false gives "Individual Restore Report".
            string reportType = string.Empty;

            if (FileItemsControl.isIndividual)
                reportType = "Individual";
            else
                reportType = "System";

            if (FileItemsControl.isBackup)
                reportType += " Backup";
            else
                reportType += " Restore";

            lblReport.Content = reportType + " Report";

            // count is the next free grid row, shared across all reports, and each report advances
            // it by six or eight.
            int count = 0;
            foreach (Report report in MainWindow.reportList)
            {
                Label label = new Label();
                label.Content = report.DzcId;
                label.FontSize = 15;
                label.HorizontalAlignment = HorizontalAlignment.Center;
                label.VerticalAlignment = VerticalAlignment.Center;

                Border border = new Border();
                border.BorderBrush = new SolidColorBrush(Color.FromArgb(255, 228, 223, 223));
                border.BorderThickness = new Thickness(1, 1, 1, 1);
                border.Child = label;

                // The ID cell sits in column 0 and spans all of this report's rows. That is eight
                // rows when isBLDC, because of the two extra BLDC rows, and six otherwise. For
                // example, a first BLDC report takes rows 0 to 7 and the next report starts at row
                // 8.
                Grid.SetColumn(border, 0);
                Grid.SetRow(border, count);
                if (report.isBLDC)
                    Grid.SetRowSpan(border, 8);
                else
                    Grid.SetRowSpan(border, 6);
                // The ID border is added before its row definitions exist; the CreateRow calls
                // below append them.
                reportGrid.Children.Add(border);

                // count++ passes the current row to CreateRow and then advances it, so the rows of
                // a report are consecutive.
                CreateRow(report.WhoIs ? "SUCCESS" : "FAILED", count++, "Who Is"); 
                CreateRow(report.LinkStatus ? "SUCCESS" : "FAILED", count++, "Link Status");
                CreateRow(report.ZoneA_ParamInfo ? "SUCCESS" : "FAILED", count++, "Zone A Parameter Object");
                CreateRow(report.ZoneA_ConfigInfo ? "SUCCESS" : "FAILED", count++, "Zone A Configuration Object");

                // The BLDC row goes directly after each zone's configuration row, which is why the
                // row span above is eight for BLDC reports.
                if (report.isBLDC)
                    CreateRow(report.ZoneA_BLDCInfo ? "SUCCESS" : "FAILED", count++, "Zone A BLDC Profile Object");

                CreateRow(report.ZoneB_ParamInfo ? "SUCCESS" : "FAILED", count++, "Zone B Parameter Object");
                CreateRow(report.ZoneB_ConfigInfo ? "SUCCESS" : "FAILED", count++, "Zone B Configuration Object");

                if (report.isBLDC)
                    CreateRow(report.ZoneB_BLDCInfo ? "SUCCESS" : "FAILED", count++, "Zone B BLDC Profile Object");
            }
        }

        /// <summary>
        /// Appends one 30-pixel row definition and places the step name in column 1 and the status
        /// in column 2 at rowIndex. The label and status line up only while rowIndex equals the
        /// number of definitions before the add, which the caller's count keeps true.
        /// </summary>
        private void CreateRow(string content, int rowIndex, string text)
        {
            RowDefinition row = new RowDefinition();
            row.Height = new GridLength(30, GridUnitType.Pixel);
            reportGrid.RowDefinitions.Add(row);

            Label label = new Label();
            label.Content = text;
            label.FontSize = 13;
            label.HorizontalAlignment = HorizontalAlignment.Left;
            label.VerticalAlignment = VerticalAlignment.Center;

            Border border = new Border();
            border.BorderBrush = new SolidColorBrush(Color.FromArgb(255, 228, 223, 223));
            border.BorderThickness = new Thickness(1, 1, 1, 1);
            border.Child = label;

            Grid.SetColumn(border, 1);
            Grid.SetRow(border, rowIndex);
            reportGrid.Children.Add(border);


            label = new Label();
            label.Content = content;

            // The comparison ignores case, and any text other than SUCCESS is shown in red.
            if (content.ToUpper() == "SUCCESS")
                label.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Green);
            else
                label.Foreground = new SolidColorBrush(System.Windows.Media.Colors.Red);

            label.FontSize = 13;
            label.HorizontalAlignment = HorizontalAlignment.Left;
            label.VerticalAlignment = VerticalAlignment.Center;

            border = new Border();
            border.BorderBrush = new SolidColorBrush(Color.FromArgb(255, 228, 223, 223));
            border.BorderThickness = new Thickness(1, 1, 1, 1);
            border.Child = label;

            Grid.SetColumn(border, 2);
            Grid.SetRow(border, rowIndex);
            reportGrid.Children.Add(border);
        }

        private void SaveToExcel_Click(object sender, RoutedEventArgs e)
        {
            GenerateExcelFile(MainWindow.reportList);
        }

        /// <summary>
        /// Starts a hidden Excel instance and fills one worksheet. It asks the user for a save
        /// path, then closes the workbook and quits Excel. Any exception is reported by toast and
        /// written to the log file.
        /// </summary>
        private void GenerateExcelFile(List<Report> reportList)
        {
            try
            {
                // The wait cursor is set back to the arrow on both the success path and the catch
                // path.
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Wait;

                Microsoft.Office.Interop.Excel.Application oXL;
                oXL = new Microsoft.Office.Interop.Excel.Application();
                // Turns off Excel prompts so that the hidden instance does not block on a dialog.
                oXL.DisplayAlerts = false;
                oXL.Visible = false;

                Workbook oWB = oXL.Workbooks.Add(Type.Missing);
                Worksheet workSheet = (Worksheet)oWB.ActiveSheet;

                // The sheet name depends only on isBackup, and it also becomes the default file
                // name offered in the save dialog.
                if (FileItemsControl.isBackup)
                    workSheet.Name = "BackupReport";
                else
                    workSheet.Name = "RestoreReport";

                workSheet.Cells.Font.Size = 11;
                //Colonna Rows
                int rowCount = 2;
                int columnCount = 0;

                //ROOT
                workSheet.Cells[1, 1] = "DZC ID";
                workSheet.Cells[1, 2] = "STATUS";

                // STATUS is merged across columns 2 and 3 so that it sits over both the step-name
                // column and the result column.
                workSheet.Range[workSheet.Cells[1, 2], workSheet.Cells[1, 3]].Merge();
                workSheet.Range[workSheet.Cells[1, 1], workSheet.Cells[1, 3]].Font.Bold = true;

                foreach (Report report in reportList)
                {
                    columnCount = 2;

                    workSheet.Cells[rowCount, 1] = report.DzcId;
                    // Merges column 1 from rowCount to rowCount+5, six rows, matching the six rows
                    // that CreateStatusColumnCells writes for each report whatever isBLDC is.
                    workSheet.Range[workSheet.Cells[rowCount, 1], workSheet.Cells[rowCount + 5, 1]].Merge();

                    CreateStatusColumnCells(ref workSheet, ref rowCount, columnCount, report);
                }

                // After the loop, rowCount is one past the last written row. With an empty list
                // the range covers only the header row.
                Microsoft.Office.Interop.Excel.Range range = (Microsoft.Office.Interop.Excel.Range)workSheet.Range[workSheet.Cells[1, 1], workSheet.Cells[rowCount - 1, 3]];
                range.EntireColumn.AutoFit();
                // The fixed width of 30 is set after AutoFit, so it overrides the fitted widths.
                range.Columns.ColumnWidth = 30;
                range.Columns.HorizontalAlignment = XlHAlign.xlHAlignCenter;
                range.Columns.VerticalAlignment = XlVAlign.xlVAlignCenter;
                range.Borders.LineStyle = XlLineStyle.xlContinuous;

                SaveFileDialog dialog = new SaveFileDialog();
                dialog.FileName = workSheet.Name + ".xlsx";
                dialog.Filter = "Excel |*.xlsx";

                // ShowDialog returns a nullable bool, and only an explicit true saves. On cancel,
                // the workbook is still closed and Excel is still quit.
                if (dialog.ShowDialog() == true)
                    oWB.SaveAs(Path.Combine(new[] { dialog.FileName }), Type.Missing, Type.Missing,
                        Type.Missing, Type.Missing, Type.Missing,
                        XlSaveAsAccessMode.xlNoChange, Type.Missing,
                        Type.Missing, Type.Missing, Type.Missing, Type.Missing);

                oWB.Close();

                oXL.Quit();

                MainWindow.TOAST_NOTIFICATION.ShowSuccess("Successfully exported the current report to your Desktop");

                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
            }
            catch(Exception in_FFException)
            {
                Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow;
                MainWindow.TOAST_NOTIFICATION.ShowError("There was a problem exporting the report");
                // Logs the exception message with the model number and the current time.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GenerateExcelFile - Report", " ", in_FFException.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Writes the six steps in the same order as the screen, without the BLDC rows. rowCount is
        /// passed by reference so that the loop in GenerateExcelFile sees it advance by six.
        /// columnCount is passed by value, so the caller's copy is not changed.
        /// </summary>
        private void CreateStatusColumnCells(ref Worksheet workSheet, ref int rowCount, int columnCount, Report report)
        {
            CreateStatusColumns(report, ref workSheet, ref rowCount, ref columnCount, "Who Is", report.WhoIs ? "SUCCESS" : "FAILED");
            CreateStatusColumns(report, ref workSheet, ref rowCount, ref columnCount, "Link Status", report.LinkStatus ? "SUCCESS" : "FAILED");
            CreateStatusColumns(report, ref workSheet, ref rowCount, ref columnCount, "Zone A Parameter Object", report.ZoneA_ParamInfo ? "SUCCESS" : "FAILED");
            CreateStatusColumns(report, ref workSheet, ref rowCount, ref columnCount, "Zone A Configuration Object", report.ZoneA_ConfigInfo ? "SUCCESS" : "FAILED");

            CreateStatusColumns(report, ref workSheet, ref rowCount, ref columnCount, "Zone B Parameter Object", report.ZoneB_ParamInfo ? "SUCCESS" : "FAILED");
            CreateStatusColumns(report, ref workSheet, ref rowCount, ref columnCount, "Zone B Configuration Object", report.ZoneB_ConfigInfo ? "SUCCESS" : "FAILED");
        }

        /// <summary>
        /// Writes the label at columnCount and the status in the next column, then moves to the
        /// next row and resets the column to 2. For example, rowCount 2 and columnCount 2 write B2
        /// and C2 and leave rowCount at 3.
        /// </summary>
        private void CreateStatusColumns(Report report, ref Worksheet workSheet, 
            ref int rowCount, ref int columnCount, string label, string status)
        {
            workSheet.Cells[rowCount, columnCount] = label;
            columnCount++;
            workSheet.Cells[rowCount, columnCount] = status;
            rowCount++;
            columnCount = 2;
        }

        private void Done_Click(object sender, RoutedEventArgs e)
        {
            // Returns to the previous page in the navigation history of the frame hosting this
            // page.
            NavigationService.GoBack();
        }
    }
}
