/*
 * Runs the timer-driven license checks nested in HardwareLicenseProvider.
 * LicenseValidator2.CheckLicense sends a packet holding a type byte, the license id, 8 random
 * bytes, the installation id and the license key through the channel. It refreshes lastCheck only
 * when the reply echoes the random bytes and installation id, and once lastCheck is older than
 * graceSeconds it reports a heartbeat timeout and tears the connection down. ExpiryHandler and
 * ReminderHandler each add one to a UsageCounter and, at the threshold, set and report an expired
 * status, may show a message, and may end the process through ClockWatchdog or TerminateProcess.
 * ReminderHandler does its work while holding HardwareLicenseProvider.SyncRoot.
 */
#region Using Declarations

using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.ComponentModel;

#endregion

namespace Licensing
{    
    #region LicenseProvider(internal)  
    internal partial class HardwareLicenseProvider : LicenseProvider
    {
        #region KernelEventHandler
        /// <summary>
        /// 核心事件處理站器
        /// </summary>
        private partial class LicenseValidator2
        {
            #region 方法
            /// <summary>
            /// Called per timer tick with a state object; a boxed true marks the packet as type 2.
            /// Each successful round trip moves lastCheck forward, and failed ones leave it alone,
            /// so repeated failures end in the timeout branch.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CheckLicense(object e)
            {
                // The timeout test comes before any channel work, so a stale lastCheck always
                // triggers teardown, even while a channel is still being created.
                if ((DateTime.Now - this.lastCheck).TotalSeconds > this.graceSeconds)
                {
                    //驗證
                    if (CryptoGuard.LicenseRuntime.GetInstance().GetAssemblySource() == CryptoGuard.AssemblySource.HDD)
                    {
                        CryptoGuard.LicenseRuntime.GetInstance().ReportHddStatus(CryptoGuard.LicenseStatus.HeartbeatTimeout);
                    }

                    // Both source checks run independently; the status goes to the HDD report, the
                    // external-assembly report, or neither, depending on where the assembly was
                    // loaded from.
                    if (CryptoGuard.LicenseRuntime.GetInstance().GetAssemblySource() == CryptoGuard.AssemblySource.ExternalAssembly)
                    {
                        CryptoGuard.LicenseRuntime.GetInstance().ReportExternalStatus(CryptoGuard.LicenseStatus.HeartbeatTimeout);
                    }

                    //避免Timeout導致 Reference Null
                    DisposeServiceTimer();
                    //避免Timeout導致重複close conn
                    CryptoGuard.LicenseRuntime.CloseConnection();
                    // Disposing the service timer first stops further ticks from arriving while
                    // the connection is closed and the state is forwarded.
                    ForwardLicenseState(this.config);
                }
                else if(!this.isCreatingChannel)
                {
                    //增加注册状态确认
                    if (null == this.channel)
                    {
                        // Lazily opens the channel on the first tick, or after a reset, when none
                        // exists and no creation is already in progress.
                        CreateChannel();
                    }
                    //確認 Reference
                    if (null == this.channel)
                    {
                        // Creation may leave the channel null; the tick is then skipped without
                        // touching lastCheck, so time keeps running toward the grace limit.
                        return;
                    }
                    // Any exception from packet building, the transform or reply parsing lands in
                    // the catch below, which rebuilds the channel.
                    try
                    {
                        //在封包头之前加上一个byte作为辨识
                        byte[] bytSend;
                        // The 8 random bytes act as a nonce that the reply must echo back at the
                        // start of its code block, so an earlier reply cannot satisfy a later
                        // check.
                        byte[] bytRan = new byte[8];
                        using (RandomNumberGenerator myrandom = RandomNumberGenerator.Create())
                        {
                            myrandom.GetBytes(bytRan);
                        }
                        //加入 啟動時間
                        byte[] bytTransfer = new byte[33 + this.licenseKey.Length];

                        //Heartbeat / Login
                        if (e is bool && ((bool)e))
                        {
                            // Byte 0 holds the packet type: a boxed true gives 2, and anything
                            // else, including null or false, gives 1.
                            bytTransfer[0] = (byte)(2);
                        }
                        else
                        {
                            bytTransfer[0] = (byte)(1);
                        }

                        // Layout: the id bytes start at offset 1, the nonce at 9, the installation
                        // id at 17 and the key at 33. For example, a 10-byte key gives a 43-byte
                        // packet.
                        Array.Copy(BitConverter.GetBytes(this.licenseId), 0, bytTransfer, 1, BitConverter.GetBytes(this.licenseId).Length);
                        Array.Copy(bytRan, 0, bytTransfer, 9, bytRan.Length);
                        //加入 啟動時間
                        Array.Copy(this.installationId.ToByteArray(), 0, bytTransfer, 17, this.installationId.ToByteArray().Length);
                        // The key is copied last and fills exactly the tail, since the array was
                        // sized as 33 plus the key length.
                        Array.Copy(this.licenseKey, 0, bytTransfer, 33, this.licenseKey.Length);
                        // The channel's Transform both sends the packet and returns the reply
                        // bytes, or null, which the length test below rejects.
                        bytSend = this.channel.Transform(bytTransfer);
                        //驗證回傳資料
                        if (null != bytSend && 8 <= bytSend.Length)
                        {
                            // Replies shorter than 8 bytes or failing ValidateLicense are ignored,
                            // and lastCheck stays unchanged.
                            byte[] sourceData = bytSend;
                            //确认是取得对方利用封包头做成的hash值
                            if (LicenseSettings.ValidateLicense(sourceData))
                            {
                                MemoryStream memoryStream = new MemoryStream(sourceData);
                                BinaryReader read = new BinaryReader(memoryStream);
                                memoryStream.Position = 0;
                                // The reply begins with an Int32 length prefix followed by that
                                // many key bytes.
                                byte[] bytKeyTemp = read.ReadBytes(read.ReadInt32());
                                // The rest after the 4-byte prefix and the key is the code block.
                                // For example, a 60-byte reply with prefix 20 yields a 20-byte key
                                // and a 36-byte code block.
                                byte[] bytCode = read.ReadBytes((int)memoryStream.Length - 1 - 3 - bytKeyTemp.Length);
                                read.Close();

                                //加入KEY驗證
                                //如果驗證序號相同，且啟動識別碼也相同，則視為驗證成功，將連線時間設到最新
                                if (ArraySegmentsEqual(bytRan, bytCode, 0, 0, 8)
                                    //加入 啟動時間
                                    && ArraySegmentsEqual(this.installationId.ToByteArray(), bytCode, 0, 8, 16))
                                {
                                    // Reached only when the calls match the nonce against code
                                    // offset 0 for 8 bytes and the installation id against offset
                                    // 8 for 16 bytes.
                                    this.lastCheck = DateTime.Now;
                                }
                            }
                        }
                    }
                    catch
                    {
                        // A reset replaces a broken channel for the next tick; if it fails too,
                        // the error is swallowed and channel creation is retried on the next tick
                        // if no channel remains.
                        try
                        {
                            CloseChannel();
                            CreateChannel();
                        }
                        catch
                        {
                        }
                    }
                }
            }
            #endregion
        }
        #endregion

