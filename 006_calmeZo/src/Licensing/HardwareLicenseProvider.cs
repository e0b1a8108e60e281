/*
 * Validates a hardware-bound license and supplies a small random generator. The generator is
 * Marsaglia's xorshift128: four 32-bit words (StateA to StateD) shared by all Next* methods, each
 * call advancing them one or more steps. TryValidateEncrypted and TryValidateOverTcp send a
 * request holding a fresh 8-byte nonce and the machine key, check the reply's status byte,
 * signature and echoed nonce, then swap in a single periodic checker whose interval comes from the
 * reply. Failures set status to Invalid or Blocked and, unless silent, go to the handlers that
 * show a message, disable the window or end the process. RefreshLicense gathers a stored license
 * record from the registry and disks, keeping the highest serial.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;
using System.Threading;
using CryptoGuard;
using EmbeddedResources;
using Microsoft.Win32;

#nullable disable
namespace Licensing
{
  internal partial class HardwareLicenseProvider : LicenseProvider
  {
    /// <summary>
    /// Masks one xorshift output to 31 bits. The value int.MaxValue is rejected by recursing for
    /// another step, so results lie in 0..int.MaxValue-1 and each rejection advances the state once
    /// more.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal int NextNonNegativeInt()
    {
      uint num = this.StateA ^ this.StateA << 11;
      this.StateA = this.StateB;
      this.StateB = this.StateC;
      this.StateC = this.StateD;
      this.StateD = this.StateD ^ this.StateD >> 19 ^ (num ^ num >> 8);
      uint flag = this.StateD & int.MaxValue;
      return flag == (uint) int.MaxValue ? this.NextNonNegativeInt() : (int) flag;
    }

    /// <summary>
    /// Scales a 31-bit output by 1/2^31 into [0,1) and multiplies by maxValue, truncating toward
    /// zero. For example, an output of 2^30 gives 0.5, so maxValue 10 returns 5. maxValue 0 always
    /// returns 0, and the result never reaches maxValue.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal int NextIntBelow(int maxValue)
    {
      // The check runs before the state moves, so a rejected call leaves the generator unchanged.
      if (maxValue < 0)
        throw new Exception(ResourceStringLoader.DecryptString(60) + maxValue.ToString() + ResourceStringLoader.DecryptString(64));
      uint num1 = this.StateA ^ this.StateA << 11;
      this.StateA = this.StateB;
      this.StateB = this.StateC;
      this.StateC = this.StateD;
      return (int) (4.6566128730773926E-10 * (double) (int.MaxValue & (int) (this.StateD = (uint) ((int) this.StateD ^ (int) (this.StateD >> 19) ^ ((int) num1 ^ (int) (num1 >> 8))))) * (double) maxValue);
    }

    /// <summary>
    /// Any result outside [minValue, maxValue] is replaced by maxValue, so callers always get an
    /// in-range value.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal int NextIntInRange(int minValue, int maxValue)
    {
      int num = this.NextIntInRangeCore(minValue, maxValue);
      return num < minValue || num > maxValue ? maxValue : num;
    }

    /// <summary>
    /// The span is maxValue - minValue computed as int. If it fits, a 31-bit output scaled by
    /// 1/2^31 is multiplied by the span: for min 5 and max 15 with a scaled value of 0.5, the
    /// result is 5 + 10/2 = 10. If the subtraction overflows, for example min -2e9 and max 2e9, the
    /// span goes negative. That branch uses the full 32-bit output scaled by 1/2^32 and the span
    /// computed as long.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private int NextIntInRangeCore(int minValue, int maxValue)
    {
      // minValue greater than maxValue throws before any state change. Equal bounds give a span of
      // 0 and return minValue.
      if (minValue > maxValue)
        throw new Exception(ResourceStringLoader.DecryptString(68));
      uint num = this.StateA ^ this.StateA << 11;
      this.StateA = this.StateB;
      this.StateB = this.StateC;
      this.StateC = this.StateD;
      int num1 = maxValue - minValue;
      return num1 < 0 ? minValue + (int) (2.3283064365386963E-10 * (double) (this.StateD = (uint) ((int) this.StateD ^ (int) (this.StateD >> 19) ^ ((int) num ^ (int) (num >> 8)))) * (double) ((long) maxValue - (long) minValue)) : minValue + (int) (4.6566128730773926E-10 * (double) (int.MaxValue & (int) (this.StateD = (uint) ((int) this.StateD ^ (int) (this.StateD >> 19) ^ ((int) num ^ (int) (num >> 8))))) * (double) num1);
    }

    /// <summary>
    /// Returns a 31-bit output divided by 2^31, so the range is [0, 1). The largest value is
    /// (2^31-1)/2^31.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal double NextDouble()
    {
      uint num = this.StateA ^ this.StateA << 11;
      this.StateA = this.StateB;
      this.StateB = this.StateC;
      this.StateC = this.StateD;
      return 4.6566128730773926E-10 * (double) (int.MaxValue & (int) (this.StateD = (uint) ((int) this.StateD ^ (int) (this.StateD >> 19) ^ ((int) num ^ (int) (num >> 8)))));
    }

    /// <summary>
    /// Works on local copies of the four state words and writes each output word low byte first,
    /// four bytes per step. The loop bound Length-3 lets only whole words into the loop. For a
    /// 6-byte buffer the loop fills bytes 0..3 and stops at index 4, then one tail step fills bytes
    /// 4 and 5 and drops its upper two bytes. An empty buffer writes nothing and leaves the state
    /// unchanged.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal void FillRandomBytes(byte[] buffer)
    {
      uint num1 = this.StateA;
      uint num2 = this.StateB;
      uint num3 = this.StateC;
      uint num4 = this.StateD;
      int index = 0;
      uint num6;
      int num5 = buffer.Length - 3;
      while (index < num5)
      {
        num6 = num1 ^ num1 << 11;
        num1 = num2;
        num2 = num3;
        num3 = num4;
        num4 = num4 ^ num4 >> 19 ^ (num6 ^ num6 >> 8);
        buffer[index++] = (byte) num4;
        buffer[index++] = (byte) (num4 >> 8);
        buffer[index++] = (byte) (num4 >> 16 /*0x10*/);
        buffer[index++] = (byte) (num4 >> 24);
      }
      // One to three bytes remain here. One extra step supplies them, and its unused high bytes
      // are discarded.
      if (index < buffer.Length)
      {
        num6 = num1 ^ num1 << 11;
        num1 = num2;
        num2 = num3;
        num3 = num4;
        num4 = num4 ^ num4 >> 19 ^ (num6 ^ num6 >> 8);
        buffer[index++] = (byte) num4;
        if (index < buffer.Length)
        {
          buffer[index++] = (byte) (num4 >> 8);
          if (index < buffer.Length)
          {
            buffer[index++] = (byte) (num4 >> 16 /*0x10*/);
            if (index < buffer.Length)
              buffer[index] = (byte) (num4 >> 24);
          }
        }
      }
      // The locals are stored back so the shared generator advances by exactly the number of steps
      // consumed.
      this.StateA = num1;
      this.StateB = num2;
      this.StateC = num3;
      this.StateD = num4;
    }

    /// <summary>
    /// Returns the full 32-bit output with no masking or rejection.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal uint NextUInt()
    {
      uint num = this.StateA ^ this.StateA << 11;
      this.StateA = this.StateB;
      this.StateB = this.StateC;
      this.StateC = this.StateD;
      return this.StateD = (uint) ((int) this.StateD ^ (int) (this.StateD >> 19) ^ ((int) num ^ (int) (num >> 8)));
    }

    /// <summary>
    /// Same 31-bit mask as NextNonNegativeInt but without rejecting int.MaxValue, so the range is
    /// 0..int.MaxValue inclusive.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal int NextMaskedInt()
    {
      uint num = this.StateA ^ this.StateA << 11;
      this.StateA = this.StateB;
      this.StateB = this.StateC;
      this.StateC = this.StateD;
      return int.MaxValue & (int) (this.StateD = (uint) ((int) this.StateD ^ (int) (this.StateD >> 19) ^ ((int) num ^ (int) (num >> 8))));
    }

    /// <summary>
    /// Hands out the bits of one cached word (StateE) from the most significant bit down, using
    /// schemaVersion as a single-bit mask. When the mask equals 1, a new word is drawn and the mask
    /// is reset to bit 31. Each later call shifts the mask right, so one word serves 32 calls. A
    /// call returns true when the tested bit is clear.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal bool NextBit()
    {
      if (this.schemaVersion == 1U)
      {
        uint num = this.StateA ^ this.StateA << 11;
        this.StateA = this.StateB;
        this.StateB = this.StateC;
        this.StateC = this.StateD;
        this.StateE = this.StateD = (uint) ((int) this.StateD ^ (int) (this.StateD >> 19) ^ ((int) num ^ (int) (num >> 8)));
        this.schemaVersion = 2147483648U;
        return ((int) this.StateE & (int) this.schemaVersion) == 0;
      }
      return ((int) this.StateE & (int) (this.schemaVersion >>= 1)) == 0;
    }

    /// <summary>
    /// Timer Elapsed handler. File times count 100 ns ticks, so 10,000,000 ticks is one second. If
    /// the current time is within one second of LastCheck, in either direction because of Math.Abs,
    /// the process is ended with exit code 1. Otherwise LastCheck is refreshed for the next tick.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private static void CheckClockRollback(object sender, System.Timers.ElapsedEventArgs e)
    {
      if (Math.Abs(DateTime.Now.ToFileTimeUtc() - HardwareLicenseProvider.LastCheck.ToFileTimeUtc()) < 10000000L)
        HardwareLicenseProvider.TerminateProcess(HardwareLicenseProvider.GetCurrentProcess(), 1);
      HardwareLicenseProvider.LastCheck = DateTime.Now;
    }

    /// <summary>
    /// Returns false rather than throwing when either segment would run past its array. A count of
    /// 0 with in-range offsets returns true.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private static bool ArraySegmentsEqual(byte[] first, byte[] second, int firstOffset, int secondOffset, int count)
    {
      if (firstOffset + count > first.Length || secondOffset + count > second.Length)
        return false;
      for (int index = 0; index < count; ++index)
      {
        if ((int) first[firstOffset + index] != (int) second[secondOffset + index])
          return false;
      }
      return true;
    }

    /// <summary>
    /// Only when SettingFlag52 is set is SettingText63 shown. With SettingFlag43 also set, it first
    /// may arm the ClockWatchdog exit timer (when IsValid is set, with a due time of
    /// ValidationStatus and a 30-second period) and disables the main window, ignoring errors such
    /// as a missing window. After the message, SettingFlag43 alone decides whether the process is
    /// terminated with code 1.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private static void HandleInvalidLicense(HardwareLicenseProvider.LicenseSettings settings)
    {
      if (settings.SettingFlag52)
      {
        string pf = settings.SettingText63;
        if (settings.SettingFlag43)
        {
          if (HardwareLicenseProvider.IsValid)
            HardwareLicenseProvider.ClockWatchdog.exitTimer = new Timer(new TimerCallback(new HardwareLicenseProvider.ClockWatchdog().OnExitTimer), (object) null, HardwareLicenseProvider.ValidationStatus, 30000);
          try
          {
            HardwareLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
          }
          catch
          {
          }
        }
        HardwareLicenseProvider.ShowMessage(pf);
      }
      if (!settings.SettingFlag43)
        return;
      try
      {
        HardwareLicenseProvider.TerminateProcess(HardwareLicenseProvider.GetCurrentProcess(), 1);
      }
      catch
      {
      }
    }

    /// <summary>
    /// Mirrors HandleInvalidLicense, using SettingFlag53 and SettingText65 for the message.
    /// SettingFlag43 still controls the window disabling, the exit timer and termination.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private static void HandleBlockedLicense(HardwareLicenseProvider.LicenseSettings settings)
    {
      if (settings.SettingFlag53)
      {
        string ph = settings.SettingText65;
        if (settings.SettingFlag43)
        {
          if (HardwareLicenseProvider.IsValid)
            HardwareLicenseProvider.ClockWatchdog.exitTimer = new Timer(new TimerCallback(new HardwareLicenseProvider.ClockWatchdog().OnExitTimer), (object) null, HardwareLicenseProvider.ValidationStatus, 30000);
          try
          {
            HardwareLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
          }
          catch
          {
          }
        }
        HardwareLicenseProvider.ShowMessage(ph);
      }
      if (!settings.SettingFlag43)
        return;
      try
      {
        HardwareLicenseProvider.TerminateProcess(HardwareLicenseProvider.GetCurrentProcess(), 1);
      }
      catch
      {
      }
    }

    /// <summary>
    /// Request layout: byte 0 is 0; bytes 1..8 hold the nonce; byte 9 holds the machine-key byte
    /// count; bytes 10..13 hold the payload length; bytes 14 onward hold the UTF-16 machine key and
    /// then the payload. For a 29-character key (58 bytes) and a 100-byte payload, the array is 172
    /// bytes and the payload starts at 72. The reply is checked for a leading 1 before decryption.
    /// It is then decrypted with key and iv, its signature verified, and the nonce echo compared.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal static bool TryValidateEncrypted(
      byte[] key,
      byte[] iv,
      byte[] payload,
      HardwareLicenseProvider.LicenseSettings serverSettings,
      HardwareLicenseProvider.LicenseSettings settings,
      ref LicenseStatus status,
      bool silent)
    {
      try
      {
        // A fresh random nonce per call. The reply must echo it at body offset 1, which ties each
        // reply to this request.
        byte[] bytes1 = new byte[8];
        using (RandomNumberGenerator random = RandomNumberGenerator.Create())
          random.GetBytes(bytes1);
        ulong uint64 = BitConverter.ToUInt64(bytes1, 0);
        byte[] bytes2 = Encoding.Unicode.GetBytes(HardwareLicenseProvider.ComputeMachineKey(true, true, true, true, true, true, true));
        byte[] bytes3 = BitConverter.GetBytes(payload.Length);
        byte[] numArray1 = new byte[14 + bytes2.Length + payload.Length];
        numArray1[0] = (byte) 0;
        Array.Copy((Array) bytes1, 0, (Array) numArray1, 1, 8);
        // Convert.ToByte throws when the key exceeds 255 bytes. The catch below then reports
        // Invalid.
        numArray1[9] = Convert.ToByte(bytes2.Length);
        Array.Copy((Array) bytes3, 0, (Array) numArray1, 10, 4);
        Array.Copy((Array) bytes2, 0, (Array) numArray1, 14, bytes2.Length);
        Array.Copy((Array) payload, 0, (Array) numArray1, 14 + bytes2.Length, payload.Length);
        byte[] flag = new HardwareLicenseProvider.PasswordDeriver(serverSettings.SettingText2).ActivateLicense(numArray1);
        // A leading byte of 1 marks a blocked reply and is tested on the raw bytes, before any
        // decryption.
        if (flag != null && flag.Length != 0 && (int) flag[0] == 1)
        {
          status = LicenseStatus.Blocked;
          if (!silent)
            HardwareLicenseProvider.HandleBlockedLicense(settings);
          return false;
        }
        if (flag == null || flag.Length == 0)
        {
          status = LicenseStatus.Invalid;
          if (!silent)
            HardwareLicenseProvider.HandleInvalidLicense(settings);
          return false;
        }
        byte[] buffer = new byte[0];
        // Decrypts in CBC mode with the caller's key and iv. Wrong key material or bad padding
        // throws at FlushFinalBlock and ends in the catch as Invalid.
        SymmetricAlgorithm symmetricAlgorithm = ResourceStringLoader.CreateCipher();
        symmetricAlgorithm.Mode = CipherMode.CBC;
        MemoryStream memoryStream1 = new MemoryStream();
        CryptoStream cryptoStream1 = new CryptoStream((Stream) memoryStream1, symmetricAlgorithm.CreateDecryptor(key, iv), CryptoStreamMode.Write);
        cryptoStream1.Write(flag, 0, flag.Length);
        cryptoStream1.FlushFinalBlock();
        byte[] array = memoryStream1.ToArray();
        cryptoStream1.Close();
        // The signature is verified on the decrypted bytes before any field is trusted.
        if (!settings.VerifySignedPayload(array))
        {
          status = LicenseStatus.Invalid;
          if (!silent)
            HardwareLicenseProvider.HandleInvalidLicense(settings);
          return false;
        }
        MemoryStream input = new MemoryStream(array);
        BinaryReader binaryReader = new BinaryReader((Stream) input);
        input.Position = 0L;
        // Decrypted layout: an Int32 signature length, the signature, then the body. The body runs
        // to the end of the stream, so its length is total - 4 - signature length.
        byte[] signature = binaryReader.ReadBytes(binaryReader.ReadInt32());
        byte[] b = binaryReader.ReadBytes((int) (input.Length - 4L - (long) signature.Length));
        binaryReader.Close();
        // A body that is empty or whose first byte is not 0 counts as Blocked, not Invalid.
        if (b.Length == 0 || (int) b[0] != 0)
        {
          status = LicenseStatus.Blocked;
          if (!silent)
            HardwareLicenseProvider.HandleBlockedLicense(settings);
          return false;
        }
        if (!HardwareLicenseProvider.ArraySegmentsEqual(bytes1, b, 0, 1, 8))
        {
          status = LicenseStatus.Invalid;
          if (!silent)
            HardwareLicenseProvider.HandleInvalidLicense(settings);
          return false;
        }
        // Body offsets 9..24 hold a GUID, and 25 and 29 hold two Int32 values. A body shorter than
        // 33 bytes throws and is reported as Invalid by the catch.
        byte[] numArray2 = new byte[16 /*0x10*/];
        Array.Copy((Array) b, 9, (Array) numArray2, 0, 16 /*0x10*/);
        Guid guid = new Guid(numArray2);
        int int32_1 = BitConverter.ToInt32(b, 25);
        int int32_2 = BitConverter.ToInt32(b, 29);
        // The previous checker's timer is stopped so only one periodic check runs at a time.
        if (LicenseChecker.Instance != null)
          LicenseChecker.Instance.StopTimer();
        LicenseChecker checker = new LicenseChecker(uint64, bytes2, guid, int32_1, serverSettings.SettingText2, int32_2, settings);
        LicenseChecker.Instance = checker;
        // The reply's second integer is the interval in seconds, used for both the due time and
        // the period. For example, 60 gives a check every 60,000 ms.
        checker.checkTimer = new Timer(new TimerCallback(LicenseChecker.Instance.OnTimerTick), (object) null, int32_2 * 1000, int32_2 * 1000);
        return true;
      }
      catch (Exception ex)
      {
        status = LicenseStatus.Invalid;
        if (!silent)
          HardwareLicenseProvider.HandleInvalidLicense(settings);
        return false;
      }
    }

    /// <summary>
    /// At process exit, runs one final CheckLicense on the TCP validator with state true. It
    /// returns quietly if no validator exists and swallows errors.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private static void OnProcessExit(object sender, EventArgs e)
    {
      try
      {
        if (HardwareLicenseProvider.LicenseValidator2.Instance == null)
          return;
        HardwareLicenseProvider.LicenseValidator2.Instance.CheckLicense((object) true);
      }
      catch
      {
      }
    }

    /// <summary>
    /// Request layout: byte 0 is 0; bytes 1..8 hold the nonce; byte 9 holds the key length,
    /// followed by the UTF-16 machine key; then one byte for the machine-name length, followed by
    /// the UTF-16 name. For a 58-byte key and an 8-byte name, the array is 77 bytes with the name
    /// length at 68. The reply is not decrypted; its signature is checked directly, then it is
    /// parsed like the encrypted path.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal static bool TryValidateOverTcp(
      byte[] key,
      byte[] iv,
      HardwareLicenseProvider.LicenseSettings serverSettings,
      HardwareLicenseProvider.LicenseSettings settings,
      ref LicenseStatus status,
      bool silent)
    {
      try
      {
        // HasSignature acts as a once-only guard, so the exit handler is attached to ProcessExit a
        // single time across calls.
        if (!HardwareLicenseProvider.HasSignature)
        {
          HardwareLicenseProvider.HasSignature = true;
          AppDomain.CurrentDomain.ProcessExit += new EventHandler(HardwareLicenseProvider.OnProcessExit);
        }
        byte[] bytes1 = new byte[8];
        using (RandomNumberGenerator random = RandomNumberGenerator.Create())
          random.GetBytes(bytes1);
        ulong uint64 = BitConverter.ToUInt64(bytes1, 0);
        byte[] bytes2 = Encoding.Unicode.GetBytes(HardwareLicenseProvider.ComputeMachineKey(true, true, true, true, true, true, true));
        byte[] bytes3 = Encoding.Unicode.GetBytes(Environment.MachineName);
        byte[] numArray1 = new byte[11 + bytes2.Length + bytes3.Length];
        numArray1[0] = (byte) 0;
        Array.Copy((Array) bytes1, 0, (Array) numArray1, 1, 8);
        numArray1[9] = Convert.ToByte(bytes2.Length);
        Array.Copy((Array) bytes2, 0, (Array) numArray1, 10, bytes2.Length);
        numArray1[10 + bytes2.Length] = Convert.ToByte(bytes3.Length);
        Array.Copy((Array) bytes3, 0, (Array) numArray1, 11 + bytes2.Length, bytes3.Length);
        // The endpoint URI comes from SettingText3 and uses a default NetTcpBinding. The channel
        // and factory are later handed to the validator for its periodic checks.
        ChannelFactory<IBlobTransform> channelFactory = new ChannelFactory<IBlobTransform>((Binding) new NetTcpBinding(), new EndpointAddress(new Uri(serverSettings.SettingText3)));
        IBlobTransform channel = channelFactory.CreateChannel();
        byte[] flag = channel.Transform(numArray1);
        if (flag != null && flag.Length != 0 && (int) flag[0] == 1)
        {
          status = LicenseStatus.Blocked;
          if (!silent)
            HardwareLicenseProvider.HandleBlockedLicense(settings);
          return false;
        }
        if (flag == null || flag.Length == 0)
        {
          status = LicenseStatus.Invalid;
          if (!silent)
            HardwareLicenseProvider.HandleInvalidLicense(settings);
          return false;
        }
        byte[] byteStream = flag;
        // Unlike TryValidateEncrypted, the signature is checked on the raw reply bytes.
        if (HardwareLicenseProvider.LicenseSettings.ValidateLicense(byteStream))
        {
          MemoryStream input = new MemoryStream(byteStream);
          BinaryReader binaryReader = new BinaryReader((Stream) input);
          input.Position = 0L;
          byte[] signature = binaryReader.ReadBytes(binaryReader.ReadInt32());
          byte[] b = binaryReader.ReadBytes((int) (input.Length - 4L - (long) signature.Length));
          binaryReader.Close();
          // The nested branches reach the same outcomes as the encrypted path. Status byte 0
          // continues, any other byte or an empty body is Blocked, and a failed signature is
          // Invalid.
          if (b.Length != 0 && (int) b[0] == 0)
          {
            if (!HardwareLicenseProvider.ArraySegmentsEqual(bytes1, b, 0, 1, 8))
            {
              status = LicenseStatus.Invalid;
              if (!silent)
                HardwareLicenseProvider.HandleInvalidLicense(settings);
              return false;
            }
            byte[] numArray2 = new byte[16 /*0x10*/];
            Array.Copy((Array) b, 9, (Array) numArray2, 0, 16 /*0x10*/);
            Guid guid = new Guid(numArray2);
            int int32_1 = BitConverter.ToInt32(b, 25);
            int int32_2 = BitConverter.ToInt32(b, 29);
            // The old validator's timer is disposed before it is replaced, keeping one active
            // service timer.
            if (HardwareLicenseProvider.LicenseValidator2.Instance != null)
              HardwareLicenseProvider.LicenseValidator2.Instance.DisposeServiceTimer();
            HardwareLicenseProvider.LicenseValidator2.Instance = new HardwareLicenseProvider.LicenseValidator2(uint64, bytes2, guid, int32_1, serverSettings.SettingText3, int32_2, settings, channel, channelFactory);
            HardwareLicenseProvider.LicenseValidator2.Instance.serviceTimer = new Timer(new TimerCallback(HardwareLicenseProvider.LicenseValidator2.Instance.CheckLicense), (object) null, int32_2 * 1000, int32_2 * 1000);
            return true;
          }
          status = LicenseStatus.Blocked;
          if (!silent)
            HardwareLicenseProvider.HandleBlockedLicense(settings);
          return false;
        }
        status = LicenseStatus.Invalid;
        if (!silent)
          HardwareLicenseProvider.HandleInvalidLicense(settings);
        return false;
      }
      catch (Exception ex)
      {
        status = LicenseStatus.Invalid;
        if (!silent)
          HardwareLicenseProvider.HandleInvalidLicense(settings);
        return false;
      }
    }

    /// <summary>
    /// BackgroundWorker DoWork handler that always performs a forced refresh.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private static void OnBackgroundWork(object sender, DoWorkEventArgs e) => HardwareLicenseProvider.RefreshLicense(true);

    /// <summary>
    /// Unforced calls after the first return at once because of IsRegistered. The three loaders
    /// each replace the record only with one of higher serial. On the unforced path, a stored tag
    /// is split on backslashes into Hostname, Username and MachineId, and notes are Base64 UTF-16
    /// for Organization. A tag with fewer than three parts throws, is swallowed, and leaves flag
    /// false, so the keys are recomputed and saved.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal static void RefreshLicense(bool force)
    {
      if (HardwareLicenseProvider.IsRegistered && !force)
        return;
      HardwareLicenseProvider.IsRegistered = true;
      string str = "";
      bool flag = false;
      HardwareLicenseProvider.LicenseRecord x = (HardwareLicenseProvider.LicenseRecord) null;
      try
      {
        str = HardwareLicenseProvider.GetLicenseName(false);
        HardwareLicenseProvider.ReadRegistryLicense(ref x, (string) null, str);
        HardwareLicenseProvider.ReadLicenseFromDisks(ref x, typeof (HardwareLicenseProvider), str);
        HardwareLicenseProvider.LoadLicenseFile(ref x, (string) null, str);
        if (!force && x != null && x.tag != null && x.tag.Length > 0)
        {
          string[] strArray = x.tag.Split(new char[1] { '\\' }, StringSplitOptions.RemoveEmptyEntries);
          HardwareLicenseProvider.Hostname = strArray[0].Trim();
          HardwareLicenseProvider.Username = strArray[1].Trim();
          HardwareLicenseProvider.MachineId = strArray[2].Trim();
          HardwareLicenseProvider.Organization = Encoding.Unicode.GetString(Convert.FromBase64String(x.notes));
          flag = true;
        }
      }
      catch
      {
      }
      // A specific probe value forces recomputation even when a stored record was read.
      if (1718264361 == HardwareLicenseProvider.ReadProbeValue())
        flag = false;
      if (!flag)
      {
        // Recomputes the three keys with the last argument false. Organization takes the first
        // non-empty of ServerUrl, ActivationDate and ComputerName, and is left as it was if all
        // are empty.
        HardwareLicenseProvider.Hostname = HardwareLicenseProvider.ComputeHostKey(true, true, true, true, true, true, false);
        HardwareLicenseProvider.Username = HardwareLicenseProvider.ComputeUserKey(true, true, true, true, true, true, false);
        HardwareLicenseProvider.MachineId = HardwareLicenseProvider.ComputeMachineKey(true, true, true, true, true, true, false);
        if (HardwareLicenseProvider.ServerUrl != null && HardwareLicenseProvider.ServerUrl.Length > 0)
          HardwareLicenseProvider.Organization = HardwareLicenseProvider.ServerUrl;
        else if (HardwareLicenseProvider.ActivationDate != null && HardwareLicenseProvider.ActivationDate.Length > 0)
          HardwareLicenseProvider.Organization = HardwareLicenseProvider.ActivationDate;
        else if (HardwareLicenseProvider.ComputerName != null && HardwareLicenseProvider.ComputerName.Length > 0)
          HardwareLicenseProvider.Organization = HardwareLicenseProvider.ComputerName;
        if (x == null)
          x = new HardwareLicenseProvider.LicenseRecord();
        x.tag = HardwareLicenseProvider.Hostname + ResourceStringLoader.DecryptString(72) + HardwareLicenseProvider.Username + ResourceStringLoader.DecryptString(72) + HardwareLicenseProvider.MachineId;
        x.notes = Convert.ToBase64String(Encoding.Unicode.GetBytes(HardwareLicenseProvider.Organization));
        HardwareLicenseProvider.SaveLicense(ref x, typeof (HardwareLicenseProvider), false, str);
      }
      // Under StateLock, only an unforced call that loaded a stored record starts the 500 ms timer
      // and the Shutdown subscription. IsExpired ensures this happens at most once.
      bool lockTaken = false;
      try
      {
        Monitor.Enter(HardwareLicenseProvider.StateLock, ref lockTaken);
        if (!force && flag && !HardwareLicenseProvider.IsExpired)
        {
          HardwareLicenseProvider.IsExpired = true;
          HardwareLicenseProvider.RefreshTimerHost.ValidationTimer = new Timer(new TimerCallback(HardwareLicenseProvider.RefreshTimerHost.EnsureInitialized), (object) null, 500, 500);
          LicenseRuntime.Shutdown += new LicenseRuntime.ShutdownHandler(HardwareLicenseProvider.DetachRefreshHandler);
        }
      }
      finally
      {
        if (lockTaken)
          Monitor.Exit(HardwareLicenseProvider.StateLock);
      }
    }

    /// <summary>
    /// IsActivated makes this run once. The handler unsubscribes itself from Shutdown and ignores
    /// any error doing so.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private static void DetachRefreshHandler()
    {
      if (HardwareLicenseProvider.IsActivated)
        return;
      HardwareLicenseProvider.IsActivated = true;
      try
      {
        LicenseRuntime.Shutdown -= new LicenseRuntime.ShutdownHandler(HardwareLicenseProvider.DetachRefreshHandler);
      }
      catch
      {
      }
    }

    /// <summary>
    /// Each key must be 29 characters: six 4-character groups at offsets 0, 5, 10, 15, 20 and 25.
    /// Groups map to flags 11, 10, 16, 17, 9 and 12 in that order. Mismatched enabled groups
    /// against SettingText23 are counted. While the count exceeds SettingNumber25, the user key,
    /// then the host key, are tried, and finally an exact fallback match resets the count to 0. The
    /// verdict compares the count with tolerance. For example, with tolerance 1 and two machine-key
    /// mismatches but one user-key mismatch, the result is true.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private static bool IsLicenseValid(int tolerance, HardwareLicenseProvider.LicenseSettings settings)
    {
      string str = HardwareLicenseProvider.ComputeMachineKey(settings.SettingFlag10, settings.SettingFlag16, settings.SettingFlag17, settings.SettingFlag9, settings.SettingFlag11, settings.SettingFlag12, true);
      if (str.Length == 29)
      {
        int num = 0;
        if (settings.SettingFlag11 && settings.SettingText23.Substring(0, 4) != str.Substring(0, 4))
          ++num;
        if (settings.SettingFlag10 && settings.SettingText23.Substring(5, 4) != str.Substring(5, 4))
          ++num;
        if (settings.SettingFlag16 && settings.SettingText23.Substring(10, 4) != str.Substring(10, 4))
          ++num;
        if (settings.SettingFlag17 && settings.SettingText23.Substring(15, 4) != str.Substring(15, 4))
          ++num;
        if (settings.SettingFlag9 && settings.SettingText23.Substring(20, 4) != str.Substring(20, 4))
          ++num;
        if (settings.SettingFlag12 && settings.SettingText23.Substring(25, 4) != str.Substring(25, 4))
          ++num;
        if (settings.SettingNumber25 - num < 0)
        {
          string userKey = HardwareLicenseProvider.ComputeUserKey(settings.SettingFlag10, settings.SettingFlag16, settings.SettingFlag17, settings.SettingFlag9, settings.SettingFlag11, settings.SettingFlag12, true);
          // If the user or host key is not 29 characters, the earlier count is kept and the chain
          // continues.
          if (userKey.Length == 29)
          {
            num = 0;
            if (settings.SettingFlag11 && settings.SettingText23.Substring(0, 4) != userKey.Substring(0, 4))
              ++num;
            if (settings.SettingFlag10 && settings.SettingText23.Substring(5, 4) != userKey.Substring(5, 4))
              ++num;
            if (settings.SettingFlag16 && settings.SettingText23.Substring(10, 4) != userKey.Substring(10, 4))
              ++num;
            if (settings.SettingFlag17 && settings.SettingText23.Substring(15, 4) != userKey.Substring(15, 4))
              ++num;
            if (settings.SettingFlag9 && settings.SettingText23.Substring(20, 4) != userKey.Substring(20, 4))
              ++num;
            if (settings.SettingFlag12 && settings.SettingText23.Substring(25, 4) != userKey.Substring(25, 4))
              ++num;
          }
          if (settings.SettingNumber25 - num < 0)
          {
            string hostKey = HardwareLicenseProvider.ComputeHostKey(settings.SettingFlag10, settings.SettingFlag16, settings.SettingFlag17, settings.SettingFlag9, settings.SettingFlag11, settings.SettingFlag12, true);
            if (hostKey.Length == 29)
            {
              num = 0;
              if (settings.SettingFlag11 && settings.SettingText23.Substring(0, 4) != hostKey.Substring(0, 4))
                ++num;
              if (settings.SettingFlag10 && settings.SettingText23.Substring(5, 4) != hostKey.Substring(5, 4))
                ++num;
              if (settings.SettingFlag16 && settings.SettingText23.Substring(10, 4) != hostKey.Substring(10, 4))
                ++num;
              if (settings.SettingFlag17 && settings.SettingText23.Substring(15, 4) != hostKey.Substring(15, 4))
                ++num;
              if (settings.SettingFlag9 && settings.SettingText23.Substring(20, 4) != hostKey.Substring(20, 4))
                ++num;
              if (settings.SettingFlag12 && settings.SettingText23.Substring(25, 4) != hostKey.Substring(25, 4))
                ++num;
            }
            if (settings.SettingNumber25 - num < 0)
            {
              string fallbackKey = HardwareLicenseProvider.GetFallbackKey();
              // Zeroes the count only on an exact match with a fallback key that differs from the
              // resource string.
              if (settings.SettingText23 == fallbackKey && fallbackKey != ResourceStringLoader.DecryptString(76))
                num = 0;
            }
          }
        }
        // A machine key that is not 29 characters fails outright, whatever the tolerance.
        if (tolerance - num < 0)
          return false;
      }
      else
        return false;
      return true;
    }

    /// <summary>
    /// Tries the ProductCode name first when asked, then the default name. Because a record is
    /// replaced only by a strictly higher serial, a tie keeps the earlier one.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal static void LoadFromRegistry(ref HardwareLicenseProvider.LicenseRecord record, string keyPath, bool includeProductCode)
    {
      if (includeProductCode)
        HardwareLicenseProvider.ReadRegistryLicense(ref record, keyPath, HardwareLicenseProvider.ProductCode);
      HardwareLicenseProvider.ReadRegistryLicense(ref record, keyPath, HardwareLicenseProvider.DefaultLicenseName);
    }

    /// <summary>
    /// Looks under HKEY_CURRENT_USER. With no keyPath it tries the SettingKey01 prefix, then
    /// SettingKey03. The named value is decrypted with CipherKey and CipherIv, and it replaces the
    /// record only when the record is null or has a lower serial. All errors, including a missing
    /// key or value, are swallowed.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal static void ReadRegistryLicense(ref HardwareLicenseProvider.LicenseRecord record, string keyPath, string licenseName)
    {
      try
      {
        string subkey1 = HardwareLicenseProvider.LicenseConstants.SettingKey01;
        string subkey2 = HardwareLicenseProvider.LicenseConstants.SettingKey03;
        string str = licenseName + ResourceStringLoader.DecryptString(72);
        RegistryKey currentUser = Registry.CurrentUser;
        RegistryKey key;
        if (keyPath == null)
        {
          RegistryKey subKey = currentUser.OpenSubKey(subkey1 + str, false);
          key = subKey != null ? subKey : currentUser.OpenSubKey(subkey2 + str, false);
        }
        else
          key = currentUser.OpenSubKey(keyPath + str, false);
        if (key == null)
          return;
        HardwareLicenseProvider.LicenseRecord xx = new HardwareLicenseProvider.LicenseRecord();
        xx.DecryptAndParse((string) key.GetValue(ResourceStringLoader.DecryptString(80)), HardwareLicenseProvider.CipherKey, HardwareLicenseProvider.CipherIv);
        if (record == null)
          record = xx;
        if (xx.serial <= record.serial)
          return;
        record = xx;
      }
      catch
      {
      }
    }

    /// <summary>
    /// Takes the default name when licenseName is null or empty. It first searches the assembly's
    /// directory, then Personal and each ready drive whose format and type match the resource
    /// strings. Every hit replaces the record only on a higher serial. Errors on one drive do not
    /// stop the rest.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    internal static void ReadLicenseFromDisks(ref HardwareLicenseProvider.LicenseRecord record, Type type, string licenseName)
    {
      string ur = HardwareLicenseProvider.DefaultLicenseName;
      if (licenseName != null && licenseName.Length > 0)
        ur = licenseName;
      try
      {
        if (ResourceStringLoader.GetAssemblyLocation(type.Assembly).ToString().Length > 0)
        {
          if (File.Exists(ResourceStringLoader.GetAssemblyLocation(type.Assembly).ToString()))
          {
            HardwareLicenseProvider.LicenseRecord xx = new HardwareLicenseProvider.LicenseRecord();
            string directoryName = HardwareLicenseProvider.FindLicenseFile(Path.GetDirectoryName(ResourceStringLoader.GetAssemblyLocation(type.Assembly).ToString()), ur);
            if (directoryName != null && directoryName.Length > 0)
            {
              xx.DecryptAndParse(directoryName, HardwareLicenseProvider.CipherKey, HardwareLicenseProvider.CipherIv);
              if (record == null)
                record = xx;
              if (xx.serial > record.serial)
                record = xx;
            }
          }
        }
      }
      catch
      {
      }
      try
      {
        // Derives a number from the name's first UTF-8 byte. Values above 26 keep only their low
        // four bits, then 64 is added. For a first byte of 76, 76 & 15 = 12, giving 76.
        int index = Encoding.UTF8.GetBytes(ur)[0] & (int) byte.MaxValue;
        if (index > 26)
          index &= 15;
        int num = index + 64 /*0x40*/;
        HardwareLicenseProvider.ScanDriveLettersForLicense(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ur, num, ref record);
        foreach (DriveInfo drive in DriveInfo.GetDrives())
        {
          try
          {
            if (drive.IsReady && drive.DriveFormat == ResourceStringLoader.DecryptString(84))
            {
              if (((object) drive.DriveType).ToString().ToUpper() == ResourceStringLoader.DecryptString(88))
                HardwareLicenseProvider.ScanDriveLettersForLicense(drive.Name, ur, num, ref record);
            }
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
