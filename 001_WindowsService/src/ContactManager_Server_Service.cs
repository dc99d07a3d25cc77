using System;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Security.Policy;
using System.ServiceProcess;
using System.ComponentModel;
using System.Configuration.Install;
using System.IO;

using static myCustomer.ContactServerMgnt;
using Library.Tool;

namespace WindowsService
{
	class WindowsService : ServiceBase
	{

#region FIELDS

		private static String gCAM = "Contact Manager";
		private static String gCAM_SERVER = gCAM + " Server";
		private static String gCAM_SERVICE = gCAM + " Service";

		private String myLogPath = String.Empty;
		private String theDataPath = String.Empty;
		private LogRecord myLogs;
		private ContactServer theContactServer = null;

#endregion FIELDS


#region IMPLEMENTATION

		public Boolean SetDefaultPath()
		{
			Boolean retVal = false;
			try
			{
				// An existing data path short-circuits the method, so calling it again is cheap
				// and never rebuilds the Log or Backup folders.
				if (Directory.Exists(theDataPath))
				{
					return true;
				}
				// Folders nest as CommonApplicationData\CompanyName\Contact Manager Server, with
				// Backup, Log, Language and www under it; each level is adopted only if it exists
				// after creation, so a failed create keeps the parent as the data path.
				String strCommonData = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
				if (Directory.Exists(strCommonData))
				{
					theDataPath = strCommonData;

					String strTemp;
					// An empty CompanyName skips that level, giving CommonApplicationData\Contact
					// Manager Server.
					if (!String.IsNullOrEmpty(ApplicationDetails.CompanyName))
					{
						strTemp = theDataPath + "\\" + ApplicationDetails.CompanyName;
						if (!Directory.Exists(strTemp))
						{
							Directory.CreateDirectory(strTemp);
						}
						if (Directory.Exists(strTemp))
						{
							theDataPath = strTemp;
						}
					}

					strTemp = theDataPath + "\\" + gCAM_SERVER;
					if (!Directory.Exists(strTemp))
					{
						Directory.CreateDirectory(strTemp);
					}
					if (Directory.Exists(strTemp))
					{
						theDataPath = strTemp;
					}

					strTemp = theDataPath + "\\Backup";
					if (!Directory.Exists(strTemp))
					{
						Directory.CreateDirectory(strTemp);
					}

					// myLogPath is set only here, so if CommonApplicationData is missing it stays
					// empty and OnStart falls back to the event log.
					myLogPath = theDataPath + "\\Log";
					if (!Directory.Exists(myLogPath))
					{
						Directory.CreateDirectory(myLogPath);
					}

					strTemp = theDataPath + "\\Language";
					if (!Directory.Exists(strTemp))
					{
						Directory.CreateDirectory(strTemp);
					}

					strTemp = theDataPath + "\\www\\";
					if (!Directory.Exists(strTemp))
					{
						Directory.CreateDirectory(strTemp);
					}

					// True only when CommonApplicationData exists; a failed subfolder creation
					// throws into the catch and returns false.
					retVal = true;
				}
			}
			catch (System.Exception ex) //catch
			{
				EventLog.Source = gCAM_SERVER;
				EventLog.WriteEntry("Operation failed to set default directories" + ex.ToString(), EventLogEntryType.Error);
			} //catch
			return retVal;
		} // SetDefaultPath

		public WindowsService()
		{
			try
			{
				this.ServiceName = gCAM_SERVICE;
				// Source and Log must be set before any WriteEntry from the catch blocks in this
				// class.
				EventLog.Source = gCAM_SERVER;
				EventLog.Log = gCAM;
				CanHandlePowerEvent = true;
				CanHandleSessionChangeEvent = true;
				CanPauseAndContinue = true;
				CanShutdown = true;
				CanStop = true;

				// Creating an event source needs administrative rights; if it throws, the catch
				// still logs, and SetDefaultPath is skipped so the data path stays empty.
				if (!System.Diagnostics.EventLog.SourceExists(gCAM_SERVER))
				{
					System.Diagnostics.EventLog.CreateEventSource(gCAM_SERVER, gCAM);
				}

				// Runs in the constructor so myLogPath and theDataPath are ready before OnStart.
				SetDefaultPath();
			}
			catch (System.Exception ex) //catch
			{
				EventLog.Source = gCAM_SERVER;
				EventLog.WriteEntry("Operation failed to initialize Service" + ex.ToString(), EventLogEntryType.Error);
			} //catch
		} // WindowsService

#endregion IMPLEMENTATION


#region ACCESS