        #region MessgaeHandler
        /// <summary>
        /// 訊息事件處理站器
        /// </summary>
        private class UsageCounter
        {
            #region 欄位
            /// <summary>
            /// Time Out 次數
            /// </summary>
            internal int MaxCount = 0;
            /// <summary>
            /// 累加的 Time Out 次數
            /// </summary>
            internal int CurrentCount = 0;
            #endregion
        }
        #endregion

        #region EventHandlerDecider
        /// <summary>
        /// 事件驅動器
        /// </summary>
        private class ExpiryHandler
        {
            #region 欄位
            /// <summary>
            /// 驅動觸發器
            /// </summary>
            internal static ExpiryHandler Instance;
            /// <summary>
            /// Timer event
            /// </summary>
            internal Timer expiryTimer = null;
            /// <summary>
            /// 處理器
            /// </summary>
            internal UsageCounter usage = null;
            /// <summary>
            /// time out 辨識
            /// </summary>
            private bool countIncremented = false;
            /// <summary>
            /// 資料規格
            /// </summary>
            private LicenseSettings config = null;
            /// <summary>
            /// 程式集
            /// </summary>
            private Assembly assembly = null;
            #endregion

            #region 方法
            #region 建構方法
            /// <summary>
            /// Stores only the settings and assembly; the timer and usage counter are assigned from
            /// outside after construction.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public ExpiryHandler(LicenseSettings e, Assembly @as)
            {
                this.assembly = @as;
                this.config = e;
            }
            #endregion

            #region Dispose
            /// <summary>
            /// Stops this handler's timer and clears the static Instance, whether or not this
            /// object is the one Instance referred to.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public void Release()
            {
                if (null != this.expiryTimer)
                {
                    this.expiryTimer.Dispose();
                }
                Instance = null;
            }
            #endregion

