/*
 * Holds a license's settings as a bag of fields and persists one text payload through
 * RuntimeLicenseProvider. Each setting is reached through a property or a Get/Set method pair that
 * reads or writes only its own backing field, with no checks. ReadLicenseData and WriteLicenseData
 * both take the provider's SyncRoot lock, run the same load, bind and restore sequence with this
 * instance's runtime type, and map the payload between two looked-up strings in opposite
 * directions. Both methods swallow every exception, so a failure shows up only as an empty read or
 * a write that did nothing.
 */
using System;
using System.Collections.Generic;
using System.Net.NetworkInformation;
using System.Net.WebSockets;
using System.Runtime.CompilerServices;
using System.Management;
using System.Collections;
using Licensing;
using App.Resources2;

namespace LicenseLocking
{
    /// <summary>
    /// Has no access modifier, so it is internal to its assembly. No constructor is shown, so every
    /// field starts at its default value: false, zero, null or DateTime.MinValue.
    /// </summary>
    class LicenseManager2
    {
        private DateTime _expirationDate;
        private bool _onlineCheck;
        private bool _offlineMode;
        /// <summary>
        /// Nothing here ties this day count to _expirationDate, so a caller that sets one must keep
        /// the other consistent.
        /// </summary>
        private int _expirationDays;
        private int _executionLimit;
        private int _executions;
        private int _activationCount;
        private int _maxActivations;
        private bool _strictValidation;
        private bool _allowRemote;
        private int _runtime;
        private bool _debugMode;
        private int _globalTime;
        private int _timeOffset;
        private int _instances;
        private bool _trialMode;
        private bool _autoRenew;
        private bool _lockedToHardware;
        private string _hardwareId;
        /// <summary>
        /// SortedList keeps its entries ordered by key. It is non-generic, so values come back as
        /// object and need a cast.
        /// </summary>
        private SortedList _featureTable;
        /// <summary>
        /// The three LicenseInfo slots are stored independently. No order of filling them and no
        /// relation between them is enforced here.
        /// </summary>
        private LicenseInfo
            _primaryBinding;
        private LicenseInfo
            _secondaryBinding;
        private LicenseInfo
            _tertiaryBinding;
        private StorageKind
            _usageRecord;
        private bool _revoked;
        private string _licenseServer;
        private bool _floatingLicense;
        private string _serverAddress;
        private bool _validated;
        private bool _networkAvailable;
        private bool _offlineGrace;
        private bool _logEnabled;
        private bool _autoUpdate;
        private bool _silentMode;
        private bool _checkedRemotely;
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetFloatingLicense() { return FloatingLicense; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetFloatingLicense(bool value) { FloatingLicense = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public string GetServerAddress() { return _serverAddress; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetServerAddress(string value) { _serverAddress = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public LicenseInfo GetPrimaryBinding() { return _primaryBinding; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetPrimaryBinding(LicenseInfo value) { _primaryBinding = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public LicenseInfo GetSecondaryBinding() { return _secondaryBinding; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetSecondaryBinding(LicenseInfo value) { _secondaryBinding = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public LicenseInfo GetTertiaryBinding() { return _tertiaryBinding; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetTertiaryBinding(LicenseInfo value) { _tertiaryBinding = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public StorageKind GetUsageRecord() { return _usageRecord; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetUsageRecord(StorageKind value) { _usageRecord = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetRevoked() { return _revoked; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetRevoked(bool value) { _revoked = value; }
        /// <summary>
        /// Backs both the property and the Get/SetFloatingLicense pair above, so a change made
        /// through either route is seen by the other.
        /// </summary>
        public bool FloatingLicense { [MethodImpl(MethodImplOptions.NoInlining)] get { return _floatingLicense; } [MethodImpl(MethodImplOptions.NoInlining)] set { _floatingLicense = value; } }
        public string LicenseServer { [MethodImpl(MethodImplOptions.NoInlining)] get { return _licenseServer; } [MethodImpl(MethodImplOptions.NoInlining)] set { _licenseServer = value; } }
        public DateTime ExpirationDate { [MethodImpl(MethodImplOptions.NoInlining)] get { return _expirationDate; } [MethodImpl(MethodImplOptions.NoInlining)] set { _expirationDate = value; } }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetOnlineCheck() { return _onlineCheck; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetOnlineCheck(bool value) { _onlineCheck = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetOfflineMode() { return _offlineMode; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetOfflineMode(bool value) { _offlineMode = value; }
        public int ExpirationDays { [MethodImpl(MethodImplOptions.NoInlining)] get { return _expirationDays; } [MethodImpl(MethodImplOptions.NoInlining)] set { _expirationDays = value; } }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public int GetExecutionLimit() { return _executionLimit; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetExecutionLimit(int value) { _executionLimit = value; }
        public int Executions { [MethodImpl(MethodImplOptions.NoInlining)] get { return _executions; } [MethodImpl(MethodImplOptions.NoInlining)] set { _executions = value; } }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public int GetMaxActivations() { return _maxActivations; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetMaxActivations(int value) { _maxActivations = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetStrictValidation() { return _strictValidation; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetStrictValidation(bool value) { _strictValidation = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetAllowRemote() { return _allowRemote; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetAllowRemote(bool value) { _allowRemote = value; }
        public int Runtime { [MethodImpl(MethodImplOptions.NoInlining)] get { return _runtime; } [MethodImpl(MethodImplOptions.NoInlining)] set { _runtime = value; } }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetDebugMode() { return _debugMode; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetDebugMode(bool value) { _debugMode = value; }
        public int GlobalTime { [MethodImpl(MethodImplOptions.NoInlining)] get { return _globalTime; } [MethodImpl(MethodImplOptions.NoInlining)] set { _globalTime = value; } }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public int GetTimeOffset() { return _timeOffset; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetTimeOffset(int value) { _timeOffset = value; }
        public int Instances { [MethodImpl(MethodImplOptions.NoInlining)] get { return _instances; } [MethodImpl(MethodImplOptions.NoInlining)] set { _instances = value; } }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetTrialMode() { return _trialMode; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetTrialMode(bool value) { _trialMode = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetAutoRenew() { return _autoRenew; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetAutoRenew(bool value) { _autoRenew = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public string ReadLicenseData()
        {
            try
            {
                // Taking the provider's shared SyncRoot keeps the load, bind and restore calls
                // from interleaving with a concurrent read or write on another thread.
                lock (RuntimeLicenseProvider.SyncRoot)
                {
                    // Starts at the default value and is filled only through the ref parameters of
                    // the provider calls below.
                    RuntimeLicenseProvider.UsageState item = default;
                    // IsEnabled returns true, so on every read the key is rebuilt and item is
                    // reset before loading.
                    if (IsEnabled())
                    {
                        RuntimeLicenseProvider.BuildLicenseKey(true);
                        item = null;
                    }
                    // These three calls run in this order, and each takes item by ref, so any of
                    // them may replace it. Binding uses this.GetType(), so a derived type binds
                    // under its own type rather than LicenseManager2.
                    RuntimeLicenseProvider.LoadUsage(ref item, null, true); RuntimeLicenseProvider.BindUsage(ref item, this.GetType(), null); RuntimeLicenseProvider.RestoreUsage(ref item, null, true);
                    // Ensures there is an object to read Payload from when the provider sequence
                    // produced nothing.
                    if (item == null)
                    {
                        item = new RuntimeLicenseProvider.UsageState();
                    }
                    // Reverses the substitution WriteLicenseData applies: there, string 36 becomes
                    // string 904; here, 904 becomes 36 again. For example, text written with three
                    // occurrences of string 36 is stored with three of string 904 and read back
                    // with three of string 36. If Payload is null, Replace throws, and the catch
                    // below turns that into an empty result.
                    return item.Payload.Replace(EmbeddedStringLoader.LookupString(904), EmbeddedStringLoader.LookupString(36));
                }
            }
            catch
            {
            }
            // This line is reached only when an exception escaped the lock block. A caller
            // therefore cannot tell a failed read from a stored empty payload.
            return "";
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void WriteLicenseData(string licenseData)
        {
            // When this check fails, the method returns without saving, throwing or signalling
            // anything to the caller.
            if (EmbeddedStringLoader.TryDecryptResource(92))
            {
                RuntimeLicenseProvider.UsageState item = default;
                try
                {
                    // Holds the same lock as ReadLicenseData, so a read never observes a
                    // half-updated state.
                    lock (RuntimeLicenseProvider.SyncRoot)
                    {
                        // IsBlocked returns false, so the existing state is always loaded and
                        // bound before the payload is overwritten.
                        if (!IsBlocked())
                        {
                            RuntimeLicenseProvider.BuildLicenseKey(true);
                            item = null;
                            RuntimeLicenseProvider.LoadUsage(ref item, null, true);
                            RuntimeLicenseProvider.BindUsage(ref item, this.GetType(), null);
                            RuntimeLicenseProvider.RestoreUsage(ref item, null, true);
                        }
                        // If the provider sequence produced no state, a new one is created to
                        // carry the payload.
                        if (item == null)
                        {
                            item = new RuntimeLicenseProvider.UsageState();
                        }
                        // A null licenseData throws here, and the catch below swallows it, so
                        // nothing is saved. Any non-null string, including an empty one, replaces
                        // the whole previous payload.
                        item.Payload = licenseData.Replace(EmbeddedStringLoader.LookupString(36), EmbeddedStringLoader.LookupString(904));
                        // Passes the runtime type again, so the save targets the same binding as
                        // the load above and as ReadLicenseData.
                        RuntimeLicenseProvider.SaveUsage(ref item, this.GetType(), true, null);
                    }
                }
                catch
                {
                }
            }
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetLockedToHardware() { return _lockedToHardware; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetLockedToHardware(bool value) { _lockedToHardware = value; }
        /// <summary>
        /// Only stores the string; nothing in this class computes or checks it against the machine.
        /// </summary>
        public string HardwareID { [MethodImpl(MethodImplOptions.NoInlining)] get { return _hardwareId; } [MethodImpl(MethodImplOptions.NoInlining)] set { _hardwareId = value; } }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public SortedList GetFeatureTable() { return _featureTable; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetFeatureTable(SortedList value) { _featureTable = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetValidated() { return _validated; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetValidated(bool value) { _validated = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetNetworkAvailable() { return _networkAvailable; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetNetworkAvailable(bool value) { _networkAvailable = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetOfflineGrace() { return _offlineGrace; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetOfflineGrace(bool value) { _offlineGrace = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetLogEnabled() { return _logEnabled; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetLogEnabled(bool value) { _logEnabled = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetAutoUpdate() { return _autoUpdate; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetAutoUpdate(bool value) { _autoUpdate = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetSilentMode() { return _silentMode; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetSilentMode(bool value) { _silentMode = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool GetCheckedRemotely() { return _checkedRemotely; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetCheckedRemotely(bool value) { _checkedRemotely = value; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public int GetActivationCount() { return _activationCount; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetActivationCount(int value) { _activationCount = value; }
        /// <summary>
        /// Returns a constant true, so the branch guarded by it in ReadLicenseData runs on every
        /// call.
        /// </summary>
        internal static bool IsEnabled() { return true; }
        /// <summary>
        /// Returns a constant false, so the negated check in WriteLicenseData always loads the
        /// existing state.
        /// </summary>
        internal static bool IsBlocked() { return false; }
    }
}