		/// <summary>
		/// Launches Contact Manager Server as a service.
		/// </summary>
		/// Logs product and system information, then runs the service unless it is already in use.
		/// <param name="rawArgs">Receive input parameters from either from the command line or from the properties of a service.</param>
		/// <returns>0 means no errors during the service; 1 means errors are found.</returns>
		private static int Main(string[] rawArgs)
		{
			int result = 1;
			DetectUsing appUsing = null;
			LogRecord appLogs = null;

			try //try1
			{
				// Try main
				try //try main
				{
					String strLogPath = "";
					try //try for log
					{
						// The log path is built from CompanyName and ProductTitle, while
						// SetDefaultPath uses CompanyName and the fixed server folder name, so the
						// two can point at different folders; e.g. a ProductTitle other than
						// "Contact Manager Server" sends this file elsewhere.
						strLogPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
								  + "\\" + ApplicationDetails.CompanyName
								  + "\\" + ApplicationDetails.ProductTitle + "\\Log\\"
								  + gCAM_SERVICE.Replace(" ", "") + ".txt";
					} //try for log
					catch (System.Exception ex) //catch
					{
						// appLogs is still null here, so logging in this catch would itself throw
						// and be caught by the outer catch, which then writes to the console.
						appLogs.LogIt("Setting log file operation failed: " + strLogPath + "][" + ex.ToString(),
									  true, false);
					} //catch

					// Created even if strLogPath stayed empty after a failure above; what
					// LogRecord does with an empty path depends on LogRecord.
					appLogs = new LogRecord(strLogPath, gCAM_SERVER, gCAM, "SERVICE");
					if (appLogs != null)
					{
						appLogs.LogIt("Starting program: " + System.Environment.CommandLine, false, false);
						for (Int32 i = 0; i < rawArgs.Length; ++i)
						{
							appLogs.LogIt("Argument[" + i + "] = " + rawArgs[i], false, false);
						}

						try //try arguments
						{
							appLogs.LogIt("Product title = " + ApplicationDetails.ProductTitle, false, false);
							appLogs.LogIt("Product version = " + ApplicationDetails.ProductVersion, false, false);
							appLogs.LogIt("Product name = " + ApplicationDetails.ProductName, false, false);
							appLogs.LogIt("Product description = " + ApplicationDetails.ProductDescription, false,
										  false);
							appLogs.LogIt("Product copyrights = " + ApplicationDetails.CopyRightsDetail, false,
										  false);
							appLogs.LogIt("Company name = " + ApplicationDetails.CompanyName, false, false);
						} //try arguments
						catch (System.Exception ex) //catch
						{
							appLogs.LogIt("Sending product information to log file operation failed: " + ex.ToString(),
										  true, false);
						} //catch
						try //try system information
						{
							appLogs.LogIt("Machine Name: " + System.Environment.MachineName, false, false);
							appLogs.LogIt("User Name: " + System.Environment.UserName, false, false);
							appLogs.LogIt("User Domain Name: " + System.Environment.UserDomainName, false, false);
							appLogs.LogIt("OS Version: " + System.Environment.OSVersion.ToString(), false, false);
							appLogs.LogIt("64 Bit Operating System: " + System.Environment.Is64BitOperatingSystem.ToString(),
										  false, false);
							appLogs.LogIt("Common Documents: " + Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments),
										  false, false);
							appLogs.LogIt("Application Data: " + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
										  false, false);
							appLogs.LogIt("Local Application Data: " + Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
										  false, false);
							appLogs.LogIt("Common Application Data: " + Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
										  false, false);
						} //try system information
						catch (System.Exception ex) //catch
						{
							appLogs.LogIt("Sending system information to log file operation failed: " + ex.ToString(), true, false);
						} //catch


						// ApplicationSecurityInfo class is used here.
						if (appLogs != null)
						{
							// Print the application information.
							try //try application information
							{
								if (AppDomain.CurrentDomain.ActivationContext != null)
								{
									appLogs.LogIt("Full name = " + AppDomain.CurrentDomain.ActivationContext.Identity.FullName, false, false);
									appLogs.LogIt("Code base = " + AppDomain.CurrentDomain.ActivationContext.Identity.CodeBase, false, false);


									ApplicationSecurityInfo info = new ApplicationSecurityInfo(AppDomain.CurrentDomain.ActivationContext);
									if (info != null)
									{
										appLogs.LogIt("ApplicationId.Name property = " + info.ApplicationId.Name, false, false);
										appLogs.LogIt("ApplicationId.Culture property = " + info.ApplicationId.Culture, false, false);
										appLogs.LogIt("ApplicationId.ProcessorArchitecture property = " + info.ApplicationId.ProcessorArchitecture, false, false);
										appLogs.LogIt("ApplicationId.Version property = " + info.ApplicationId.Version.Major + "." + info.ApplicationId.Version.Minor
													  + "." + info.ApplicationId.Version.MinorRevision + "." + info.ApplicationId.Version.Revision, false, false);
									}
								} // if (AppDomain.CurrentDomain.ActivationContext != null)
								else
								{
									appLogs.LogIt("The App Domain has no activation context.", false, false);
								}
							} //try application information
							catch (System.Exception ex) //catch
							{
								appLogs.LogIt("Sending application information to log file operation failed: " + ex.ToString(),
											  true, false);
							} //catch
						} //if (appLogs != null)
					} // if (appLogs != null)

					// The service only runs when CheckUsing reports the program is not already in
					// use, so a second instance exits with code 1.
					appUsing = new DetectUsing();
					if (appUsing != null)
					{
						if (!appUsing.CheckUsing())
						{
							// ServiceBase.Run blocks until the service stops; result becomes 0
							// only after that return, so a throw from Run leaves the exit code at
							// 1.
							ServiceBase.Run(new WindowsService());
							result = 0;
						}
						else
						{
							if (appLogs != null)
							{
								appLogs.LogIt("Starting service operation failed. Unable to start it.", true, false);
							}
						}
					}
					else
					{
						if (appLogs != null)
						{
							appLogs.LogIt("Unable to start service. Default operation failed.", false, true);
						}
					}
				} //try main
				catch (System.Exception ex) //catch
				{
					if (appLogs != null)
					{
						appLogs.LogIt("Operation failed to start " + gCAM_SERVICE + ": " + ex.ToString(), true, false);
					}
					else
					{
						Console.WriteLine("Operation failed to start Service: {0}", ex.ToString());
					}
				} //catch
			} //try1
			finally
			{
				appUsing = null;
				appLogs = null;
			}
			// The exit code is set on Environment as well as returned, so both paths report the
			// same value.
			Environment.ExitCode = result;
			return Environment.ExitCode;
		} // Main

