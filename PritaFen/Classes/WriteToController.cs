using System;

namespace PritaFen.Classes
{
	/// <summary>
	/// This Class "wraps" all the calls made to WriteZoneController class to write data to the controller.
	/// </summary>
	public class WriteToController
	{
		// Local fields.
		private string requestStatus = string.Empty;

		/// <summary>
		/// This function will write Sleep Timer parameter.
		/// </summary>
		/// <param name="changedSleepTimer">Changes made to the sleep timer.</param>
		/// <returns>A boolean indicating whether the Sleep Timer Parameter was successfully written.</returns>
		public bool WriteSleepTimer(int changedSleepTimer)
		{
			// Returns false in three cases: the write failed, an exception was thrown, or the new
			// value already matched the controller, so no write was attempted.
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign changedSleepTimer to the Sleep Timer of Edit Parameter.
				MainWindow.EditController.G3Parameters.SleepTimer = changedSleepTimer;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Sleep Timer with Edit Parameter's.
				// If they are different then write parameters.
				if (MainWindow.MyZoneController.G3Parameters.SleepTimer != MainWindow.EditController.G3Parameters.SleepTimer)
				{
					// EditController was just refreshed from MyZoneController, so only this field
					// differs. The whole parameter set is still sent.
					requestWriteSuccessful = WriteParameterInfo();
					if (requestWriteSuccessful)
					{
                        requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
				}
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Sleep Timer", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

                // Sleep(0) only gives up the rest of this thread's time slice; it adds no delay if
                // no other thread is ready.
                System.Threading.Thread.Sleep(0);
				// The read-back runs even when nothing was written, so MyZoneController matches
				// the controller for the next comparison.
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
                // An exception skips the read-back and leaves the result false.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteSleepTimer - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
            }
			return requestWriteSuccessful;
		}


