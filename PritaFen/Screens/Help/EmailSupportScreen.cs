/*
 * Collects a user's name, phone number and reason, then builds a support email with the
 * application log and a fresh diagnostic report attached. Save_Click checks the controller
 * connection and the required name and reason fields before calling SendLogDiagInfo. That method
 * deletes older diagnostic reports, writes a new one, builds the subject and body, attaches
 * whichever of the two files exist, and opens a mail popup through EmailClient. The static
 * isEmailClicked flag is true only while Save_Click runs.
 */
using System;
using System.CodeDom.Compiler;
using System.IO;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Controls;
using PritaFen.Classes;

namespace PritaFen.Screens.Help
{
    public partial class EmailSupportScreen : Page
    {
		public static bool isEmailClicked;
        private MainWindow mainWindow = Application.Current.MainWindow as MainWindow;
	
		/// <summary>
		/// Shared by every instance; it matches any run of non-digit characters.
		/// </summary>
		private static readonly Regex _regex = new Regex("[^0-9]+");

        public EmailSupportScreen()
        {
            try
            {
                this.InitializeComponent();
                base.DataContext = this;
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "EmailSupportScreen", " ", exception.Message, DateTime.Now.ToString());
            }
        }
		
		private void SendLogDiagInfo()
		{
			try
			{
				Mouse.OverrideCursor = Cursors.Wait;
				// Old reports are removed before writing so the file attached below is the one
				// just generated.
				this.RemoveExistingReports();
				MainWindow.generateDiagnosticInfo.WriteFile();
				Thread.Sleep(0);
				string body = this.MakeBodyContent();
				Version version = Assembly.GetExecutingAssembly().GetName().Version;
				string subject = "PritaFen " + ((version != null) ? version.ToString() : null) + " Support";
				string fileName = MainWindow.fileSaveLocation + "\\PritaFen_Log.xml";
				string text = string.Empty;
				// The report name ends with the model taken from the DZC whois data (index 2) or
				// from the zone controller's Whois, matching the file WriteFile is expected to
				// produce.
				if (MainWindow.controllerIsDZC)
				{
					text = MainWindow.fileSaveLocation + "\\DiagnosticReport-" + MainWindow.dualZoneController.whoIsData[2] + ".txt";
				}
				else
				{
					text = MainWindow.fileSaveLocation + "\\DiagnosticReport-" + MainWindow.MyZoneController.Whois.ModelNumber + ".txt";
				}
				EmailClient emailClient = new EmailClient();
				if (System.IO.File.Exists(fileName))
				{
					// Path.Combine with one element returns it unchanged, so the full path is
					// attached as is.
					emailClient.AddAttachment(Path.Combine(new string[]
					{
						fileName
					}));
				}
				if (System.IO.File.Exists(text))
				{
					emailClient.AddAttachment(Path.Combine(new string[]
					{
						text
					}));
				}
				emailClient.AddRecipientTo("helpdesk@vendor.example");
				emailClient.AddRecipientBCC("support@developer.example");
				emailClient.SendMailPopup(subject, body);
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SendLogDiagInfo - EmailSupportScreen", " ", ex.Message, DateTime.Now.ToString());
			}
			finally
			{
				Mouse.OverrideCursor = Cursors.Arrow;
			}
		}

		private string MakeBodyContent()
		{
			return string.Concat(new string[]
			{
			"You have received a help request. Below are the contact details: " + Environment.NewLine,
			"Name: ",
			this.name.Text.ToString(),
			Environment.NewLine,
			"Phone Number: ",
			this.phoneNumber.Text,
			Environment.NewLine,
			"Reason: ",
			this.reason.Text.ToString(),
			Environment.NewLine,
			"Diagnostics and Log attached."
			});
		}

		public void RemoveExistingReports()
		{
			string text = string.Empty;
			if (Directory.Exists(MainWindow.fileSaveLocation))
			{
				text = MainWindow.fileSaveLocation;
				string[] files = Directory.GetFiles(text);
				for (int i = 0; i < files.Length; i++)
				{
					// GetFiles returns full paths, so the match is made against the whole path
					// string.
					if (files[i].Contains("DiagnosticReport"))
					{
						// Combining a folder with an already rooted path yields that rooted path,
						// so the full file path is deleted.
						System.IO.File.Delete(Path.Combine(text, files[i]));
					}
				}
			}
		}
	
 		private void Cancel_Click(object sender, RoutedEventArgs e)
        {
            try
            {
				this.name.Text = string.Empty;
				this.phoneNumber.Text = string.Empty;
				this.reason.Text = string.Empty;
			}
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - AccumulationDelayScreen", " ", exception.Message, DateTime.Now.ToString());
            }
        }

        private void Save_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                isEmailClicked = true;
                Mouse.OverrideCursor = Cursors.Wait;
                this.Save.IsEnabled = false;
                if (ZoneController.ControllerConnected)
                {
					// Phone number is optional; only name and reason must be non-empty.
					if(name.Text != string.Empty && reason.Text != string.Empty)
					{
						SendLogDiagInfo();
					}
                    else
					{
						MainWindow.TOAST_NOTIFICATION.ShowWarning("Please fill in all the required fields");
					}
                }
                else
                {
                    MainWindow.TOAST_NOTIFICATION.ShowWarning("Connect to a controller to enable this feature");
                }
            }
            catch (Exception exception)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - AccumulationDelayScreen", " ", exception.Message, DateTime.Now.ToString());
            }
            finally
            {
                // Runs even after an exception, so the button, cursor and isEmailClicked flag are
                // always reset.
                this.Save.IsEnabled = true;
                Mouse.OverrideCursor = Cursors.Arrow;
                isEmailClicked = false;
            }
        }

		private void PhoneNumber_PreviewTextInput(object sender, TextCompositionEventArgs e)
		{
            // Blocks any typed text containing a non-digit, so only digits can be typed into the
            // phone field.
            e.Handled = !IsTextAllowed(e.Text);
        }

        private bool IsTextAllowed(string text)
        {
            return !_regex.IsMatch(text);
        }
    }
}
