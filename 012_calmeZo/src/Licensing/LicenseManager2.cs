/*
 * Holds the state of one license as plain flags, counters, strings and record objects, exposed
 * through get/set method pairs or auto-properties. It also has two methods that load and save the
 * owner text of the stored license data. ReadStoredLicense and WriteStoredLicense follow the same
 * sequence under the lock on LicenseKeyProvider.SyncRoot: format the key, gather license data from
 * the store, from the assembly and drives, and from files, then fall back to a new LicenseData.
 * Reading returns Owner with one decrypted string swapped for another, and writing applies the
 * opposite swap before passing the data to LicenseKeyProvider.WriteLicense. Neither method lets an
 * exception escape.
 */
using System;
using System.Collections;
using App.Crypto;
using Licensing2;

namespace Licensing
{
    /// <summary>
    /// No constructor is declared, so every bool field starts false, every int at zero, and every
    /// string, record and table null until its setter runs.
    /// </summary>
    internal class LicenseManager2
    {
        /// <summary>
        /// This pair reads and writes the FloatingLicense auto-property rather than a private
        /// field, so both routes see the same value.
        /// </summary>
        public bool GetIsFloatingLicense()
        { return FloatingLicense; }
        public void SetIsFloatingLicense(bool value)
        { FloatingLicense = value; }

        public string GetLicenseKey()
        { return licenseKey; }
        public void SetLicenseKey(string value)
        { licenseKey = value; }
        private string licenseKey;

        public LicenseRecord GetActivationRecord()
        { return activationRecord; }
        public void SetActivationRecord(LicenseRecord value)
        { activationRecord = value; }
        private LicenseRecord activationRecord;

        public LicenseRecord GetTrialRecord()
        { return trialRecord; }
        public void SetTrialRecord(LicenseRecord value)
        { trialRecord = value; }
        private LicenseRecord trialRecord;

        public LicenseRecord GetRenewalRecord()
        { return renewalRecord; }
        public void SetRenewalRecord(LicenseRecord value)
        { renewalRecord = value; }
        private LicenseRecord renewalRecord;

        public KeySource GetUsageRecord()
        { return usageRecord; }
        public void SetUsageRecord(KeySource value)
        { usageRecord = value; }
        private KeySource usageRecord;

        public bool GetIsSynced()
        { return isSynced; }
        public void SetIsSynced(bool value)
        { isSynced = value; }
        private bool isSynced;

        public bool FloatingLicense
        { get; set; }
        public string LicenseServer
        { get; set; }

        public DateTime ExpirationDate
        { get; set; }

        public bool GetIsOffline()
        { return isOffline; }
        public void SetIsOffline(bool value)
        { isOffline = value; }
        private bool isOffline;

        public bool GetIsTrial()
        { return isTrial; }
        public void SetIsTrial(bool value)
        { isTrial = value; }
        private bool isTrial;

        public int ExpirationDays
        { get; set; }

        public int GetActivationCount()
        { return activationCount; }
        public void SetActivationCount(int value)
        { activationCount = value; }
        private int activationCount;

        public int Executions
        { get; set; }

        public int GetErrorCode()
        { return errorCode; }
        public void SetErrorCode(int value)
        { errorCode = value; }
        private int errorCode;

        public bool GetIsValid()
        { return isValid; }
        public void SetIsValid(bool value)
        { isValid = value; }
        private bool isValid;

        public bool GetIsSubscribed()
        { return isSubscribed; }
        public void SetIsSubscribed(bool value)
        { isSubscribed = value; }
        private bool isSubscribed;

        public int Runtime
        { get; set; }

        public bool GetIsSandboxed()
        { return isSandboxed; }
        public void SetIsSandboxed(bool value)
        { isSandboxed = value; }
        private bool isSandboxed;

        public int GlobalTime
        { get; set; }

        public int GetSessionCount()
        { return sessionCount; }
        public void SetSessionCount(int value)
        { sessionCount = value; }
        private int sessionCount;

        public int Instances
        { get; set; }

        public bool GetIsNetworkLicense()
        { return isNetworkLicense; }
        public void SetIsNetworkLicense(bool value)
        { isNetworkLicense = value; }
        private bool isNetworkLicense;

        public bool GetIsEvaluation()
        { return isEvaluation; }
        public void SetIsEvaluation(bool value)
        { isEvaluation = value; }
        private bool isEvaluation;