		/// <summary>
		/// This function will write singlulate slug parameter.
		/// </summary>
		/// <param name="changedSingulateSlug">Changes made to the singulate slug.</param>
		/// <returns>A boolean indicating whether slug singulate was successfully written to the controller or not.</returns>
		public bool WriteSingulateSlug(int changedSingulateSlug)
		{
			// Same flow as WriteSleepTimer: refresh the edit copy, change one field, write only if
			// it differs, then read back.
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign changedSingulateSlug to the Singulate Slug of Edit Parameter.
				MainWindow.EditController.G3Parameters.SingulateSlug = changedSingulateSlug;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Singulate Slug with Edit Parameter's.
				// If they are different then write parameters.
				if (MainWindow.MyZoneController.G3Parameters.SingulateSlug != MainWindow.EditController.G3Parameters.SingulateSlug)
				{
					requestWriteSuccessful = WriteParameterInfo();
					if (requestWriteSuccessful)
					{
                        requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
				}
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Singulate Slug", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

                System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch(Exception ex)
			{
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteSingulateSlug - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
            }
			return requestWriteSuccessful;
		}

		/// <summary>
		/// This function will write Zone Output Mode parameter.
		/// </summary>
		/// <param name="changedZoneOutputMode">Changes made to the Zone Output Mode.</param>
		/// <returns>A boolean indicating whether the Zone Output Mode Parameter was successfully written.</returns>
		public bool WriteZoneOutputMode(int changedZoneOutputMode)
		{
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign changedOutputMode to the Output Mode of Edit Parameter.
				MainWindow.EditController.G3Parameters.ZoneOutputMode = changedZoneOutputMode;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Output Mode with Edit Parameter's.
				// If they are different then write parameters.
				if (MainWindow.MyZoneController.G3Parameters.ZoneOutputMode != MainWindow.EditController.G3Parameters.ZoneOutputMode)
				{
					requestWriteSuccessful = WriteParameterInfo();
					if (requestWriteSuccessful)
					{
                        requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
				}
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Zone Output Mode", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

                System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteZoneOutputMode - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
            }
			return requestWriteSuccessful;
		}

		/// <summary>
		/// This function will write Jam Protection parameter.
		/// </summary>
		/// <param name="changedJamProtection">Changes made to the Jam Protection.</param>
		/// <returns>A boolean indicating whether the Jam Protection Parameter was successfully written.</returns>
		public bool WriteJamProtection(int changedJamProtection)
		{
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign changedJamProtection to the Jam Protection of Edit Parameter.
				MainWindow.EditController.G3Parameters.JamProtection = changedJamProtection;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Jam Protection with Edit Parameter's.
				// If they are different then write them.
				if (MainWindow.MyZoneController.G3Parameters.JamProtection != MainWindow.EditController.G3Parameters.JamProtection)
				{
					requestWriteSuccessful = WriteParameterInfo();
					if (requestWriteSuccessful)
					{
                        requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
				}
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Jam Protection", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

                System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteJamProtection - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
            }
			return requestWriteSuccessful;
		}

		/// <summary>
		/// This function will write Diffuse Sensitivity Parameter.
		/// </summary>
		/// <param name="changedDiffuseSentivity">Changes made to the Diffuse Sensitivity.</param>
		/// <returns>A boolean indicating whether Diffuse Sensitivity Parameter was successfully written.</returns>
		public bool WriteDiffuseSensitivity(int changedDiffuseSentivity)
		{
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign changedDiffuseSentivity to the Diffuse Sentivity of Edit Parameter.
				MainWindow.EditController.G3Parameters.DiffuseSensitivity = changedDiffuseSentivity;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Diffuse Sentivity with Edit Parameter's.
				// If they are different then write them.
				if (MainWindow.MyZoneController.G3Parameters.DiffuseSensitivity != MainWindow.EditController.G3Parameters.DiffuseSensitivity)
				{
					requestWriteSuccessful = WriteParameterInfo();

					if (requestWriteSuccessful)
					{
                        requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
				}
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Diffuse Sensitivity", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

                System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteDiffuseSensitivity - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
            }
			return requestWriteSuccessful;
		}

		/// <summary>
		/// This function will write the Zone Operating Mode.
		/// </summary>
		/// <param name="changedZoneOperatingMode">Changes made to the Zone Operating Mode.</param>
		/// <returns>A boolean indicating whether zone Operating Mode parameter was successfully written.</returns>
		public bool WriteZoneOperatingMode(int changedZoneOperatingMode)
		{
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign changedZoneOperatingMode to the Zone Operating Mode of Edit Parameter.
				MainWindow.EditController.G3Parameters.ZoneOperatingMode = changedZoneOperatingMode;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Zone Operating Mode with Edit Parameter's.
				// If they are different then write them.
				if (MainWindow.MyZoneController.G3Parameters.ZoneOperatingMode != MainWindow.EditController.G3Parameters.ZoneOperatingMode)
				{
					requestWriteSuccessful = WriteParameterInfo();
					if (requestWriteSuccessful)
					{
                        requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
				}
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Zone Operating Mode", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

                System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteZoneOperatingMode - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
            }
			return requestWriteSuccessful;
		}

		/// <summary>
		/// This function will write the sensor configuration.
		/// </summary>
		/// <param name="changedSensorConfiguration">changes made to the sensor configuration.</param>
		/// <returns>A bool indicating whether the sensor configuration was successfully written.</returns>
		public bool WriteSensorConfiguration(int changedSensorConfiguration)
		{
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign changedSensorConfiguration to the Sensor Configuration of Edit Parameter.
				MainWindow.EditController.G3Parameters.SensorConfiguration = changedSensorConfiguration;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Sensor Configuration with Edit Parameter's.
				// If they are different then write them.
				if (MainWindow.MyZoneController.G3Parameters.SensorConfiguration != MainWindow.EditController.G3Parameters.SensorConfiguration)
				{
					requestWriteSuccessful = WriteParameterInfo();
					if (requestWriteSuccessful)
					{
                        requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
				}
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Sensor Configuration", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

                System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteSensorConfiguration - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
            }
			return requestWriteSuccessful;
		}

		/// <summary>
		/// This function will write the Zone Stop Mode.
		/// </summary>
		/// <param name="changedZoneStopMode">Changes made to the Zone Stop Mode.</param>
		/// <returns>A bool indicating whether zone stop mode was successfully written to the controller.</returns>
		public bool WriteZoneStopMode(int changedZoneStopMode)
		{
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign changedZoneStopMode to the Zone Stop Mode of Edit Parameter.
				MainWindow.EditController.G3Parameters.ZoneStopMode = changedZoneStopMode;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Zone Stop Mode with Edit Parameter's.
				// If they are different then write them.
				if (MainWindow.MyZoneController.G3Parameters.ZoneStopMode != MainWindow.EditController.G3Parameters.ZoneStopMode)
				{
					requestWriteSuccessful = WriteParameterInfo();
					if (requestWriteSuccessful)
					{
                        requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
				}
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Zone Stop Mode", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

                System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteZoneStopMode - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
            }
			return requestWriteSuccessful;
		}

		/// <summary>
		/// This function will write the Accumulation Delay.
		/// </summary>
		/// <param name="changedAccumulationDelay">Changes made to Accumaltion Delay.</param>
		/// <returns>A bool indicating whether zone accumulation delay was successfully written to the controller.</returns>
		public bool WriteAccumulationDelay(int changedAccumulationDelay)
		{
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign changedAccumulationDelay to the Accumulation Delay of Edit Parameter.
				MainWindow.EditController.G3Parameters.AccumulationDelay = changedAccumulationDelay;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Accumulation Delay with Edit Parameter's.
				// If they are different then write them.
				if (MainWindow.MyZoneController.G3Parameters.AccumulationDelay != MainWindow.EditController.G3Parameters.AccumulationDelay)
				{
					requestWriteSuccessful = WriteParameterInfo();
					if (requestWriteSuccessful)
					{
                        requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
				}
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Accumulation Delay", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

                System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteAccumulationDelay - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
            }
			return requestWriteSuccessful;
		}

		/// <summary>
		/// This function will write loading zone function info.
		/// </summary>
		/// <param name="startIndex">The Logic List Index of the starting special function.</param>		
		/// <param name="loadingTimer">The changed Loading Timer value.</param>
		/// <param name="timerChg">The array of changed special function timers.</param>
		/// <returns>A boolean indicating whether the loading Zone Function Parameteres were successfully written or not.</returns>
		public bool WriteLoadingZoneFunction(int startIndex, int loadingTimer, double[] timerChg)
		{
			// When the controller is offline, only OfflineController is changed and true is
			// returned with no write.
			bool functionPerformedSuccessfully = false;

			try
			{
				// Everytime you write a loadingZoneFunction the edit mode is turned on.
				MainWindow.EditMode = true;

				// for local use.
				ZoneController localController;

				// if controller is connected then,
				if (ZoneController.ControllerConnected)
				{
					// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
					MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);
					// Connected edits start from the controller's current values, so only the
					// loading zone fields and slots differ.
					localController = MainWindow.EditController;
				}
				else
				{
					// if controller is offline then.
					localController = MainWindow.OfflineController;
				}

				// Update the Loading Timer.
				localController.G3Parameters.LoadingTimer = loadingTimer;

				// If the length of loading zone is not zero, which means loading zone functionality will be on.
				if (loadingTimer != 0)
				{
					// Add the Loading zone special functions.
					if (ZoneController.ControllerConnected)
						MainWindow.EditController = AddLoadingZoneFunction(localController, timerChg);
					else
						MainWindow.OfflineController = AddLoadingZoneFunction(localController, timerChg);
				}
				else
				{
					// When the Loading Zone "Enable" is deselected.
					if (ZoneController.ControllerConnected)
						MainWindow.EditController = RemoveLoadingZoneFunction(localController);
					else
						MainWindow.OfflineController = RemoveLoadingZoneFunction(localController);
				}

				// if controller is connected then,
				if (ZoneController.ControllerConnected)
				{
					// Write Parameter 
					functionPerformedSuccessfully = WriteParameterInfo();
					// The whole edited parameter set is sent with no comparison against
					// MyZoneController, so a write happens even if nothing changed.
					if (functionPerformedSuccessfully)
					{
                        requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
                    MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Loading Zone Function", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

                    System.Threading.Thread.Sleep(0);
					MainWindow.controllerInfo.GetParameterInfo();
				}
				else
				{
					// Offline edits stay in OfflineController for later use; nothing is sent, so
					// success is reported.
					functionPerformedSuccessfully = true;
				}

                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Loading Zone Function", "WriteParameterInfo", "Successfull", DateTime.Now.ToString());
            }
			catch (Exception ex)
			{
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteLoadingZoneFunction - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
            }
			return functionPerformedSuccessfully;
		}

		/// <summary>
		/// This function will remove loading zone function and will reorder the special logic array so the special logic wont be overwritten.
		/// </summary>
		/// <param name="controller">The active controller.</param>
		/// <returns>The controller with the updated special functions.</returns>
		private ZoneController RemoveLoadingZoneFunction(ZoneController controller)
		{
			// Both branches apply the same shift. If neither condition matches (offline with
			// offlineControllerSelected not 1 or 2), no shift happens, but slots 2 and 3 are still
			// cleared below.
			if ((ZoneController.ControllerConnected && !MainWindow.IsEnhanced) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 1)) // If not Enhanced
			{
				// The two functions after the loading zone move down to the front. For example,
				// slots [L0, L1, A, B] become [A, B, empty, empty].
				for (int i = 0; i < 2; i++)
				{
					controller.G3Parameters.SetMask[i] = controller.G3Parameters.SetMask[i + 2];
					controller.G3Parameters.SetPattern[i] = controller.G3Parameters.SetPattern[i + 2];
					controller.G3Parameters.ClearMask[i] = controller.G3Parameters.ClearMask[i + 2];
					controller.G3Parameters.ClearPattern[i] = controller.G3Parameters.ClearPattern[i + 2];
					controller.G3Parameters.StateMask[i] = controller.G3Parameters.StateMask[i + 2];
					controller.G3Parameters.StatePattern[i] = controller.G3Parameters.StatePattern[i + 2];
					controller.G3Parameters.OutDelay[i] = controller.G3Parameters.OutDelay[i + 2];
					controller.G3Parameters.OutState[i] = controller.G3Parameters.OutState[i + 2];
					controller.G3Parameters.Flags[i] = controller.G3Parameters.Flags[i + 2];
					controller.G3Parameters.Timer[i] = controller.G3Parameters.Timer[i + 2];
				}
			}
			else if ((ZoneController.ControllerConnected && MainWindow.IsEnhanced) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 2)) // If Enhanced
			{
				// Remove Loading Zone
				for (int i = 0; i < 2; i++)
				{
					controller.G3Parameters.SetMask[i] = controller.G3Parameters.SetMask[i + 2];
					controller.G3Parameters.SetPattern[i] = controller.G3Parameters.SetPattern[i + 2];
					controller.G3Parameters.ClearMask[i] = controller.G3Parameters.ClearMask[i + 2];
					controller.G3Parameters.ClearPattern[i] = controller.G3Parameters.ClearPattern[i + 2];
					controller.G3Parameters.StateMask[i] = controller.G3Parameters.StateMask[i + 2];
					controller.G3Parameters.StatePattern[i] = controller.G3Parameters.StatePattern[i + 2];
					controller.G3Parameters.OutDelay[i] = controller.G3Parameters.OutDelay[i + 2];
					controller.G3Parameters.OutState[i] = controller.G3Parameters.OutState[i + 2];
					controller.G3Parameters.Flags[i] = controller.G3Parameters.Flags[i + 2];
					controller.G3Parameters.Timer[i] = controller.G3Parameters.Timer[i + 2];
				}
			}