            #region 事件觸發器
            /// <summary>
            /// Timer callback that acts at most once per handler. It disposes its own timer first
            /// so no further ticks fire, and a null timer just ends in the empty catch.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void EnforceLicense(object e)
            {
                //時間到，關閉定時器
                try
                {
                    this.expiryTimer.Dispose();
                }
                catch
                {
                }
                // countIncremented keeps repeated calls on the same handler from adding more than
                // one to CurrentCount.
                if (!countIncremented)
                {
                    usage.CurrentCount++;
                    countIncremented = true;
                }
                try
                {
                    // With SettingFlag40 the count must reach MaxCount; for example, MaxCount 3
                    // and a count of 2 before this call gives 3, so it fires. Without the flag,
                    // any positive count fires.
                    if ((config.SettingFlag40 && this.usage.MaxCount <= this.usage.CurrentCount) || (!config.SettingFlag40 && this.usage.CurrentCount > 0))
                    {
                        //判斷Web or Window
                        if (null != config && config.SettingFlag14)
                        {
                            // SettingFlag14 picks the silent expired status instead of the normal
                            // one.
                            CryptoGuard.LicenseRuntime.GetInstance().SetStatus(CryptoGuard.LicenseStatus.ExpiredSilent);
                        }
                        else
                        {
                            CryptoGuard.LicenseRuntime.GetInstance().SetStatus(CryptoGuard.LicenseStatus.Expired);
                        }

                        //驗證
                        if (CryptoGuard.LicenseRuntime.GetInstance().GetAssemblySource() == CryptoGuard.AssemblySource.HDD)
                        {
                            // The status just set is read back and reported to the sink that
                            // matches the assembly source.
                            CryptoGuard.LicenseRuntime.GetInstance().ReportHddStatus(CryptoGuard.LicenseRuntime.GetInstance().GetStatus());
                        }

                        if (CryptoGuard.LicenseRuntime.GetInstance().GetAssemblySource() == CryptoGuard.AssemblySource.ExternalAssembly)
                        {
                            CryptoGuard.LicenseRuntime.GetInstance().ReportExternalStatus(CryptoGuard.LicenseRuntime.GetInstance().GetStatus());
                        }

                        //增加是否顯示Messgae
                        if (config.SettingFlag55)
                        {
                            //Full Screen 非置頂，就關閉置頂
                            if (config.SettingFlag43)
                            {
                                #region 置頂 視窗
                                //Full Screen 前啟動 Timer
                                if (HardwareLicenseProvider.IsValid)
                                {
                                    // The watchdog starts before the window is disabled and the
                                    // message shown, using ValidationStatus as the due time in
                                    // milliseconds and repeating every 30000 ms, so shutdown does
                                    // not depend on the message call returning.
                                    ClockWatchdog.exitTimer = new Timer(new TimerCallback(new ClockWatchdog().OnExitTimer), null, HardwareLicenseProvider.ValidationStatus, 30000);
                                }

                                try
                                {
                                    // Disabling the main window blocks input behind the message;
                                    // failures, such as a process with no window, are ignored.
                                    HardwareLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                }
                                catch
                                {
                                }
                                #endregion
                            }
                            //開啟式窗
                            string strTitle = config.SettingText66;
                            //顯示 Message
                            HardwareLicenseProvider.ShowMessage(strTitle);
                        }

                        // Under SettingFlag43 the process is ended with exit code 1 after any
                        // message; the watchdog timer covers the case where this call fails.
                        if (config.SettingFlag43)
                        {
                            //增加 Full Screen
                            try
                            {
                                HardwareLicenseProvider.TerminateProcess(HardwareLicenseProvider.GetCurrentProcess(), 1);
                            }
                            catch
                            {
                            }
                        }
                    }
                }
                catch
                {
                }
            }
            #endregion
            #endregion
        }
        #endregion

        #region DemoGuard
        /// <summary>
        /// Demo Guard
        /// </summary>
        private class ClockWatchdog
        {
            #region 欄位
            /// <summary>
            /// Timer event
            /// </summary>
            internal static Timer exitTimer = null;
            #endregion

            #region 方法
            /// <summary>
            /// Disposes the shared static timer first so the 30000 ms period cannot fire again,
            /// then ends the process with exit code 1. A failed termination is not retried.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void OnExitTimer(object e)
            {
                // exitTimer is static, so a later assignment from another handler replaces the
                // reference that gets disposed here.
                exitTimer.Dispose();
                try
                {
                    HardwareLicenseProvider.TerminateProcess(HardwareLicenseProvider.GetCurrentProcess(), 1);
                }
                catch
                {
                }
            }
            #endregion
        }
        #endregion

