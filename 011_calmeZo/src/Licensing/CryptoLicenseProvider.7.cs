/*
 * Enforces trial-day and usage-count limits from timer callbacks. It also holds a license object,
 * a validation hook and an RSA key container that loads its parts from XML.
 * TrialExpiryWatcher.CheckExpiry adds elapsed calendar days to the shared license state, and
 * UsageLimitWatcher.ReportUsage adds one use per tick. Both save through SaveLicense and report to
 * the ServiceHost. Once the limit is passed and the launch-counter test holds, each sends an
 * expired message, shuts the host down, disposes its timer, may show a templated message and ends
 * the process. Both hold CryptoLicenseProvider.SyncRoot, so their ticks never change state at the
 * same time.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Threading;
using System.Xml;

namespace Licensing
{
  internal partial class CryptoLicenseProvider : LicenseProvider
  {
    private partial class TrialExpiryWatcher
    {
      /// <summary>
      /// Timer callback (timerState is ignored) that runs entirely under the shared SyncRoot lock.
      /// lockTaken is set by Monitor.Enter, so the finally block releases the lock only if it was
      /// actually acquired.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      internal void CheckExpiry(object timerState)
      {
        bool lockTaken = false;
        object syncRoot = null;
        try
        {
          Monitor.Enter(syncRoot = CryptoLicenseProvider.SyncRoot, ref lockTaken);
          int daysUsed = this.state.DaysUsed;
          // The condition is true whenever the whole-day gap between now and LastCheckDate is
          // nonzero in either direction, because Math.Abs makes the sum differ from the stored
          // value. For example, a LastCheckDate three days ago gives DaysUsed + 3.
          if (daysUsed != this.state.DaysUsed + Math.Abs(DateTime.Now.Subtract(this.state.LastCheckDate).Days))
          {
            // Days are added only when the clock is past LastCheckDate. If the clock went back two
            // days, nothing is added, but LastCheckDate is still reset below.
            if (DateTime.Now.CompareTo(this.state.LastCheckDate) > 0)
              this.state.DaysUsed = this.state.DaysUsed + Math.Abs(DateTime.Now.Subtract(this.state.LastCheckDate).Days);
            DateTime now = DateTime.Now;
            // Storing midnight makes the next tick count whole calendar days since then. Stored
            // 00:00 on day 10 and a tick at 09:00 on day 12 give Days = 2.
            DateTime dateTime = new DateTime(now.Year, DateTime.Now.Month, DateTime.Now.Day);
            this.state.LastCheckDate = dateTime;
            HostContext.ServiceHost.GetInstance().ReportDaysUsed(this.state.DaysUsed);
            // Persists the updated DaysUsed and LastCheckDate, passing the state by reference.
            CryptoLicenseProvider.SaveLicense(ref this.state, this.licenseType, true, null);
          }
          if (this.state.DaysUsed > this.info.GracePeriodDays)
          {
            // counterIncremented limits this watcher to one LaunchCount increment, however many
            // expired ticks follow.
            if (!this.counterIncremented)
            {
              ++this.Counter.LaunchCount;
              this.counterIncremented = true;
            }
            // With AllowPrint, expiry waits until LaunchCount reaches LaunchLimit (limit 3 needs a
            // count of 3). Without it, any nonzero count qualifies, and the increment above makes
            // a count that started at 0 equal to 1.
            if (this.info.AllowPrint && this.Counter.LaunchLimit <= this.Counter.LaunchCount || !this.info.AllowPrint && this.Counter.LaunchCount > 0U)
            {
              try
              {
                if (this.info != null && this.info.IsBeta)
                  HostContext.ServiceHost.GetInstance().SendMessage(HostContext.MessageKind.BetaExpired);
                else
                  HostContext.ServiceHost.GetInstance().SendMessage(HostContext.MessageKind.TrialExpired);
                // The assembly origin picks the shutdown call. For any other origin, neither is
                // made.
                if (HostContext.ServiceHost.GetInstance().GetAssemblyOrigin() == HostContext.AssemblyOrigin.HDD)
                  HostContext.ServiceHost.GetInstance().ShutdownLocal(HostContext.ServiceHost.GetInstance().GetHostHandle());
                if (HostContext.ServiceHost.GetInstance().GetAssemblyOrigin() == HostContext.AssemblyOrigin.ExternalAssembly)
                  HostContext.ServiceHost.GetInstance().ShutdownExternal(HostContext.ServiceHost.GetInstance().GetHostHandle());
                // Stops further expiry ticks from this watcher's timer.
                this.ExpiryTimer.Dispose();
                if (this.info.AllowTelemetry)
                {
                  // Inside this branch DaysUsed exceeds GracePeriodDays, so the difference is
                  // negative and the clamp yields 0. For example, 30 - 33 = -3 becomes 0.
                  int daysLeft = this.info.GracePeriodDays - this.state.DaysUsed;
                  if (daysLeft < 0)
                    daysLeft = 0;
                  // OwnerName is used as the message template. Each placeholder is replaced with a
                  // number formatted for the current culture.
                  string message = this.info.OwnerName;
                  message = message.Replace(CryptoLicenseProvider.LicenseLocations.DaysUsedPlaceholder, this.state.DaysUsed.ToString((IFormatProvider) CultureInfo.CurrentCulture));
                  message = message.Replace(CryptoLicenseProvider.LicenseLocations.GracePeriodPlaceholder, this.info.GracePeriodDays.ToString((IFormatProvider) CultureInfo.CurrentCulture));
                  message = message.Replace(CryptoLicenseProvider.LicenseLocations.DaysLeftPlaceholder, daysLeft.ToString((IFormatProvider) CultureInfo.CurrentCulture));
                  if (this.info.AllowModify)
                  {
                    // When heartbeatEnabled is set, a static reminder timer starts after
                    // initialDelay and calls OnReminderTick every 30000 ms.
                    if (CryptoLicenseProvider.heartbeatEnabled)
                      CryptoLicenseProvider.ExpiryReminder.ReminderTimer = new Timer(new TimerCallback(new CryptoLicenseProvider.ExpiryReminder().OnReminderTick), (object) null, CryptoLicenseProvider.initialDelay, 30000);
                    try
                    {
                      // Disables input to the main window. Any failure, such as a process without
                      // a window, is ignored.
                      CryptoLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                    }
                    catch
                    {
                    }
                  }
                  CryptoLicenseProvider.ShowMessage(message);
                }
                // Without AllowModify the method returns here without terminating; the finally
                // block still releases the lock.
                if (!this.info.AllowModify)
                  return;
                try
                {
                  // Ends the current process with exit code 1, ignoring any exception.
                  CryptoLicenseProvider.TerminateProcess(CryptoLicenseProvider.GetCurrentProcess(), 1);
                }
                catch
                {
                }
              }
              catch
              {
              }
            }
          }
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(syncRoot);
        }
      }
    }

    /// <summary>
    /// Counts uses instead of days: each timer tick adds one use, saves it and enforces the limit
    /// held in settings.Edition.
    /// </summary>
    private class UsageLimitWatcher
    {
      /// <summary>
      /// Static reference to the active watcher, cleared by Reset.
      /// </summary>
      internal static UsageLimitWatcher instance;
      /// <summary>
      /// Timer driving ReportUsage; disposed by Reset or when the limit is enforced.
      /// </summary>
      internal Timer reminderTimer;
      private LicenseSettings settings;
      private LicenseData state;
      internal LicenseCounters counters;
      /// <summary>
      /// Ensures LaunchCount is raised only once per watcher instance.
      /// </summary>
      private bool counterIncremented;
      private Type licenseType;
      private byte[] keyData;
      private byte[] ivData;

      /// <summary>
      /// Stops the reminder timer if one exists and clears the static instance, so a later watcher
      /// can take its place.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      public void Reset()
      {
        if (this.reminderTimer != null)
          this.reminderTimer.Dispose();
        UsageLimitWatcher.instance = (UsageLimitWatcher) null;
      }

      /// <summary>
      /// Stores the settings, state, license type and key and IV arrays given by the caller.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      public UsageLimitWatcher(LicenseSettings settings, LicenseData state, Type licenseType, byte[] keyData, byte[] ivData)
      {
        this.keyData = new byte[0];
        this.ivData = new byte[0];
        this.settings = settings;
        this.state = state;
        this.licenseType = licenseType;
        this.keyData = keyData;
        this.ivData = ivData;
      }

      /// <summary>
      /// Timer callback that counts one use per tick under the shared SyncRoot lock and enforces
      /// the limit. timerState is ignored.
      /// </summary>
      [MethodImpl(MethodImplOptions.NoInlining)]
      internal void ReportUsage(object timerState)
      {
        bool lockTaken = false;
        object syncRoot = null;
        try
        {
          Monitor.Enter(syncRoot = CryptoLicenseProvider.SyncRoot, ref lockTaken);
          ++this.state.UsageCount;
          HostContext.ServiceHost.GetInstance().ReportUsageCount(this.state.UsageCount);
          // Saves on every tick, so the new count persists even if the process ends before the
          // next tick.
          CryptoLicenseProvider.SaveLicense(ref this.state, this.licenseType, true, null);
          // settings.Edition acts as the usage limit. With Edition 10, the tick that brings
          // UsageCount to 10 triggers enforcement.
          if (this.state.UsageCount >= this.settings.Edition)
          {
            if (!this.counterIncremented)
            {
              ++this.counters.LaunchCount;
              this.counterIncremented = true;
            }
            // The same launch-counter test as the trial watcher: LaunchLimit applies with
            // AllowPrint, and any nonzero count applies without it.
            if (this.settings.AllowPrint && this.counters.LaunchLimit <= this.counters.LaunchCount || !this.settings.AllowPrint && this.counters.LaunchCount > 0U)
            {
              if (this.settings != null && this.settings.IsBeta)
                HostContext.ServiceHost.GetInstance().SendMessage(HostContext.MessageKind.BetaExpired);
              else
                HostContext.ServiceHost.GetInstance().SendMessage(HostContext.MessageKind.TrialExpired);
              if (HostContext.ServiceHost.GetInstance().GetAssemblyOrigin() == HostContext.AssemblyOrigin.HDD)
                HostContext.ServiceHost.GetInstance().ShutdownLocal(HostContext.ServiceHost.GetInstance().GetHostHandle());
              if (HostContext.ServiceHost.GetInstance().GetAssemblyOrigin() == HostContext.AssemblyOrigin.ExternalAssembly)
                HostContext.ServiceHost.GetInstance().ShutdownExternal(HostContext.ServiceHost.GetInstance().GetHostHandle());
              this.reminderTimer.Dispose();
              if (this.settings.AllowMacros)
              {
                // Here UsageCount is at least Edition, so usagesLeft is never positive and the
                // clamp gives 0.
                int usagesLeft = this.settings.Edition - this.state.UsageCount;
                if (usagesLeft < 0)
                  usagesLeft = 0;
                // settings.Currency serves as the message template for the usage placeholders.
                string message = this.settings.Currency;
                message = message.Replace(CryptoLicenseProvider.LicenseLocations.UsageCountPlaceholder, this.state.UsageCount.ToString((IFormatProvider) CultureInfo.CurrentCulture));
                message = message.Replace(CryptoLicenseProvider.LicenseLocations.UsageLimitPlaceholder, this.settings.Edition.ToString((IFormatProvider) CultureInfo.CurrentCulture));
                message = message.Replace(CryptoLicenseProvider.LicenseLocations.UsagesLeftPlaceholder, usagesLeft.ToString((IFormatProvider) CultureInfo.CurrentCulture));
                if (this.settings.AllowModify)
                {
                  if (CryptoLicenseProvider.heartbeatEnabled)
                    CryptoLicenseProvider.ExpiryReminder.ReminderTimer = new Timer(new TimerCallback(new CryptoLicenseProvider.ExpiryReminder().OnReminderTick), (object) null, CryptoLicenseProvider.initialDelay, 30000);
                  try
                  {
                    CryptoLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                  }
                  catch
                  {
                  }
                }
                CryptoLicenseProvider.ShowMessage(message);
              }
              // Termination happens only with AllowModify; otherwise the method falls through and
              // the finally block releases the lock.
              if (this.settings.AllowModify)
              {
                try
                {
                  CryptoLicenseProvider.TerminateProcess(CryptoLicenseProvider.GetCurrentProcess(), 1);
                }
                catch
                {
                }
              }
            }
          }
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(syncRoot);
        }
      }
    }

    /// <summary>
    /// The attribute makes LicenseManager use CryptoLicenseProvider for this type.
    /// </summary>
    [LicenseProvider(typeof (CryptoLicenseProvider))]
    private class LicenseValidation
    {
      [MethodImpl(MethodImplOptions.NoInlining)]
      private void ValidateLicense()
      {
        // LicenseManager.Validate throws LicenseException when the provider grants no valid
        // license for the resolved type.
        LicenseManager.Validate(Type.GetTypeFromHandle(Internal.TypeHandleResolver.ResolveTypeHandle(33554489)));
      }
    }

    /// <summary>
    /// Minimal License carrying the context object and key string. Dispose releases nothing.
    /// </summary>
    private class RuntimeLicense : License
    {
      private object owner;
      private string licenseKey;

      [MethodImpl(MethodImplOptions.NoInlining)]
      public RuntimeLicense(object context, string licenseKey)
      {
        this.owner = context;
        this.licenseKey = licenseKey;
      }

      public override string LicenseKey
      {
        [MethodImpl(MethodImplOptions.NoInlining)] get => this.licenseKey;
      }

      [MethodImpl(MethodImplOptions.NoInlining)]
      public override void Dispose()
      {
      }
    }

    internal partial class LicenseDataBag : RSA
    {
      private const int PaddingPkcs1 = 1;
      private const int PaddingOaep = 2;
      internal static byte[] DefaultKeyData;
      /// <summary>
      /// Value set by the constructors.
      /// </summary>
      internal int KeySizeBits;
      internal SecretBlob ModulusPart;
      internal SecretBlob ExponentPart;
      internal SecretBlob PPart;
      internal SecretBlob QPart;
      internal SecretBlob DpPart;
      internal SecretBlob DqPart;
      internal SecretBlob InverseQPart;
      internal SecretBlob DPart;

      [MethodImpl(MethodImplOptions.NoInlining)]
      public LicenseDataBag() => this.KeySizeBits = 256;

      [MethodImpl(MethodImplOptions.NoInlining)]
      public LicenseDataBag(int dwKeySize) => this.KeySizeBits = dwKeySize / 8;

      [MethodImpl(MethodImplOptions.NoInlining)]
      public override void FromXmlString(string xmlString)
      {
        // Parsing ignores any DTD and has no resolver, so the reader does not fetch external
        // resources.
        StringReader input = new StringReader(xmlString);
        XmlTextReader xmlTextReader = new XmlTextReader((TextReader) input);
        xmlTextReader.DtdProcessing = DtdProcessing.Ignore;
        xmlTextReader.XmlResolver = (XmlResolver) null;
        // Every part is cleared first, so a part missing from the new XML stays null and keeps no
        // earlier value.
        this.DPart = null;
        this.ModulusPart = this.ExponentPart = this.PPart = this.QPart = this.DpPart = this.DqPart = this.InverseQPart = null;
        while (true)
        {
          // MoveToContent skips whitespace, comments and processing instructions. None means the
          // input is exhausted.
          switch (xmlTextReader.MoveToContent())
          {
            case XmlNodeType.None:
              return;
            case XmlNodeType.Element:
              string name = xmlTextReader.Name;
              // Each ReadKeyPart call compares the element name with a resource string. On a match
              // it returns true and the loop moves to the next node.
              if (this.ReadKeyPart(xmlTextReader, name, App.Crypto.ResourceKeyLoader.GetString(1028), ref this.ModulusPart))
                continue;
              if (this.ReadKeyPart(xmlTextReader, name, App.Crypto.ResourceKeyLoader.GetString(1032), ref this.ExponentPart))
                continue;
              if (this.ReadKeyPart(xmlTextReader, name, App.Crypto.ResourceKeyLoader.GetString(1036), ref this.PPart))
                continue;
              if (this.ReadKeyPart(xmlTextReader, name, App.Crypto.ResourceKeyLoader.GetString(1040), ref this.QPart))
                continue;
              if (this.ReadKeyPart(xmlTextReader, name, App.Crypto.ResourceKeyLoader.GetString(1044), ref this.DpPart))
                continue;
              if (this.ReadKeyPart(xmlTextReader, name, App.Crypto.ResourceKeyLoader.GetString(1048), ref this.DqPart))
                continue;
              if (this.ReadKeyPart(xmlTextReader, name, App.Crypto.ResourceKeyLoader.GetString(1052), ref this.InverseQPart))
                continue;
              if (this.ReadKeyPart(xmlTextReader, name, App.Crypto.ResourceKeyLoader.GetString(624), ref this.DPart))
                continue;
              // An element matching no part, such as an enclosing one, has its text read so the
              // loop can advance.
              xmlTextReader.ReadString();
              continue;
            case XmlNodeType.EndElement:
              xmlTextReader.ReadEndElement();
              continue;
            default:
              // Any other content node, such as loose text or CDATA outside a matched element,
              // rejects the input with ArgumentException.
              throw new ArgumentException();
          }
        }
      }
    }
  }
}