        public string ReadStoredLicense()
        {
            try
            {
                // The lock is taken inside the try, so if any call below throws, the lock is
                // released first and the catch then turns the failure into the empty-string
                // result.
                lock (LicenseKeyProvider.SyncRoot)
                {
                    LicenseKeyProvider.GetFormattedKey(true);
                    LicenseKeyProvider.LicenseData data = null;
                    // The same variable is passed by reference to each source in turn, so any of
                    // the three can fill or replace it. Whatever it holds after ReadFromFiles is
                    // what the method uses.
                    LicenseKeyProvider.ReadFromStore(ref data, null, true);
                    LicenseKeyProvider.ReadFromAssemblyAndDrives(ref data, GetType(), null);
                    LicenseKeyProvider.ReadFromFiles(ref data, null, true);
                    // When no source produced data, a fresh LicenseData takes its place so the
                    // Owner access below still has an object to read.
                    if (data == null)
                    {
                        data = new LicenseKeyProvider.LicenseData();
                    }
                    // Every occurrence of the string decrypted from 860 is replaced by the one
                    // decrypted from 496, and WriteStoredLicense swaps them the other way when
                    // storing. If Owner is null here, Replace throws and the method returns the
                    // empty string.
                    return data.Owner.Replace(EmbeddedPayloadDecryptor.DecryptString(860), EmbeddedPayloadDecryptor.DecryptString(496));
                }
            }
            catch
            {
            }
            return "";
        }

        public void WriteStoredLicense(string value)
        {
            // When this check is true, the method returns before taking the lock, and nothing is
            // read or written.
            if (EmbeddedPayloadDecryptor.DecryptEmbeddedPayload(224))
            {
                return;
            }
            try
            {
                lock (LicenseKeyProvider.SyncRoot)
                {
                    LicenseKeyProvider.GetFormattedKey(true);
                    LicenseKeyProvider.LicenseData data = null;
                    LicenseKeyProvider.ReadFromStore(ref data, null, true);
                    LicenseKeyProvider.ReadFromAssemblyAndDrives(ref data, GetType(), null);
                    // The existing data is loaded first so that the object written back carries
                    // whatever else the sources returned, along with the new Owner.
                    LicenseKeyProvider.ReadFromFiles(ref data, null, true);
                    if (data == null)
                    {
                        data = new LicenseKeyProvider.LicenseData();
                    }
                    // A null value makes Replace throw; the empty catch below swallows it, nothing
                    // is written, and the caller gets no sign of the failure.
                    data.Owner = value.Replace(EmbeddedPayloadDecryptor.DecryptString(496), EmbeddedPayloadDecryptor.DecryptString(860));
                    LicenseKeyProvider.WriteLicense(ref data, GetType(), true, null);
                }
            }
            catch
            {
            }
        }

        public bool GetIsHardwareBound()
        { return isHardwareBound; }
        public void SetIsHardwareBound(bool value)
        { isHardwareBound = value; }
        private bool isHardwareBound;

        public string HardwareID
        { get; set; }

        /// <summary>
        /// A non-generic SortedList keeps its entries ordered by key. This getter returns the
        /// stored instance itself, so a caller's changes to it are seen by anyone else holding it.
        /// </summary>
        public SortedList GetCacheTable()
        { return cacheTable; }
        public void SetCacheTable(SortedList value)
        { cacheTable = value; }
        private SortedList cacheTable;

        public bool GetIsRegistered()
        { return isRegistered; }
        public void SetIsRegistered(bool value)
        { isRegistered = value; }
        private bool isRegistered;

        public bool GetIsBlocked()
        { return isBlocked; }
        public void SetIsBlocked(bool value)
        { isBlocked = value; }
        private bool isBlocked;

        public bool GetIsRevoked()
        { return isRevoked; }
        public void SetIsRevoked(bool value)
        { isRevoked = value; }
        private bool isRevoked;

        public bool GetIsAutoRenew()
        { return isAutoRenew; }
        public void SetIsAutoRenew(bool value)
        { isAutoRenew = value; }
        private bool isAutoRenew;

        public bool GetIsSilent()
        { return isSilent; }
        public void SetIsSilent(bool value)
        { isSilent = value; }
        private bool isSilent;

        public bool GetIsLogged()
        { return isLogged; }
        public void SetIsLogged(bool value)
        { isLogged = value; }
        private bool isLogged;

        public bool GetIsVerified()
        { return isVerified; }
        public void SetIsVerified(bool value)
        { isVerified = value; }
        private bool isVerified;

        public int GetRetryCount()
        { return retryCount; }
        public void SetRetryCount(int value)
        { retryCount = value; }
        /// <summary>
        /// Like the other counters, this starts at zero, and nothing in this class changes it apart
        /// from SetRetryCount.
        /// </summary>
        private int retryCount;
    }
}