			// clear remaining two spots in EditParameter array
			// in case there were more functions
			// than loading zone.
			for (int i = 2; i <= 3; i++)
			{
				controller.G3Parameters.SetMask[i] = 0;
				controller.G3Parameters.SetPattern[i] = 0;
				controller.G3Parameters.ClearMask[i] = 0;
				controller.G3Parameters.ClearPattern[i] = 0;
				controller.G3Parameters.StateMask[i] = 0;
				controller.G3Parameters.StatePattern[i] = 0;
				controller.G3Parameters.OutDelay[i] = 0;
				// 240 marks a slot as unused. AddLoadingZoneFunction only moves slots whose
				// OutState is not 240.
				controller.G3Parameters.OutState[i] = 240;
				controller.G3Parameters.Flags[i] = 0;
				controller.G3Parameters.Timer[i] = 0;
			}
			return controller;
		}

		/// <summary>
		/// This function will write the SpecialLogic Function for setting the Loading Zone.
		/// At the end of this function the given controller will have Loading Zone Special Logic Parameter.
		/// </summary>
		/// <param name="controller">The active controller.</param>
		/// <param name="timerChg">The array of changed special function timers.</param>
		/// <returns>A controller with the updated special logic parameters.</returns>
		private ZoneController AddLoadingZoneFunction(ZoneController controller, double[] timerChg)
		{
			// Only the enhanced controller (connected and IsEnhanced, or offline selection 2)
			// moves existing functions up. On the other controller, the loading zone blocks
			// overwrite slots from 0 with nothing moved.
			if ((ZoneController.ControllerConnected && MainWindow.IsEnhanced) || (!ZoneController.ControllerConnected && MainWindow.offlineControllerSelected == 2))
			{
				// Adjust the array.
				// We already have 2 Functions.
				// We want to Add 2 function to make it 4.
				for (int i = 0; i < 2; i++)
				{
					// Empty slots (OutState 240) are not moved. loadingZoneLoaded stops a repeat
					// call from copying the loading zone's own blocks over the functions already
					// moved to slots 2 and 3.
					if (controller.G3Parameters.OutState[i] != 240 && !MainWindow.loadingZoneLoaded)
					{
						controller.G3Parameters.SetMask[i + 2] = controller.G3Parameters.SetMask[i];
						controller.G3Parameters.SetPattern[i + 2] = controller.G3Parameters.SetPattern[i];
						controller.G3Parameters.ClearMask[i + 2] = controller.G3Parameters.ClearMask[i];
						controller.G3Parameters.ClearPattern[i + 2] = controller.G3Parameters.ClearPattern[i];
						controller.G3Parameters.StateMask[i + 2] = controller.G3Parameters.StateMask[i];
						controller.G3Parameters.StatePattern[i + 2] = controller.G3Parameters.StatePattern[i];
						controller.G3Parameters.OutDelay[i + 2] = controller.G3Parameters.OutDelay[i];
						controller.G3Parameters.OutState[i + 2] = controller.G3Parameters.OutState[i];
						controller.G3Parameters.Flags[i + 2] = controller.G3Parameters.Flags[i];
						controller.G3Parameters.Timer[i + 2] = controller.G3Parameters.Timer[i];
					}
				}
			}

			// Loop through all the Special logic Functions of Loading Zone and Update the parameters.
			int j = 0;
			// i only counts the blocks; j indexes both the source registers and the target slots,
			// starting at 0. NumOfBlocks must not exceed the number of slots (the other loops use
			// 0..3) or the number of Registers.
			for (int i = MainWindow.loadingZoneFuntionNumber; i < MainWindow.loadingZoneFuntionNumber + MainWindow.splLogicList[MainWindow.loadingZoneFuntionNumber].NumOfBlocks; i++)
			{
				controller.G3Parameters.SetMask[j] = MainWindow.splLogicList[MainWindow.loadingZoneFuntionNumber].Registers[j].SetMask;
				controller.G3Parameters.SetPattern[j] = MainWindow.splLogicList[MainWindow.loadingZoneFuntionNumber].Registers[j].SetPattern;
				controller.G3Parameters.ClearMask[j] = MainWindow.splLogicList[MainWindow.loadingZoneFuntionNumber].Registers[j].ClearMask;
				controller.G3Parameters.ClearPattern[j] = MainWindow.splLogicList[MainWindow.loadingZoneFuntionNumber].Registers[j].ClearPattern;
				controller.G3Parameters.StateMask[j] = MainWindow.splLogicList[MainWindow.loadingZoneFuntionNumber].Registers[j].StateMask;
				controller.G3Parameters.StatePattern[j] = MainWindow.splLogicList[MainWindow.loadingZoneFuntionNumber].Registers[j].StatePattern;
				controller.G3Parameters.OutDelay[j] = MainWindow.splLogicList[MainWindow.loadingZoneFuntionNumber].Registers[j].OutDelayPattern;
				controller.G3Parameters.OutState[j] = MainWindow.splLogicList[MainWindow.loadingZoneFuntionNumber].Registers[j].OutStatePattern;
				controller.G3Parameters.Flags[j] = MainWindow.splLogicList[MainWindow.loadingZoneFuntionNumber].Registers[j].Flags;
				j++;
			}

			for (int i = 0; i < 2; i++)
			{
				// Timers are taken from timerChg, not from the registers, and slots 0 and 1 are
				// set whatever NumOfBlocks is. timerChg needs at least two entries. Math.Round
				// rounds half to even: 2.5 becomes 2 and 3.5 becomes 4. A value outside the int
				// range makes Convert.ToInt32 throw; the caller catches and logs it.
				controller.G3Parameters.Timer[i] = Convert.ToInt32(Math.Round(timerChg[i]));
			}
			return controller;
		}