        #region ReminderHandler
        /// <summary>
        /// 核心事件處理站器
        /// </summary>
        private class ReminderHandler
        {
            #region 欄位
            /// <summary>
            /// 驅動觸發器
            /// </summary>
            internal static ReminderHandler Instance;
            /// <summary>
            /// 定時器
            /// </summary>
            internal Timer reminderTimer = null;
            /// <summary>
            /// 處理器
            /// </summary>
            internal UsageCounter usage = null;
            /// <summary>
            /// Lock Tag
            /// </summary>
            private bool countIncremented = false;
            /// <summary>
            /// 資料規格
            /// </summary>
            private LicenseSettings config = null;
            /// <summary>
            /// 特殊屬性資料
            /// </summary>
            private LicenseRecord state = null;
            /// <summary>
            /// 代理人類別
            /// </summary>
            private Type hostType = null;

            /// <summary>
            /// 傳入 PreLoad 參數
            /// </summary>
            private byte[] keyData = null;
            /// <summary>
            /// 傳入 Agent 參數
            /// </summary>
            private byte[] signatureData = null;
            #endregion

            #region 方法
            #region 建構方法
            /// <summary>
            /// The empty arrays set first are overwritten by the parameters, so keyData and
            /// signatureData end up as passed, null included.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public ReminderHandler(LicenseSettings e, LicenseRecord @as, Type by, byte[] @do, byte[] @if)
            {
                this.keyData = new byte[] { };
                this.signatureData = new byte[] { };
                this.config = e;
                this.state = @as;
                this.hostType = by;
                this.keyData = @do;
                this.signatureData = @if;
            }
            #endregion

            #region Dispose
            /// <summary>
            /// Disposes reminderTimer if set and clears the static Instance, whether or not this
            /// object is the one Instance referred to.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public void Release()
            {
                if (null != this.reminderTimer)
                {
                    this.reminderTimer.Dispose();
                }
                Instance = null;
            }
            #endregion

