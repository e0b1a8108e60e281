/*
 * Holds a product's licensing settings as plain mutable state. These cover an expiration date and
 * day limit, execution, runtime, global-time and instance limits (each with an on/off flag and a
 * units value), up to three lock types with a hardware ID, an activation type, registration and
 * floating-license server details, and a group of message-activation flags. Every property reads
 * and writes a single backing field with no validation, except ContactMessageEncoded, which
 * translates on the way in and out. Nothing here ties an enabled flag to its value, so callers
 * decide how the pairs are read together.
 */
using System;
using System.Collections;
using System.ServiceModel;

namespace GlobalResources
{
    internal class GenericAPI
    {
        /// <summary>
        /// Parsed once per instance with the current culture; since month and day are both 1,
        /// day-first and month-first cultures give the same date. The default sits at the far end
        /// of the DateTime range, well past any real date.
        /// </summary>
        private DateTime expirationDate = DateTime.Parse("1/1/9999 00:00:00", System.Globalization.CultureInfo.CurrentCulture);
        /// <summary>
        /// Every enable flag in this class starts false, so a new instance has no limit switched on
        /// until a caller sets one.
        /// </summary>
        private bool dateEnabled = false;
        private bool expirationDaysEnabled = false;
        /// <summary>
        /// Every count and units field starts at 1 rather than 0. The setters take any int
        /// unchecked, including zero or negatives.
        /// </summary>
        private int expirationDays = 1;
        private int expirationDaysUnits = 1;
        private int executions = 1;
        private int runtimeUnits = 1;
        private int executionsUnits = 1;
        private bool executionsEnabled = false;
        private bool runtimeEnabled = false;
        private int runtime = 1;
        private bool buildRuntimeEnabled = false;
        private int globalTime = 1;
        private int globalTimeUnits = 1;
        private int instances = 1;
        private bool instancesEnabled = false;
        private bool globalTimeEnabled = false;
        private bool buildLockDevice = false;
        private string hardwareID = ""; // Build variable
        /// <summary>
        /// Created empty for each instance, so the getter never returns null unless a caller
        /// assigns null through the setter.
        /// </summary>
        private SortedList buildAllLockList = new SortedList();
        /// <summary>
        /// All three lock-type slots start as LockType.Child and are independent fields; setting
        /// one does not change the others.
        /// </summary>
        private LockType buildLockType = LockType.Child;
        private LockType buildLockType2 = LockType.Child;
        private LockType buildLockType3 = LockType.Child;
        /// <summary>
        /// Defaults to ActivationType.None until a caller assigns another activation type.
        /// </summary>
        private ActivationType buildActivation = ActivationType.None;
        private bool registered = false;
        /// <summary>
        /// Starts as an empty string, not null. Reads stay non-null until a caller stores null
        /// through LicenseServer.
        /// </summary>
        private string licenseServer = "";
        private bool floatingLicense = false;
        /// <summary>
        /// Starts empty, so ContactMessageEncoded returns an empty string until a message is
        /// stored.
        /// </summary>
        private string contactMessage = "";
        private bool buildTrialMessageActivation = false;
        private bool buildInstanceMessageActivation = false;
        private bool buildExpiredMessageActivation = false;
        private bool buildNoGoMessageActivation = false;
        private bool buildExecutionsMessageActivation = false;
        private bool buildVersionMessageActivation = false;
        private bool buildRuntimeMessageActivation = false;

        // IsFloating Property
        public bool IsFloating
        {
            // IsFloating is only an alias: both accessors go through FloatingLicense, so the two
            // properties always share one field.
            get { return FloatingLicense; }
            set { FloatingLicense = value; }
        }

        // FloatingLicense Property
        public bool FloatingLicense
        {
            // Backs both FloatingLicense and IsFloating; writing either one changes what both
            // return.
            get { return floatingLicense; }
            set { floatingLicense = value; }
        }

        // LicenseServer Property
        public string LicenseServer
        {
            get { return licenseServer; }
            set { licenseServer = value; }
        }

        // ExpirationDate Property
        public DateTime ExpirationDate
        {
            get { return expirationDate; }
            set { expirationDate = value; }
        }

        // ExpirationDateEnabled Property
        public bool DateEnabled
        {
            get { return dateEnabled; }
            set { dateEnabled = value; }
        }

        // ExpirationDaysEnabled Property
        public bool ExpirationDaysEnabled
        {
            get { return expirationDaysEnabled; }
            set { expirationDaysEnabled = value; }
        }

        // ExpirationDays Property
        public int ExpirationDays
        {
            get { return expirationDays; }
            set { expirationDays = value; }
        }

        // ExpirationDaysUnits Property
        public int ExpirationDaysUnits
        {
            get { return expirationDaysUnits; }
            set { expirationDaysUnits = value; }
        }

        // Executions Property
        public int Executions
        {
            get { return executions; }
            set { executions = value; }
        }

        // ExecutionsUnits Property
        public int ExecutionsUnits
        {
            get { return executionsUnits; }
            set { executionsUnits = value; }
        }

        // ExecutionsEnabled Property
        public bool ExecutionsEnabled
        {
            get { return executionsEnabled; }
            set { executionsEnabled = value; }
        }

        // RuntimeEnabled Property
        public bool RuntimeEnabled
        {
            get { return runtimeEnabled; }
            set { runtimeEnabled = value; }
        }