		/// <summary>In charge of cleaning program environment things while program is terminated</summary>
		///
		/// Clean things like releasing resources or shutting down threads when Dispose is called.
		/// <param name="disposing">Indicate managed resource (true) or unmanaged resource (false).</param>
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (myLogs != null)
				{
					myLogs.Dispose();
				}
				base.Dispose(disposing);
			}
			catch (System.Exception ex) //catch
			{
				Console.WriteLine("Operation failed to dispose Service: {0}", ex.ToString());
			} //catch
		} // Dispose

		/// <summary>Launches Contact Manager Server as a service.</summary>
		///
		/// Creates the service log and starts the contact server from the data folder.
		/// <param name="args">Receive input parameters from either from the command line or from the properties of a service.</param>
		protected override void OnStart(string[] args)
		{
			try //try1
			{
				base.OnStart(args);

				// The log is opened once; a restart through OnStart reuses the existing LogRecord.
				if ((myLogs == null) && (Directory.Exists(myLogPath)))
				{
					myLogs = new LogRecord(myLogPath + "\\" + gCAM_SERVER.Replace(" ", "") + ".txt",
										   gCAM_SERVER, gCAM, "SERVER");
				}

				if (myLogs != null)
				{
					myLogs.LogIt(gCAM_SERVICE + " is started.", false, false);
					myLogs.LogIt(String.Format("Using {0} with the main folder: {1}", gCAM_SERVER, myLogPath), false, true);
				}
				else
				{
					EventLog.Source = gCAM_SERVER;
					System.Diagnostics.EventLog.WriteEntry(gCAM_SERVICE + " is started:", String.Format("Using {0} from the main folder: {1}", gCAM_SERVER, theDataPath), EventLogEntryType.Information);
				}

				// The server object is created once and reused across start, pause and continue.
				if (theContactServer == null)
				{
					theContactServer = new ContactServer(true, theDataPath, ApplicationDetails.ProductTitle, true);
				}

				if (theContactServer != null)
				{
					string strMessage = "";
					EventLogEntryType myEntryType = EventLogEntryType.Information;
					Boolean bolError = false;
					// A false return is reported as an error but the service still counts as
					// started with the control manager.
					if (theContactServer.StartServer(true, null, -1))
					{
						strMessage = gCAM_SERVER + " is launched.";
					}
					else
					{
						bolError = true;
						myEntryType = EventLogEntryType.Error;
						strMessage = gCAM_SERVER + " is not started.";
					}
					if (myLogs != null)
					{
						myLogs.LogIt(strMessage, bolError, true);
					}
					else
					{
						EventLog.Source = gCAM_SERVER;
						System.Diagnostics.EventLog.WriteEntry(strMessage, theDataPath, myEntryType);
					}
				} // if (theContactServer != null)
				else
				{
					EventLog.Source = gCAM_SERVER;
					System.Diagnostics.EventLog.WriteEntry("Null Object.", "Unable to start " + gCAM_SERVER + ": " + theDataPath,EventLogEntryType.Warning);
				}
			} //try1
			catch (System.Exception ex) //catch
			{
				EventLog.Source = gCAM_SERVER;
				System.Diagnostics.EventLog.WriteEntry("Operation failed to start Service:", ex.ToString(), EventLogEntryType.Error);
			} //catch
		} // OnStart

		/// <summary>Stops Contact Manager Server.</summary>
		protected override void OnStop()
		{
			try
			{
				// theContactServer is null if OnStart failed before creating it; the resulting
				// exception is caught and written to the event log.
				theContactServer.StopServer(false);
				base.OnStop();
				if (myLogs != null)
				{
					myLogs.LogIt(gCAM_SERVER + ": service is stopped.", false, false);
				}
			}
			catch (System.Exception ex) //catch
			{
				EventLog.Source = gCAM_SERVER;
				EventLog.WriteEntry("Operation failed to stop Service." + ex.ToString(), EventLogEntryType.Error);
			} //catch
		} // OnStop

		/// <summary>Suspends Contact Manager Server temporarily.</summary>
		protected override void OnPause()
		{
			try
			{
				// Pause fully stops the server; OnContinue starts it again with the same arguments
				// OnStart used.
				theContactServer.StopServer(false);
				base.OnPause();
				if (myLogs != null)
				{
					myLogs.LogIt(gCAM_SERVER + ": service is paused.", false, false);
				}
			}
			catch (System.Exception ex) //catch
			{
				EventLog.Source = gCAM_SERVER;
				EventLog.WriteEntry("Operation failed to pause Service." + ex.ToString(), EventLogEntryType.Error);
			} //catch
		} // OnPause

		/// <summary>Resumes Contact Manager Server.</summary>
		protected override void OnContinue()
		{
			try
			{
				base.OnContinue();
				// The start result is not checked here, so "restarted" is logged even if
				// StartServer returns false.
				theContactServer.StartServer(true, null, -1);
				if (myLogs != null)
				{
					myLogs.LogIt(gCAM_SERVER + ": service is restarted.", false, false);
				}
			}
			catch (System.Exception ex) //catch
			{
				// log Event
				EventLog.Source = gCAM_SERVER;
				EventLog.WriteEntry("Operation failed to continue Service." + ex.ToString(), EventLogEntryType.Error);
			} //catch
		} // OnContinue

		/// <summary>Terminates Contact Manager Server.</summary>
		protected override void OnShutdown()
		{
			try
			{
				// Shutdown reuses the stop path, then closes the shared library log before handing
				// over to the base class.
				OnStop();
				LibraryGlobal.LogEventManagement.CloseLog(null, null);
				base.OnShutdown();
			}
			catch (System.Exception ex) //catch
			{
				// Log Event
				EventLog.Source = gCAM_SERVER;
				EventLog.WriteEntry("Operation failed to shutdown Service." + ex.ToString(), EventLogEntryType.Error);
			} //catch
		} // OnShutdown

		/// <summary>Handles a custom service command received from the service control manager.</summary>
		/// <param name="command">Custom command integer.</param>
		protected override void OnCustomCommand(int command)
		{
			try
			{
				base.OnCustomCommand(command);
			}
			catch (System.Exception ex) //catch
			{
				// Log Event
				EventLog.Source = gCAM_SERVER;
				EventLog.WriteEntry("Operation failed to push Service command." + ex.ToString(), EventLogEntryType.Error);
			} //catch
		} // OnCustomCommand

		/// <summary>When power status is changing, such as Suspend operation or Battery power condition, OnPowerEvent is called as initiated from the operation system.</summary>
		/// <param name="powerStatus">Power status received from the operation system.</param>
		/// <returns> Return if power event is successfully handled, boolean true is the successful indicator.</returns>
		protected override bool OnPowerEvent(PowerBroadcastStatus powerStatus)
		{
			try
			{
				if (myLogs != null)
				{
					myLogs.LogIt(gCAM_SERVER + ": power event is received.", false, false);
				}
				// Logging happens before the base call so every power event is recorded, whatever
				// the base returns.
				return base.OnPowerEvent(powerStatus);
			}
			catch (System.Exception ex) //catch
			{
				// Log Event
				EventLog.Source = gCAM_SERVER;
				EventLog.WriteEntry("Operation failed to push power event to Service." + ex.ToString(), EventLogEntryType.Error);
				// Returning false on failure tells the system the power event was not handled.
				return false;
			} //catch
		} // OnPowerEvent

		/// <summary>When terminal session is disconnected, reconnected, logging off and on, OnSessionChange is called as initiated from the operation system.</summary>
		/// <param name="changeDescription">Session changed description received from the operation system.</param>
		protected override void OnSessionChange(SessionChangeDescription changeDescription)
		{
			try
			{
				base.OnSessionChange(changeDescription);
			}
			catch(System.Exception ex) //catch
			{
				// Log Event
				EventLog.Source = gCAM_SERVER;
				EventLog.WriteEntry("Operation failed to push session changing to Service." + ex.ToString(), EventLogEntryType.Error);
			} //catch
		} // OnSessionChange

