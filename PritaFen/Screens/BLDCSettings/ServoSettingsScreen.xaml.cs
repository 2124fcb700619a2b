/*
 * Edits three servo fields of the module configuration: the rotation increment in a digits-only
 * text box, and the signal source and polarity in two combo boxes. Set_Values fills the controls
 * from the live configuration when a controller is connected, and from the offline one otherwise;
 * Cancel_Click reuses it to discard edits. Save_Click parses the increment, then copies all three
 * values into the live configuration and writes it to the zone, or into the offline configuration.
 * Each combo's SelectedIndex is used as the stored value, so the list order must match the values.
 */
using PritaFen.Classes;
using PritaFen.Classes.BLDCModels;
using System;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace PritaFen.Screens.BLDCSettings
{
	/// <summary>
	/// Interaction logic for ServoSettingsScreen.xaml
	/// </summary>
	public partial class ServoSettingsScreen : Page
	{
		MainWindow mainWindow = Application.Current.MainWindow as MainWindow;

		public ServoSettingsScreen()
		{
			try
			{
				InitializeComponent();

				// The lists are assigned before Set_Values so that the SelectedIndex it sets has
				// items to point at.
				servoSignalComboBox.ItemsSource = InstantiateBLDCSignals.BLDCServoSignals;
				invertedCombo.ItemsSource = IntantiateDZCSignals.InvertedType;

				Set_Values();

				Mouse.OverrideCursor = Cursors.Wait;
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "MotorRotationScreen", " ", ex.Message, DateTime.Now.ToString());
			}
			finally
			{
				Mouse.OverrideCursor = Cursors.Arrow;
			}
		}

		private void Set_Values()
		{
			try
			{
				Mouse.OverrideCursor = Cursors.Wait;
				Cancel.IsEnabled = false;

				if (ZoneController.ControllerConnected)
				{
					slugSignalZone.Text = MainWindow.dualZoneController.Module_Configuration_Object.Servo_Rotation_Increment.ToString();
					// The stored value becomes the list position, e.g. a source value of 1 selects
					// the second item.
					servoSignalComboBox.SelectedIndex = (int)MainWindow.dualZoneController.Module_Configuration_Object.Servo_Mode_Source;
					invertedCombo.SelectedIndex = MainWindow.dualZoneController.Module_Configuration_Object.Servo_Mode_Polarity;

				}
				else
				{
					// Without a connection, the same three fields are read from the offline
					// configuration instead.
					slugSignalZone.Text = MainWindow.dualZoneController.Offline_Module_Configuration_Object.Servo_Rotation_Increment.ToString();
					servoSignalComboBox.SelectedIndex = (int)MainWindow.dualZoneController.Offline_Module_Configuration_Object.Servo_Mode_Source;
					invertedCombo.SelectedIndex = MainWindow.dualZoneController.Offline_Module_Configuration_Object.Servo_Mode_Polarity;

				}
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Set_Values - ServoSettingsScreen", " ", ex.Message, DateTime.Now.ToString());
			}
			finally
			{
				Cancel.IsEnabled = true;
				Mouse.OverrideCursor = Cursors.Arrow;
			}
		}

		/// <summary>
		/// Cancel button
		/// </summary>
		private void Cancel_Click(object sender, RoutedEventArgs e)
		{
			try
			{
				Mouse.OverrideCursor = Cursors.Wait;
				Cancel.IsEnabled = false;

				Set_Values();
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Cancel_Click - ServoSettingsScreen", " ", ex.Message, DateTime.Now.ToString());
			}
			finally
			{
				Cancel.IsEnabled = true;
				Mouse.OverrideCursor = Cursors.Arrow;
			}
		}

		/// <summary>
		/// Save push button
		/// </summary>
		private void Save_Click(object sender, RoutedEventArgs e)
		{
			try
			{
				Mouse.OverrideCursor = Cursors.Wait;
				Save.IsEnabled = false;

				// This check runs before anything is written: "65535" parses, while "70000" or
				// empty text fails. The return still passes through finally, which re-enables
				// Save, but the frame is not refreshed.
				if (!UInt16.TryParse(slugSignalZone.Text, out ushort servoIncrement))
				{
					MainWindow.TOAST_NOTIFICATION.ShowError("Servo rotation increment must be a number from 0 to 65535");
					return;
				}

				// When not connected, or when connected to a non-BLDC controller, the values go to
				// the offline configuration instead.
				if (ZoneController.ControllerConnected && MainWindow.controllerIsBLDC)
				{
					// MaxLength 5 with digit-only input still allows up to 99999, but UInt16 stops
					// at 65535, and empty text is not a number. Either case is rejected above with
					// an error toast before any field is set.
					MainWindow.dualZoneController.Module_Configuration_Object.Servo_Rotation_Increment = servoIncrement;
					// The combo position becomes the enum value, e.g. position 0 gives value 0.
					MainWindow.dualZoneController.Module_Configuration_Object.Servo_Mode_Source = (BLDC_Control_Signal_Source_e)servoSignalComboBox.SelectedIndex;
					MainWindow.dualZoneController.Module_Configuration_Object.Servo_Mode_Polarity = (byte)invertedCombo.SelectedIndex;

					// The fields are set before the write; a failed write reads the zone's
					// configuration back in their place.
					if (MainWindow.dualZoneController.WriteConfigurationsToZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId))
					{
						MainWindow.TOAST_NOTIFICATION.ShowSuccess("Configuration saved successfully");
					}
					else
					{
						Thread.Sleep(0);
						MainWindow.dualZoneController.ReadConfigurationsFromZone(MainWindow.channel, MainWindow.systemMap.ConnectedZoneAddress, ref MainWindow.dualZoneController.Module_Configuration_Object, MainWindow.systemMap.ConnectedDZCId);
						MainWindow.TOAST_NOTIFICATION.ShowError("Configuration save failed");
					}
				}
				else
				{
					// An offline save changes only memory; no zone is written.
					MainWindow.dualZoneController.Offline_Module_Configuration_Object.Servo_Rotation_Increment = servoIncrement;
					MainWindow.dualZoneController.Offline_Module_Configuration_Object.Servo_Mode_Source = (BLDC_Control_Signal_Source_e)servoSignalComboBox.SelectedIndex;
					MainWindow.dualZoneController.Offline_Module_Configuration_Object.Servo_Mode_Polarity = (byte)invertedCombo.SelectedIndex;

					MainWindow.TOAST_NOTIFICATION.ShowSuccess("OFFLINE: configuration saved successfully");
				}

				// Reached after either branch, but not after a failed parse.
				mainWindow.UserControlFrame.Refresh();
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Save_Click - ServoSettingsScreen", " ", ex.Message, DateTime.Now.ToString());
			}
			finally
			{
				Save.IsEnabled = true;
				Mouse.OverrideCursor = Cursors.Arrow;
			}
		}

		/// <summary>
		/// Textbox validation allowing digits only
		/// </summary>
		private void ServoIncrement_PreviewTextInput(object sender, TextCompositionEventArgs e)
		{
			try
			{
				// The pattern matches any non-digit, and setting Handled to true stops that input,
				// so "7" gets through and "a" or "-" does not.
				e.Handled = Regex.IsMatch(e.Text, "[^0-9]+"); //regex that matches disallowed text
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ServoIncrement_PreviewTextInput - ServoSettingsScreen", " ", ex.Message, DateTime.Now.ToString());
			}
		}
	}
}