		/// <summary>
		/// This function will write unloading zone function info.
		/// </summary>		
		/// <param name="changedUnloadingTimer">The changed unloading timer.</param>
		/// <returns>A boolean indicating whether the unloading Zone Function Parameteres was successfully written or not.</returns>
		public bool WriteUnloadingZoneFunction(int changedUnloadingTimer)
		{
			bool unloadingFunctionSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// only add this if unloading function is being turned on.
				if (changedUnloadingTimer != 0)
				{
					// Accumulation delay is zeroed only when unloading is being enabled; disabling
					// leaves the current delay. The zero reaches the controller only if the
					// unloading timer also changed, because the write depends on that comparison
					// alone.
					MainWindow.EditController.G3Parameters.AccumulationDelay = 0;
				}

				// Changed the Unloading timer in the EditParameter 
				// Adding Unloading Zone
				MainWindow.EditController.G3Parameters.UnloadingTimer = changedUnloadingTimer;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Unloading Timer with Edit Parameter's.
				// If they are different then write parameters.
				if (MainWindow.MyZoneController.G3Parameters.UnloadingTimer != MainWindow.EditController.G3Parameters.UnloadingTimer)
				{
					unloadingFunctionSuccessful = WriteParameterInfo();
					if (unloadingFunctionSuccessful)
					{
						requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
					// Logged only when a write was attempted. The read-back below runs either way.
					MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Write Unloading Zone Function", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());
				}

				System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteUnloadingZoneFunction - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
			}
			return unloadingFunctionSuccessful;
		}