#endregion ACCESS
	} // class WindowsService


	/// <summary>
	/// RunInstaller lets installation tools find this installer in the assembly.
	/// </summary>
	[RunInstaller(true)]
	public class WindowsServiceInstaller : Installer
	{
		public WindowsServiceInstaller()
		{
			try //try service installer
			{
				// Create instance of ServiceProcessInstaller class to change the information of a service in Installer properties.
				ServiceProcessInstaller processInstaller = new ServiceProcessInstaller();
				// Allocate process installer.
				if (processInstaller != null)
				{
					// LocalSystem needs no credentials, so Username and Password stay null.
					processInstaller.Account = ServiceAccount.LocalSystem;
					processInstaller.Username = null;
					processInstaller.Password = null;

					// Allocate service installer.
					ServiceInstaller serviceInstaller = new ServiceInstaller();
					// Both service names below must match gCAM_SERVICE and gCAM_SERVER in
					// WindowsService, or the control manager would register a name the service
					// does not report.
					if (processInstaller != null)
					{
						// Set installer display name in service.
						serviceInstaller.DisplayName = "Contact Manager Server";
						// Set installer service description in service.
						serviceInstaller.Description = "Address Book Management and Customer Relationship - Server Program";
						// Set installer start mode in service.
						serviceInstaller.StartType = ServiceStartMode.Automatic;
						// Disable delayed auto start mode in service.
						serviceInstaller.DelayedAutoStart = false;
						// Set service name in service control manager.
						serviceInstaller.ServiceName = "Contact Manager Service";

						// Add process installer into installers.
						Installers.Add(processInstaller);
						// Add service installer into installers.
						Installers.Add(serviceInstaller);
					} // if (processInstaller != null)
					else
					{
						Console.WriteLine("Unable to allocate Service Installer.");
					}
				} //if (processInstaller != null)
				else
				{
					Console.WriteLine("Unable to allocate Process Installer.");
				}
			} //try service installer
			catch (System.Exception ex) //catch
			{
				Console.WriteLine("Operation failed to install Service: {0}", ex.ToString());
			} //catch
		} // WindowsServiceInstaller
	} // class WindowsServiceInstaller
} // namespace WindowsService