        // Runtime Property
        public int Runtime
        {
            get { return runtime; }
            set { runtime = value; }
        }

        // BuildRuntimeEnabled Property
        public bool BuildRuntimeEnabled
        {
            get { return buildRuntimeEnabled; }
            set { buildRuntimeEnabled = value; }
        }

        // GlobalTime Property
        public int GlobalTime
        {
            get { return globalTime; }
            set { globalTime = value; }
        }

        // GlobalTimeUnits Property
        public int GlobalTimeUnits
        {
            get { return globalTimeUnits; }
            set { globalTimeUnits = value; }
        }

        // Instances Property
        public int Instances
        {
            get { return instances; }
            set { instances = value; }
        }

        // InstancesEnabled Property
        public bool InstancesEnabled
        {
            get { return instancesEnabled; }
            set { instancesEnabled = value; }
        }

        // GlobalTimeEnabled Property
        public bool GlobalTimeEnabled
        {
            get { return globalTimeEnabled; }
            set { globalTimeEnabled = value; }
        }

        // BuildLockDevice Property
        public bool BuildLockDevice
        {
            get { return buildLockDevice; }
            set { buildLockDevice = value; }
        }

        // HardwareID Property Build variable
        public string HardwareID
        {
            get { return hardwareID; }
            set { hardwareID = value; }
        }

        // BuildAllLockList Property
        public SortedList BuildAllLockList
        {
            get
            {
                // Returns the stored instance itself, not a copy, so entries a caller adds or
                // removes show up for every other holder of this object.
                return buildAllLockList;
            }
            set
            {
                // Replaces the reference outright, and the setter does no null check. Code that
                // held the old list keeps the old instance, which no longer belongs to this
                // object.
                buildAllLockList = value;
            }
        }

        // BuildLockType Property
        public LockType BuildLockType
        {
            get { return buildLockType; }
            set { buildLockType = value; }
        }

        // BuildLockType2 Property
        public LockType BuildLockType2
        {
            get { return buildLockType2; }
            set { buildLockType2 = value; }
        }

        // BuildLockType3 Property
        public LockType BuildLockType3
        {
            get { return buildLockType3; }
            set { buildLockType3 = value; }
        }

        // BuildActivation Property
        public ActivationType BuildActivation
        {
            get { return buildActivation; }
            set { buildActivation = value; }
        }

        // Registered Property
        public bool Registered
        {
            get { return registered; }
            set { registered = value; }
        }

        // ContactMessage Property
        public string ContactMessage
        {
            get { return contactMessage; }
            set { contactMessage = value; }
        }

        // ContactMessageEncoded Property
        public string ContactMessageEncoded
        {
            get
            {
                try
                {
                    // Encodes only the at sign as %40, the percent-encoded form of '@'; all other
                    // characters pass through unchanged. For example, "help@site" becomes
                    // "help%40site".
                    return contactMessage.Replace("@", "%40");
                }
                catch (Exception) { }
                // Reached only when the Replace call throws, as when contactMessage was set to
                // null through ContactMessage. The getter then yields an empty string instead of
                // failing.
                return "";
            }
            set
            {
                try
                {
                    // Decodes %40 back to '@', so a stored "help%40site" reads back from
                    // ContactMessage as "help@site". A literal "%40" in the input is also turned
                    // into '@'. A null value throws inside the try and is swallowed, leaving
                    // contactMessage unchanged.
                    contactMessage = value.Replace("%40", "@");
                }
                catch (Exception) { }
            }
        }

        // BuildTrialMessageActivation Property
        public bool BuildTrialMessageActivation
        {
            get { return buildTrialMessageActivation; }
            set { buildTrialMessageActivation = value; }
        }

        // BuildInstanceMessageActivation Property
        public bool BuildInstanceMessageActivation
        {
            get { return buildInstanceMessageActivation; }
            set { buildInstanceMessageActivation = value; }
        }

        // BuildExpiredMessageActivation Property
        public bool BuildExpiredMessageActivation
        {
            get { return buildExpiredMessageActivation; }
            set { buildExpiredMessageActivation = value; }
        }

        // BuildNoGoMessageActivation Property
        public bool BuildNoGoMessageActivation
        {
            get { return buildNoGoMessageActivation; }
            set { buildNoGoMessageActivation = value; }
        }

        // BuildExecutionsMessageActivation Property
        public bool BuildExecutionsMessageActivation
        {
            get { return buildExecutionsMessageActivation; }
            set { buildExecutionsMessageActivation = value; }
        }

        // BuildVersionMessageActivation Property
        public bool BuildVersionMessageActivation
        {
            get { return buildVersionMessageActivation; }
            set { buildVersionMessageActivation = value; }
        }

        // BuildRuntimeMessageActivation Property
        public bool BuildRuntimeMessageActivation
        {
            get { return buildRuntimeMessageActivation; }
            set { buildRuntimeMessageActivation = value; }
        }

        // RuntimeUnits Property
        public int RuntimeUnits
        {
            // Like the other units properties, this one is stored apart from the Runtime value and
            // the RuntimeEnabled flag. Changing it alone does not touch either of them.
            get { return runtimeUnits; }
            set { runtimeUnits = value; }
        }
    }
}