		/// <summary>
		/// This function will write auxiliary input mode.
		/// </summary>
		/// <param name="auxInputMode">Changed auxiliary input mode.</param>
		/// <param name="changedZoneStopPolarity">Changed Zone Stop Polarity.</param>
		/// <returns>A boolean indicating whether Auxiliary Input mode and Zone Stop Polarity Config was successfully written.</returns>
		public bool WriteAuxiliaryInputMode(int auxInputMode, int changedZoneStopPolarity)
		{
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign the edit parameters with changed values.
				MainWindow.EditController.Configuration.AuxInMode = auxInputMode;
				MainWindow.EditController.Configuration.ZoneStopPolarity = changedZoneStopPolarity;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Zone Stop Polaritywith Edit Parameter's.
				// If they are different then write the configs.
				if (MainWindow.MyZoneController.Configuration.ZoneStopPolarity != MainWindow.EditController.Configuration.ZoneStopPolarity)
				{
					// Polarity and aux input mode go out as separate commands, polarity first.
					// Each is sent only if it changed.
					requestWriteSuccessful = WriteZoneStopPolarityInfo();
					if (requestWriteSuccessful)
					{
						requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
					MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
						"Write Zone Stop Polarity", "WriteZoneStopPolarityInfo", requestStatus, DateTime.Now.ToString());
				}

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Auxiliary Input Mode with Edit Parameter's.
				// If they are different then write the auxiliary input mode.
				if (MainWindow.MyZoneController.Configuration.AuxInMode != MainWindow.EditController.Configuration.AuxInMode)
				{
					// This result overwrites the polarity result. When both are written, the
					// return value reflects only the aux input mode write.
					requestWriteSuccessful = WriteAuxInModeInfo();
					if (requestWriteSuccessful)
					{
						requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
					MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
						"Write Auxiliary Input Mode", "WriteAuxInModeInfo", requestStatus, DateTime.Now.ToString());
				}

				System.Threading.Thread.Sleep(0);
				// These are configuration values, so the configuration is read back rather than
				// the parameters.
				MainWindow.controllerInfo.GetConfigInfo();
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
					"WriteAuxiliaryInputMode - WriteToController", "WriteConfigInfo", ex.Message, DateTime.Now.ToString());
			}
			return requestWriteSuccessful;
		}

		/// <summary>
		/// This function will write auxiliary input mode.
		/// </summary>
		/// <param name="changedAuxInputMode">Changes made to the auxiliary input mode.</param>
		/// <returns>A boolean indicating whether Auxiliary Input Mode parameter was successfully written.</returns>
		public bool WriteAuxiliaryInputMode(int changedAuxInputMode)
		{
			bool requestWriteSuccessful = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign the edit parameters with changed values.
				MainWindow.EditController.Configuration.AuxInMode = changedAuxInputMode;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Auxiliary Input Mode with Edit Parameter's.
				// If they are different then write the auxiliary input mode.
				if (MainWindow.MyZoneController.Configuration.AuxInMode != MainWindow.EditController.Configuration.AuxInMode)
				{
					// Unlike the two-argument overload, this writes only the aux input mode and
					// leaves the zone stop polarity untouched.
					requestWriteSuccessful = WriteAuxInModeInfo();
					if (requestWriteSuccessful)
					{
						requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
					MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
						"Write Auxiliary Input Mode", "WriteAuxInModeInfo", requestStatus, DateTime.Now.ToString());
				}

				System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetConfigInfo();
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
					"WriteAuxiliaryInputMode - WriteToController", "WriteAuxInModeInfo", ex.Message, DateTime.Now.ToString());
			}
			return requestWriteSuccessful;
		}

		/// <summary>
		/// This function will write auxiliary output mode.
		/// </summary>
		/// <param name="auxiliaryOutputMode">Changes made to the auxiliary output mode.</param>
		/// <param name="changedTransOutPolarity">Changes made to the transport out polarity.</param>
		/// <param name="changedZoneBlockedStoppedPolarity">Changes made to the zone blocked stopped polarity.</param>
		/// <param name="changedCofigLogicOutPolarity">Changes made to the logic out polarity.</param>
		/// <returns>A boolean indicating whether the auxiliary output mode was successfully written to the controller.</returns>
		public bool WriteAuxiliaryOutputMode(int auxiliaryOutputMode, int changedTransOutPolarity, int changedZoneBlockedStoppedPolarity, int changedCofigLogicOutPolarity)
		{
			// The mode result and the polarity result are kept apart so either one can count as a
			// pass at the end.
			bool requestWriteSuccessful = false; // For Aux Output Mode
			bool requestWriteSuccessful2 = false; // For Aux Output Polarity
			bool requestWritePassed = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Assign the edit parameters with changed values.
				MainWindow.EditController.Configuration.AuxOutMode = auxiliaryOutputMode;

				// Compare the Controller's Default parameter config (MainWindow.MyZoneController)'s Auxiliary Output Mode with Edit Parameter's.
				// If they are different then write those.
				if (MainWindow.MyZoneController.Configuration.AuxOutMode != MainWindow.EditController.Configuration.AuxOutMode)
				{
					requestWriteSuccessful = WriteAuxOutModeInfo();
					if (requestWriteSuccessful)
					{
						requestStatus = "Successful";
					}
					else
					{
						requestStatus = "Failed";
					}
					MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
						"Write Auxiliary Output Mode", "WriteAuxOutModeInfo", requestStatus, DateTime.Now.ToString());
				}

				// Set and Compare the Transport Out Polarity
				if (auxiliaryOutputMode == 0)
				{
					// The polarity written depends on the new output mode: 0 uses the transport
					// out polarity, 1 the blocked/stopped polarity, 3 the logic out polarity. Any
					// other mode writes no polarity, and all three polarity arguments are ignored.
					MainWindow.EditController.Configuration.TransOutPolarity = changedTransOutPolarity;
					if (MainWindow.MyZoneController.Configuration.TransOutPolarity != MainWindow.EditController.Configuration.TransOutPolarity)
					{
						requestWriteSuccessful2 = WriteTransOutPolarityInfo();
						if (requestWriteSuccessful2)
						{
							requestStatus = "Successful";
						}
						else
						{
							requestStatus = "Failed";
						}
						MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
							"Write Auxiliary Output Mode", "WriteTransOutPolarityInfo", requestStatus, DateTime.Now.ToString());
					}
				}
				else if (auxiliaryOutputMode == 1)
				{
					MainWindow.EditController.Configuration.BlockedStoppedPolarity = changedZoneBlockedStoppedPolarity;
					if (MainWindow.MyZoneController.Configuration.BlockedStoppedPolarity != MainWindow.EditController.Configuration.BlockedStoppedPolarity)
					{
						requestWriteSuccessful2 = WriteBlockedStoppedPolarityInfo();
						if (requestWriteSuccessful2)
						{
							requestStatus = "Successful";
						}
						else
						{
							requestStatus = "Failed";
						}
						MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
							"Write Auxiliary Output Mode", "WriteBlockedStoppedPolarityInfo", requestStatus, DateTime.Now.ToString());
					}
				}
				else if (auxiliaryOutputMode == 3)
				{
					MainWindow.EditController.Configuration.LogicOutPolarity = changedCofigLogicOutPolarity;
					if (MainWindow.MyZoneController.Configuration.LogicOutPolarity != MainWindow.EditController.Configuration.LogicOutPolarity)
					{
						requestWriteSuccessful2 = WriteLogicOutPolarityInfo();
						if (requestWriteSuccessful2)
						{
							requestStatus = "Successful";
						}
						else
						{
							requestStatus = "Failed";
						}
						MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
							"Write Auxiliary Output Mode", "WriteLogicOutPolarityInfo", requestStatus, DateTime.Now.ToString());
					}
				}

				System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetConfigInfo();
				// True if either the mode write or the polarity write succeeded, so one failed
				// write can still return true. False if nothing changed.
				if (requestWriteSuccessful || requestWriteSuccessful2)
				{
					requestWritePassed = true;
				}
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
					"WriteAuxiliaryOutputMode - WriteToController", "WriteAuxOutModeInfo", ex.Message, DateTime.Now.ToString());
			}
			return requestWritePassed;
		}


		/// <summary>
		/// This function will change one or more special logic timers.
		/// </summary>
		/// <param name="timer">The array of changed special function timers.</param>
		/// <returns>A boolean indicating whether the parameters were successfully written to controller.</returns>
		internal bool ChangeSpecialLogicTimers(int[] timer)
		{
			// EditController is not refreshed from MyZoneController first. Any other pending edits
			// already in EditController are written along with the timers.
			bool requestWriteSuccessful = false;

			try
			{
				for (int j = 0; j <= 3; j++)
				{
					// timer must have at least four entries. A shorter array throws
					// IndexOutOfRangeException, which is caught and logged below.
					MainWindow.EditController.G3Parameters.Timer[j] = timer[j];
					if (MainWindow.EditController.G3Parameters.Timer[j] != MainWindow.MyZoneController.G3Parameters.Timer[j])
					{
						// Each timer that differs triggers a full write of the whole parameter
						// set. If timers 0 and 2 differ, two writes are made and only the second
						// result is returned. MyZoneController is not reread between writes, so
						// every comparison uses the values from before the first write.
						requestWriteSuccessful = WriteParameterInfo();

						// status message
						if (requestWriteSuccessful)
						{
							requestStatus = "Successful";
						}
						else
						{
							requestStatus = "Failed";
						}
						MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, 
							"Change Special Logic Timers", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());
					}
				}

				System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
					"ChangeSpecialLogicTimers - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
			}
			return (requestWriteSuccessful);
		}

		/// <summary>
		/// This fuction will remove an active special logic function.
		/// </summary>
		/// <param name="startIndex">The Logic List Index of the function to be deleted.</param>
		/// <returns>A boolean indicating whether the special function was succesfully deleted or not.</returns>
		public bool RemoveSpecialLogicFunction(int startIndex)
		{
			bool specialFunctionDeletedSuccessfully = false;

			try
			{
				// Copy the Controller's Default parameter config (MainWindow.MyZoneController) to the Edit Parameter (MainWindow.EditController).
				MainWindow.EditController = MainWindow.copyInfo.CopyParameters(MainWindow.MyZoneController, MainWindow.EditController);

				// Arrays are reference types, so clearing slots through g3Parameters changes the
				// same arrays EditController holds.
				G3Parameters g3Parameters = MainWindow.EditController.G3Parameters;

				// Loop from Starting Special Logic Function till the end array.
				// The end function is the last one.
				// Clearing the special functions.
				for (int i = startIndex; i <= 3; i++)
				{
					// Slots from startIndex through 3 are cleared. With startIndex 1, slots 1, 2
					// and 3 are emptied. A startIndex above 3 clears nothing, but the write below
					// still runs. A negative startIndex throws and is logged.
					g3Parameters.SetMask[i] = 0;
					g3Parameters.SetPattern[i] = 0;
					// OutState 240 is the value the loading zone code treats as an unused slot, so
					// cleared slots must use it rather than 0.
					g3Parameters.ClearMask[i] = 0;
					g3Parameters.ClearPattern[i] = 0;
					g3Parameters.StateMask[i] = 0;
					g3Parameters.StatePattern[i] = 0;
					g3Parameters.OutDelay[i] = 0;
					g3Parameters.OutState[i] = 240;
					g3Parameters.Flags[i] = 0;
					g3Parameters.Timer[i] = 0;
				}

				// Write the parameters to zone controller.
				specialFunctionDeletedSuccessfully = WriteParameterInfo();
				// The write always runs here, with no comparison against MyZoneController.
				if (specialFunctionDeletedSuccessfully)
				{
					requestStatus = "Successful";
				}
				else
				{
					requestStatus = "Failed";
				}
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, 
					"Remove Special Logic Function", "WriteParameterInfo", requestStatus, DateTime.Now.ToString());

				System.Threading.Thread.Sleep(0);
				MainWindow.controllerInfo.GetParameterInfo();
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum,
					"RemoveSpecialLogicFunction - WriteToController", "WriteParameterInfo", ex.Message, DateTime.Now.ToString());
			}
			return (specialFunctionDeletedSuccessfully);
		}

		/// <summary>
		/// This function writes the edited controller parameters to controller.
		/// </summary>
		/// <returns>A boolean indicating whether the controller parameters were successfully written or not.</returns>
		public bool WriteParameterInfo()
		{
			try
			{
				// Write parameters to the controller.
				bool functionPerformedSuccessfully = MainWindow.EditController.G3Parameters.WriteParameterInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);

				// If the write failed because the remote controller timed out, reset to the local controller.
				if (!functionPerformedSuccessfully && ZoneController.SendReceive.RemoteTimeOut)
				{
					// The reset happens only on a failed write with RemoteTimeOut set; other
					// failures leave the addresses as they are.
					MainWindow.controllerInfo.ResetToLocal();
				}
				return functionPerformedSuccessfully;
			}
			catch (Exception ex)
			{
				// An exception returns false without the reset to local.
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteParameterInfo - WriteToController", " ", ex.Message, DateTime.Now.ToString());
				return false;
			}
		}



		/// <summary>
		/// This function writes the IOP info for Configuration.
		/// </summary>
		public void WriteIOPInfo()
		{
			// No result is returned; a failed write shows only if the call throws.
			try
			{
				// write the IOPInfo to controller.
				// Calls the method in Configuration.cs Class.
				MainWindow.EditController.Configuration.WriteIOPInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteIOPInfo - WriteToController", " ", ex.Message, DateTime.Now.ToString());
			}
		}

		/// <summary>
		/// This function writes the AuxOut Polarity Information.
		/// </summary>
		public void WriteAuxOutPolarityInfo()
		{
			try
			{
				// write the auxpolarityInfo to controller.
				// Calls the method in Configuration.cs Class.
				MainWindow.EditController.Configuration.WriteAuxOutPolarityInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteAuxOutPolarityInfo - WriteToController", " ", ex.Message, DateTime.Now.ToString());
			}
		}

		/// <summary>
		/// This function writes the Transport Out Polarity.
		/// </summary>
		/// <returns></returns>
		public bool WriteTransOutPolarityInfo()
		{
			try
			{
				// write the Transport Out Polarity Info to controller.
				// Calls the method in Configuration.cs Class.
				return MainWindow.EditController.Configuration.WriteTransOutPolarityInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteTransOutPolarityInfo - WriteToController", " ", ex.Message, DateTime.Now.ToString());
				return false;
			}
		}

		/// <summary>
		/// This function writes the Blocked Stopped Polarity.
		/// </summary>
		/// <returns></returns>
		public bool WriteBlockedStoppedPolarityInfo()
		{
			try
			{
				// Write the Zone Blocked Stopped Polarity.
				// Calls the method in Configuration.cs Class.
				return MainWindow.EditController.Configuration.WriteBlockedStoppedPolarityInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteBlockedStoppedPolarityInfo - WriteToController", " ", ex.Message, DateTime.Now.ToString());
				return false;
			}
		}


		/// <summary>
		/// This function writes the Logic Out Polarity.
		/// </summary>
		/// <returns></returns>
		public bool WriteLogicOutPolarityInfo()
		{
			try
			{
				// Write the Logic Out Polarity.
				// Calls the method in Configuration.cs Class.
				return MainWindow.EditController.Configuration.WriteLogicOutPolarityInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteLogicOutPolarityInfo - WriteToController", " ", ex.Message, DateTime.Now.ToString());
				return false;
			}
		}

		/// <summary>
		/// This function writes the Zone Stop Polarity.
		/// </summary>
		/// <returns></returns>
		public bool WriteZoneStopPolarityInfo()
		{
			try
			{
				// Write the Zone Stop Polarity.
				// Calls the method in Configuration.cs Class.
				return MainWindow.EditController.Configuration.WriteZoneStopPolarityInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteZoneStopPolarityInfo - WriteToController", " ", ex.Message, DateTime.Now.ToString());
				return false;
			}
		}

		/// <summary>
		/// This function writes the Aux In Mode.
		/// </summary>
		/// <returns></returns>
		public bool WriteAuxInModeInfo()
		{
			try
			{
				// write the Config.AuxInMode to controller.
				// Calls the method in Configuration.cs Class.
				return MainWindow.EditController.Configuration.WriteAuxInModeInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteAuxInModeInfo - WriteToController", " ", ex.Message, DateTime.Now.ToString());
				return false;
			}
		}

		/// <summary>
		/// This function writes the Aux Out Mode.
		/// </summary>
		/// <returns></returns>
		public bool WriteAuxOutModeInfo()
		{
			try
			{
				// write the Config.AuxOutMode to controller.
				// Calls the method in Configuration.cs Class.
				return MainWindow.EditController.Configuration.WriteAuxOutModeInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteAuxOutModeInfo - WriteToController", " ", ex.Message, DateTime.Now.ToString());
				return false;
			}
		}

		/// <summary>
		/// This function enables/disables the clone protection feature in the 
		/// controllero ensure that only the controller model appropriate 
		/// software can be loaded from a flash drive and then run.  
		/// Do not allow the software to run on a controller if the 
		/// software isn't designed to run on that type of controller 
		/// (due to an error or mis-match).
		/// </summary>
		/// <param name="changedCloneProtection">The changed value of CloneProtection Type.</param>
		/// <returns>A boolean indicating whether the Clone Protection Feature was successfully enabled/disabled or not.</returns>
		public bool EnableDisableCloneProtection(int changedCloneProtection)
		{
			// The new value goes straight into MyZoneController, not EditController, and
			// WriteCloneProtectionInfo sends it from there. MyZoneController therefore holds the
			// value before the controller confirms it. The read-back below restores the real value
			// even when the write fails. If an exception is thrown before the read-back, the
			// unconfirmed value stays in MyZoneController.
			try
			{
				// Copied the changed value to MyZoneController which keeps the Current value of controller.
				MainWindow.MyZoneController.Configuration.CloneProtection = changedCloneProtection;

				// Write Clone Protection Info to Controller.
				bool functionPerformedSuccessfully = WriteCloneProtectionInfo();

				// Read back the controller values so the whole program can be sync with the new value.
				MainWindow.controllerInfo.GetConfigInfo();
				// The read-back above runs whether or not the write succeeded.
				return functionPerformedSuccessfully;
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "EnableDisableCloneProtection - WriteToController", " ", ex.Message, DateTime.Now.ToString());
				return false;
			}
		}

		/// <summary>
		/// This function writes the Clone protection Info.
		/// </summary>
		/// <returns></returns>
		private bool WriteCloneProtectionInfo()
		{
			// Sends from MyZoneController, unlike the other writers, which all send from
			// EditController.
			try
			{
				// write the Config.CloneProtection to controller.
				// Calls the method in Configuration.cs Class.
				return MainWindow.MyZoneController.Configuration.WriteCloneProtectionInfo(MainWindow.LocalAddress, MainWindow.RemoteAddress);
			}
			catch (Exception ex)
			{
				MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteCloneProtectionInfo - WriteToController", " ", ex.Message, DateTime.Now.ToString());
				return false;
			}
		}

	}
}