            #region 事件觸發器
            /// <summary>
            /// Runs the reminder check under HardwareLicenseProvider.SyncRoot, so it never overlaps
            /// other code that holds the same lock.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void OnReminderTimer(object e)
            {
                string  //訊息
                        strTitleCopy;
                // blLockGot tells the finally block whether Monitor.Enter actually took the lock,
                // so Exit is called only when it is held.
                bool blLockGot = false;

                object locker = null;
                try
                {
                    System.Threading.Monitor.Enter(
                        locker = HardwareLicenseProvider.SyncRoot, ref blLockGot);
                    //增加注册状态确认
                    if (DateTime.Compare(DateTime.Now, state.issueDate) >= 0)
                    {
                        // issueDate only moves forward: if the clock reads earlier than the stored
                        // value (stored 10:00, clock 09:00), nothing changes and the later stored
                        // time is kept for the expiry test below.
                        state.issueDate = DateTime.Now;
                        // The advanced date is saved through SaveLicense, which receives state by
                        // reference, before the expiry comparison uses it.
                        SaveLicense(ref state, hostType, true, null);
                    }
                    //请求端的程式计算本身注册到期时间
                    if (state.issueDate >= config.SettingDate30)
                    {
                        //首先Timer計數 +1
                        if (!this.countIncremented)
                        {
                            // As in ExpiryHandler, each handler instance adds at most one to the
                            // usage count, however many ticks pass the date test.
                            this.usage.CurrentCount++;
                            this.countIncremented = true;
                        }
                        // Same threshold rule as ExpiryHandler: with SettingFlag40 the count must
                        // reach MaxCount, and without it any positive count triggers expiry.
                        if ((this.config.SettingFlag40 && this.usage.MaxCount <= this.usage.CurrentCount) || (!this.config.SettingFlag40 && this.usage.CurrentCount > 0))
                        {
                            try
                            {
                                //Web 不顯示
                                if (null != this.config && this.config.SettingFlag14)
                                {
                                    // SettingFlag14 selects the silent status; the status is then
                                    // read back and reported to the matching source.
                                    CryptoGuard.LicenseRuntime.GetInstance().SetStatus(CryptoGuard.LicenseStatus.ExpiredSilent);
                                }
                                else
                                {
                                    CryptoGuard.LicenseRuntime.GetInstance().SetStatus(CryptoGuard.LicenseStatus.Expired);
                                }

                                //驗證
                                if (CryptoGuard.LicenseRuntime.GetInstance().GetAssemblySource() == CryptoGuard.AssemblySource.HDD)
                                {
                                    CryptoGuard.LicenseRuntime.GetInstance().ReportHddStatus(CryptoGuard.LicenseRuntime.GetInstance().GetStatus());
                                }

                                if (CryptoGuard.LicenseRuntime.GetInstance().GetAssemblySource() == CryptoGuard.AssemblySource.ExternalAssembly)
                                {
                                    CryptoGuard.LicenseRuntime.GetInstance().ReportExternalStatus(CryptoGuard.LicenseRuntime.GetInstance().GetStatus());
                                }

                                // 重複 tick 會發出逾時訊息,造成錯誤訊息不停出現
                                this.reminderTimer.Dispose();
                                // Here the message is controlled by SettingFlag46, while
                                // ExpiryHandler uses SettingFlag55 and a fixed title.
                                if (this.config.SettingFlag46)
                                {
                                    //避免分段管理Web端时取得中文不正确                                    
                                    strTitleCopy = this.config.SettingText57;
                                    // Two placeholders in the template are filled with the expiry
                                    // date and the current time, each formatted by
                                    // DateTime.ToString.
                                    strTitleCopy = strTitleCopy.Replace(LicenseConstants.SettingKey19, this.config.SettingDate30.ToString());
                                    strTitleCopy = strTitleCopy.Replace(LicenseConstants.SettingKey20, DateTime.Now.ToString());

                                    //Full Screen 不是非在置頂就 try catch 關閉
                                    if (this.config.SettingFlag43)
                                    {
                                        #region 置頂 視窗
                                        //Full Screen 前啟動 Timer
                                        if (HardwareLicenseProvider.IsValid)
                                        {
                                            // As in ExpiryHandler, the exit watchdog starts before
                                            // the window is disabled, so termination still happens
                                            // if the message stays open.
                                            ClockWatchdog.exitTimer = new Timer(new TimerCallback(new ClockWatchdog().OnExitTimer), null, HardwareLicenseProvider.ValidationStatus, 30000);
                                        }

                                        try
                                        {
                                            HardwareLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                        }
                                        catch
                                        {
                                        }
                                        #endregion
                                    }
                                    //開啟式窗
                                    //顯示 Message
                                    HardwareLicenseProvider.ShowMessage(strTitleCopy);
                                }
                                // Under SettingFlag43 the process ends with exit code 1 whether or
                                // not a message was shown.
                                if (this.config.SettingFlag43)
                                {
                                    //增加 Fulle Screen
                                    try
                                    {
                                        HardwareLicenseProvider.TerminateProcess(HardwareLicenseProvider.GetCurrentProcess(), 1);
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
                finally
                {
                    // The lock is released on every path, including exceptions from SaveLicense or
                    // the date comparisons, which are not caught here.
                    if (blLockGot)
                        System.Threading.Monitor.Exit(locker);
                }
            }
            #endregion
            #endregion
        }
        #endregion

        #region BackgroundValidator
        /// <summary>
        /// 事件驅動器
        /// </summary>
        private partial class BackgroundValidator
        {
            #region 欄位
            /// <summary>
            /// 驅動觸發器
            /// </summary>
            internal static BackgroundValidator Instance;
            /// <summary>
            /// 定時器
            /// </summary>
            internal Timer checkTimer = null;
            /// <summary>
            /// 資料規格
            /// </summary>
            private LicenseSettings config = null;
            /// <summary>
            /// 特殊屬性資料
            /// </summary>
            private LicenseRecord state = null;
            /// <summary>
            /// 處理器
            /// </summary>
            internal UsageCounter usage = null;
            /// <summary>
            /// Lock Tag
            /// </summary>
            private bool countIncremented = false;
            /// <summary>
            /// 代理人類別
            /// </summary>
            private Type hostType = null;
            /// <summary>
            /// 傳入 PreLoad 參數
            /// </summary>
            private byte[] keyData = null;
            /// <summary>
            /// 傳入 Agent 參數
            /// </summary>
            private byte[] signatureData = null;
            #endregion

            #region 方法
            #region 建構方法
            /// <summary>
            /// Stores the settings, record, host type and the two byte arrays; checkTimer and usage
            /// are set from outside.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public BackgroundValidator(LicenseSettings e, LicenseRecord @as, Type by, byte[] @do, byte[] @if)
            {
                // These empty defaults are replaced by the parameters a few lines below.
                this.keyData = new byte[] { };
                this.signatureData = new byte[] { };
                this.config = e;
                this.state = @as;
                this.hostType = by;
                this.keyData = @do;
                this.signatureData = @if;
            }
            #endregion

            #region Dispose
            [MethodImpl(MethodImplOptions.NoInlining)]
            public void Release()
            {
                if (null != this.checkTimer)
                {
                    this.checkTimer.Dispose();
                }
                // Clears the static Instance after stopping the timer, even if Instance points to
                // a different validator.
                Instance = null;
            }
            #endregion
            #endregion
        }
        #endregion
    }
    #endregion
}
