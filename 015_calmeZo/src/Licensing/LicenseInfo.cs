/*
 * Holds a license's settings as plain fields reached through Get/Set pairs and properties; every
 * member except the customer name just stores and returns a value, with no checks or derived
 * results. The customer name is not kept in a field: GetCustomerName and SetCustomerName each take
 * the LicenseGuard.SyncRoot lock, build the key and load the stored record from the registry, from
 * disk and from license files in that order, then read or change its CustomerName. Both methods
 * swallow every exception, so failures never reach the caller.
 */
using Licensing2;
using App.Resources2;
using System;
using System.Collections;
using System.Management;
using System.Security.Cryptography;
using System.Security.Principal;
using System.Text;


namespace Licensing
{
	internal class LicenseInfo
	{
        private DateTime 				expirationDate;
        private bool 					useExpirationDate;
        private bool 					useExpirationDays;
        private int 					expirationDays;
        private int 					remainingDays;
        private int 					executions;
        private int 					remainingRuntime;
        private int 					remainingExecutions;
        private bool 					useExecutions;
        private bool 					useRuntime;
        private int 					runtime;
        private bool 					useGlobalTime;
        private int 					globalTime;
        private int 					remainingGlobalTime;
        private int 					instances;
        private bool 					useInstances;
        private bool 					useCustomerName;
        private bool 					useHardwareId;
        private string 					hardwareId;
        /// <summary>
        /// SortedList is a reference type, so the setter keeps the caller's list and the getter
        /// hands that same instance back; changes made through either reference are seen by both.
        /// </summary>
        private SortedList 				additionalData;
        private LicenseKey licenseKey;
        private LicenseKey registrationKey;
        private LicenseKey activationKey;
        private StorageKind storageKind;
        private bool 					persistLicense;
        private string 					licenseServer;
        private bool 					floatingLicense;
        private string 					applicationName;
        private bool 					option1;
        private bool 					option2;
        private bool 					option3;
        private bool 					option4;
        private bool 					option5;
        private bool 					option6;
        private bool 					option7;
				
		/// <summary>
		/// These methods go through the FloatingLicense property below rather than the field, so
		/// both routes read and write the same floatingLicense value.
		/// </summary>
		public bool 							GetFloatingLicense () { return FloatingLicense; }
		public void 							SetFloatingLicense (bool e) { FloatingLicense = e; }
		
		public string 							GetApplicationName () { return applicationName; }
		public void 							SetApplicationName (string e) { applicationName = e; }
		
		public LicenseKey 						GetLicenseKey () { return licenseKey; }
		public void 							SetLicenseKey (LicenseKey e) { licenseKey = e; }
		
		public LicenseKey 						GetRegistrationKey () { return registrationKey; }
		public void 							SetRegistrationKey (LicenseKey e) { registrationKey = e; }
		
		public LicenseKey 						GetActivationKey () { return activationKey; }
		public void 							SetActivationKey (LicenseKey e) { activationKey = e; }
		
		public StorageKind 						GetStorageKind () { return storageKind; }
		public void 							SetStorageKind (StorageKind e) { storageKind = e; }
		
		public bool 							GetPersistLicense () { return persistLicense; }
		public void 							SetPersistLicense (bool e) { persistLicense = e; }
		       
		public bool								FloatingLicense
		{
	        get { return floatingLicense; }
	        set { floatingLicense = value; }
	    }
	    
		public string							LicenseServer
		{
	        get { return licenseServer; }
	        set { licenseServer = value; }
	    }
	    
		public DateTime							ExpirationDate
		{
	        get { return expirationDate; }
	        set { expirationDate = value; }
	    }
	
		public bool 							GetUseExpirationDate () { return useExpirationDate; }
		public void 							SetUseExpirationDate (bool e) { useExpirationDate = e; }
		
		public bool 							GetUseExpirationDays () { return useExpirationDays; }
		public void 							SetUseExpirationDays (bool e) { useExpirationDays = e; }
		
		/// <summary>
		/// ExpirationDays is stored independently of the useExpirationDays flag; setting one does
		/// not change the other.
		/// </summary>
		public int 								ExpirationDays { get { return expirationDays; } set { expirationDays = value; } }
		
		/// <summary>
		/// remainingDays is not computed from ExpirationDate or ExpirationDays; it holds whatever
		/// was last passed to SetRemainingDays. The same holds for remainingExecutions,
		/// remainingGlobalTime and remainingRuntime.
		/// </summary>
		public int 								GetRemainingDays () { return remainingDays; }
		public void 							SetRemainingDays (int e) { remainingDays = e; }
		
 		public int								Executions { get { return executions; } set { executions = value; } }

 		public int								GetRemainingExecutions () { return remainingExecutions; }
		public void 							SetRemainingExecutions (int e) { remainingExecutions = e; }

		public bool 							GetUseExecutions () { return useExecutions; }
		public void 							SetUseExecutions (bool e) { useExecutions = e; }

		public bool 							GetUseRuntime () { return useRuntime; }
		public void 							SetUseRuntime (bool e) { useRuntime = e; }

		public int 								Runtime { get { return runtime; } set { runtime = value; } }

		public bool 							GetUseGlobalTime () { return useGlobalTime; }
		public void 							SetUseGlobalTime (bool e) { useGlobalTime = e; }
		
