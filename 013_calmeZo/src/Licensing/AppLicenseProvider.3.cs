/*
 * Timer callbacks that enforce license limits. One compares the stored last-seen time with an
 * expiry date, one adds up calendar days of use, and one counts runs. Each tick runs under
 * AppLicenseProvider.LockObject, updates and saves its license record through SaveRecord, and
 * raises its failure count at most once per instance when its limit is passed. When the failure
 * rule is met, it records an expired action in the host context and saves that state by key
 * source. It then disposes its timer, may show a message built from tokens, and with Flag43 set
 * disables the main window and ends the process.
 */
using System.ComponentModel;
using System.Threading;
using System.Security.Cryptography;
using System.Runtime.CompilerServices;
using System.Diagnostics;
using System;
using System.ServiceProcess;
using System.Security.Cryptography.X509Certificates;
using Serilog;
using Newtonsoft.Json;
using System.IO.Compression;

namespace Licensing {
	internal partial class AppLicenseProvider : LicenseProvider {

		private partial class PayloadLoader
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OnCheckTick(object e)
			{
				string msg;
				lock(AppLicenseProvider.LockObject)
				{
					// LastSeen only moves forward. If the clock is set back before the stored
					// value, the stored value stays and is still the one compared with Date30.
					if(DateTime.Compare(DateTime.Now, Source.LastSeen) >= 0)
					{
						Source.LastSeen = DateTime.Now;
						AppLicenseProvider.SaveRecord(ref Source, TargetType, true, null);
					}

					// Expiry is reached when LastSeen is at or past Date30. IsLoaded makes this
					// instance add only one failure, however many ticks follow.
					if(Source.LastSeen >= LicenseData.Date30)
					{
						if(!IsLoaded)
						{
							UsageCounters.FailureCount ++;
							IsLoaded = true;
						}

						// With Flag40 set, action waits until FailureCount reaches AllowedCount;
						// for example, AllowedCount 2 needs two counted failures. Without Flag40,
						// a single failure triggers it.
						if((LicenseData.Flag40 && UsageCounters.AllowedCount <= UsageCounters.FailureCount) 
							|| (!LicenseData.Flag40 && (UsageCounters.FailureCount > 0))
						)
						{
							// Any exception from the steps below is swallowed and the remaining
							// steps are skipped. If that happens before the timer is disposed, the
							// timer keeps ticking.
							try
							{
								if(LicenseData != null && LicenseData.Flag14) {
									SyncHelpers.HostContext.GetCurrent().RecordAction(SyncHelpers.ProtectionAction.ExpiredStrict);
								} 
								else {
									SyncHelpers.HostContext.GetCurrent().RecordAction(SyncHelpers.ProtectionAction.Expired); 
								}

								// State is written only for the LocalDisk and ExternalAssembly key
								// sources; for any other source nothing is saved.
								if(SyncHelpers.HostContext.GetCurrent().GetKeySource() == SyncHelpers.KeySourceKind.LocalDisk)
									SyncHelpers.HostContext.GetCurrent().SaveToDisk(SyncHelpers.HostContext.GetCurrent().GetState());
							
								if(SyncHelpers.HostContext.GetCurrent().GetKeySource() == SyncHelpers.KeySourceKind.ExternalAssembly)
									SyncHelpers.HostContext.GetCurrent().SaveToAssembly(SyncHelpers.HostContext.GetCurrent().GetState());

								// Disposing the timer stops further ticks once the limit has been
								// acted on.
								LoadTimer.Dispose();

								if(LicenseData.Flag46) {
									msg = LicenseData.Text57;
									// Both dates are rendered with DateTime.ToString, so their
									// format follows the current culture.
									msg = msg.Replace(MessageTokens.ExpiryDateToken, LicenseData.Date30.ToString());
									msg = msg.Replace(MessageTokens.CurrentDateToken, DateTime.Now.ToString());
									// Flag43 marks the ending path. A reminder timer starts when
									// timerEnabled is set, first after timerDelay and then every
									// 30000 ms. The main window is disabled before the message,
									// and errors from EnableWindow are ignored.
									if(LicenseData.Flag43) {
										if(AppLicenseProvider.timerEnabled)
										{
											ClockWatchdog.ReminderTimerInstance = new Timer(new ClockWatchdog().OnReminderTick, null, timerDelay, 30000);
										}
										try
										{
											EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
										}
										catch
										{
										}
									}
									ShowMessage(msg);
								}

								if(LicenseData.Flag43) {
									try
									{
										// Exits with code 1, only after ShowMessage has returned;
										// any failure here is ignored.
										TerminateProcess(GetCurrentProcess(), 1);
									}
									catch
									{
									}
									return;
								}

							}
							catch
							{
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// Enforces a limit on calendar days of use, kept as UsedDays and LastDay in the record it
		/// was given and saved whenever they change.
		/// </summary>
		private class DateExpiryWatchdog
		{
			internal static DateExpiryWatchdog SharedInstance;
			internal Timer checkTimer;
			AppLicenseProvider.LicenseData options;
			AppLicenseProvider.LicenseRecord record;
			internal AppLicenseProvider.LicenseState state;
			bool counted;
			Type ownerType;
			byte[] licenseKeyBytes;
			byte[] signatureBytes;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public DateExpiryWatchdog(AppLicenseProvider.LicenseData data, AppLicenseProvider.LicenseRecord licenseRecord, Type type, byte[] licenseKey, byte[] signature)
			{
				licenseKeyBytes = new byte[0];
				signatureBytes = new byte[0];

				options = data;
				record = licenseRecord;
				ownerType = type;
				licenseKeyBytes = licenseKey;
				signatureBytes = signature;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void Release()
			{
				// Works when checkTimer was never assigned; clearing SharedInstance drops the
				// shared reference to this watchdog.
				if(checkTimer != null)
				{
					checkTimer.Dispose();
				}
				
				SharedInstance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OnDateTick(object e)
			{
				int diffDays;
				DateTime dt;
				int km;
				string msg;

				lock(AppLicenseProvider.LockObject)
				{
					diffDays = record.UsedDays;
					// Days is the whole-day count between now and LastDay, so the block runs only
					// when at least one full day separates them, in either direction.
					if(diffDays != (record.UsedDays + Math.Abs(DateTime.Now.Subtract(record.LastDay).Days))) {
						DateTime nowTime = DateTime.Now;
						// Days are added only when the clock has moved forward; a LastDay three
						// days and two hours earlier adds 3. If the clock moved back, LastDay is
						// still reset to today without adding.
						if(nowTime.CompareTo(record.LastDay) > 0) {
							record.UsedDays += Math.Abs(DateTime.Now.Subtract(record.LastDay).Days);
						}
						{
							DateTime nowDate = DateTime.Now;
							// LastDay is kept at midnight, so later differences count from the
							// start of today.
							dt = new DateTime(nowDate.Year, DateTime.Now.Month, DateTime.Now.Day);
							record.LastDay = dt;
							// The host context gets the same day count before the record is saved.
							SyncHelpers.HostContext.GetCurrent().SetUsedDays(record.UsedDays);
										AppLicenseProvider.SaveRecord(ref record, ownerType, true, null);
						}
					}

					// Strictly greater, so using exactly Number28 days does not expire.
					if(record.UsedDays > options.Number28)
					{
						if(!counted)
						{
							state.FailureCount ++;
							counted = true;
						}

						if(
							(options.Flag40 && state.AllowedCount <= state.FailureCount)
							|| (!options.Flag40 && (state.FailureCount > 0))
						)
						{
							try
							{

								if(options != null && options.Flag14) {
									SyncHelpers.HostContext.GetCurrent().RecordAction(SyncHelpers.ProtectionAction.ExpiredStrict);
								} 
								else {
									SyncHelpers.HostContext.GetCurrent().RecordAction(SyncHelpers.ProtectionAction.Expired); 
								}

								if(SyncHelpers.HostContext.GetCurrent().GetKeySource() == SyncHelpers.KeySourceKind.LocalDisk)
									SyncHelpers.HostContext.GetCurrent().SaveToDisk(SyncHelpers.HostContext.GetCurrent().GetState());
							
								if(SyncHelpers.HostContext.GetCurrent().GetKeySource() == SyncHelpers.KeySourceKind.ExternalAssembly)
									SyncHelpers.HostContext.GetCurrent().SaveToAssembly(SyncHelpers.HostContext.GetCurrent().GetState());

								checkTimer.Dispose();

								if(options.Flag45)
								{
									// Days left cannot go below zero in the message; since
									// UsedDays exceeds Number28 here, it comes out as 0.
									km = options.Number28 - record.UsedDays;
									if(km < 0) km = 0;
									msg = options.Text56;
									msg = msg.Replace(MessageTokens.UsedDaysToken, record.UsedDays.ToString());
									msg = msg.Replace(MessageTokens.AllowedDaysToken, options.Number28.ToString());
									msg = msg.Replace(MessageTokens.DaysLeftToken, km.ToString());
									// Same ending path as the date check: an optional reminder
									// timer, the main window disabled, the message, then
									// termination below.
									if(options.Flag43) {
										if(AppLicenseProvider.timerEnabled)
										{
											ClockWatchdog.ReminderTimerInstance = new Timer(new ClockWatchdog().OnReminderTick, null, timerDelay, 30000);
										}
										try
										{
											EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
										}
										catch
										{
										}
									}
									ShowMessage(msg);
								}

								if(options.Flag43) {
									try
									{
										TerminateProcess(GetCurrentProcess(), 1);
									}
									catch
									{
									}
									return;
								}

							}
							catch
							{
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// Enforces a run limit: each tick adds one to RunCount, saves it and compares it with
		/// Number36.
		/// </summary>
		private class UsageExpiryWatchdog
		{
			internal static UsageExpiryWatchdog SharedCounterInstance;
			internal Timer checkTimer;
			AppLicenseProvider.LicenseData options;
			AppLicenseProvider.LicenseRecord record;
			internal AppLicenseProvider.LicenseState state;
			bool counted;
			Type ownerType;
			byte[] licenseKeyBytes;
			byte[] signatureBytes;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void Release()
			{
				if(checkTimer != null)
				{
					checkTimer.Dispose();
				}

				SharedCounterInstance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public UsageExpiryWatchdog(AppLicenseProvider.LicenseData data, AppLicenseProvider.LicenseRecord licenseRecord, Type type, byte[] licenseKey, byte[] signature)
			{

				licenseKeyBytes = new byte[0];
				signatureBytes = new byte[0];

				options = data;
				record = licenseRecord;
				ownerType = type;
				licenseKeyBytes = licenseKey;
				signatureBytes = signature;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OnUsageTick(object e)
			{
				int km;
				string msg;
				lock(AppLicenseProvider.LockObject)
				{
					// The count is saved before the limit check, so the run that reaches the limit
					// is also stored.
					record.RunCount ++;
					SyncHelpers.HostContext.GetCurrent().SetUsedCount(record.RunCount);
					AppLicenseProvider.SaveRecord(ref record, ownerType, true, null);

					// Unlike the day limit, this is inclusive: with Number36 = 5, the fifth tick
					// expires.
					if(record.RunCount >= options.Number36)
					{
						if(!counted)
						{
							state.FailureCount ++;
							counted = true;
						}

						// Same failure rule as the other checks; counted keeps this instance to
						// one increment.
						if((options.Flag40 && state.AllowedCount <= state.FailureCount) 
							|| (!options.Flag40 && (state.FailureCount > 0))
						)
						{
							try
							{

								if(options != null && options.Flag14) {
									SyncHelpers.HostContext.GetCurrent().RecordAction(SyncHelpers.ProtectionAction.ExpiredStrict);
								} 
								else {
									SyncHelpers.HostContext.GetCurrent().RecordAction(SyncHelpers.ProtectionAction.Expired); 
								}

								if(SyncHelpers.HostContext.GetCurrent().GetKeySource() == SyncHelpers.KeySourceKind.LocalDisk)
									SyncHelpers.HostContext.GetCurrent().SaveToDisk(SyncHelpers.HostContext.GetCurrent().GetState());
							
								if(SyncHelpers.HostContext.GetCurrent().GetKeySource() == SyncHelpers.KeySourceKind.ExternalAssembly)
									SyncHelpers.HostContext.GetCurrent().SaveToAssembly(SyncHelpers.HostContext.GetCurrent().GetState());

								checkTimer.Dispose();

								// Flag50 controls the message here, in place of Flag45 and Flag46
								// used by the day and date checks.
								if(options.Flag50)
								{
									km = options.Number36 - record.RunCount;
									if(km < 0) km = 0;
									msg = options.Text61;
									msg = msg.Replace(MessageTokens.UsedRunsToken, record.RunCount.ToString());
									msg = msg.Replace(MessageTokens.AllowedRunsToken, options.Number36.ToString());
									msg = msg.Replace(MessageTokens.RunsLeftToken, km.ToString());
									if(options.Flag43) {
										if(AppLicenseProvider.timerEnabled)
										{
											ClockWatchdog.ReminderTimerInstance = new Timer(new ClockWatchdog().OnReminderTick, null, timerDelay, 30000);
										}
										try
										{
											EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
										}
										catch
										{
										}
									}
									ShowMessage(msg);
								}

								// Flag43 ends the process with exit code 1 after any message;
								// errors are ignored.
								if(options.Flag43) {
									try
									{
										TerminateProcess(GetCurrentProcess(), 1);
									}
									catch
									{
									}
								}
							}
							catch
							{
							}
						}
					}
				}
			}
		}
	}
}