		public int 								GlobalTime { get { return globalTime; } set { globalTime = value; } }

		public int 								GetRemainingGlobalTime () { return remainingGlobalTime; }
		public void 							SetRemainingGlobalTime (int e) { remainingGlobalTime = e; }
		
		public int 								Instances { get { return instances; } set { instances = value; } }

		public bool 							GetUseInstances () { return useInstances; }
		public void 							SetUseInstances (bool e) { useInstances = e; }
		
		public bool 							GetUseCustomerName () { return useCustomerName; }
		public void 							SetUseCustomerName (bool e) { useCustomerName = e; }

		/// <summary>
		/// The result comes from the stored license record, not from this object, and
		/// useCustomerName is not consulted. Any exception, from loading or from the Replace call,
		/// ends in the catch, which returns an empty string.
		/// </summary>
		public string 							GetCustomerName () { 
			try
			{ 
				lock (LicenseGuard.SyncRoot)
				{
					// SetCustomerName runs the same key build and load sequence, so both methods
					// work on the same stored record.
					LicenseGuard.BuildLicenseKey(true);
					
					LicenseGuard.LicenseData2 customer = null;
					// All three loaders receive the same variable by ref, so the record returned
					// is whatever the last of these calls leaves in it.
					LicenseGuard.LoadLicenseFromRegistry(ref customer, null, true);
					LicenseGuard.ReadDiskLicense(ref customer, this.GetType(), null);
					LicenseGuard.LoadLicenseFiles(ref customer, null, true);
					
					// If no loader supplies a record, a new empty one is used, so the method still
					// returns a value instead of dereferencing null.
					if (customer == null)
						customer = new LicenseGuard.LicenseData2();
					
					// This substitution maps string 1056 to 692, the reverse of the one
					// SetCustomerName applies. A name written and then read back therefore passes
					// through both substitutions.
					return customer.CustomerName.Replace(EmbeddedResourceDecryptor.GetString(1056), EmbeddedResourceDecryptor.GetString(692)); 
				} 
			} catch { } return ""; 
		}
		/// <summary>
		/// When CheckPublicKeyToken(128) returns true, the method does nothing at all. Otherwise it
		/// loads the record, sets the name and saves it. A null argument throws inside the try and
		/// is swallowed, so nothing is saved and the caller gets no sign of failure.
		/// </summary>
		public void 							SetCustomerName (string e) { if (EmbeddedResourceDecryptor.CheckPublicKeyToken(128)) {} else try 
		{ 
			lock (LicenseGuard.SyncRoot)
			{
				LicenseGuard.BuildLicenseKey(true);
				
				LicenseGuard.LicenseData2 customer = null;
				LicenseGuard.LoadLicenseFromRegistry(ref customer, null, true);
				LicenseGuard.ReadDiskLicense(ref customer, this.GetType(), null);
				LicenseGuard.LoadLicenseFiles(ref customer, null, true);
				
				if (customer == null)
					customer = new LicenseGuard.LicenseData2();
				
				// The stored form replaces string 692 with 1056; GetCustomerName undoes this when
				// it reads the name.
				customer.CustomerName = e.Replace(EmbeddedResourceDecryptor.GetString(692), EmbeddedResourceDecryptor.GetString(1056));
				
				// The record passed here is the one loaded above, not a fresh one, and
				// CustomerName is the only field this method changes. The save happens while the
				// lock is still held.
				LicenseGuard.SaveLicense(ref customer, this.GetType(), true, null);
			} 
		} catch { } }

		public bool 							GetUseHardwareId () { return useHardwareId; }
		public void 							SetUseHardwareId (bool e) { useHardwareId = e; }
        
        /// <summary>
        /// The hardware ID is stored exactly as given; nothing in this class compares it with the
        /// machine.
        /// </summary>
        public string							HardwareID
		{
	        get { return hardwareId; }
	        set { hardwareId = value; }
	    }
	    
	    public SortedList						GetAdditionalData () { return additionalData; }
		public void 							SetAdditionalData (SortedList e) { additionalData = e; }
		
		public bool 							GetOption1 () { return option1; }
		public void 							SetOption1 (bool e) { option1 = e; }
		
		public bool 							GetOption2 () { return option2; }
		public void 							SetOption2 (bool e) { option2 = e; }
		
		public bool 							GetOption3 () { return option3; }
		public void 							SetOption3 (bool e) { option3 = e; }
		
		public bool 							GetOption4 () { return option4; }
		public void 							SetOption4 (bool e) { option4 = e; }
		
		public bool 							GetOption5 () { return option5; }
		public void 							SetOption5 (bool e) { option5 = e; }
		
		public bool 							GetOption6 () { return option6; }
		public void 							SetOption6 (bool e) { option6 = e; }

		public bool 							GetOption7 () { return option7; }
		public void 							SetOption7 (bool e) { option7 = e; }

		/// <summary>
		/// remainingRuntime is separate from the Runtime total. Changing Runtime leaves it
		/// untouched.
		/// </summary>
		public int 								GetRemainingRuntime () { return remainingRuntime; }
		public void 							SetRemainingRuntime (int e) { remainingRuntime = e; }
	}
}
