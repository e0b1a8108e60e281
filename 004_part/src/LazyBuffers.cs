/*
 * Holds two byte arrays that are created only on first request, one of 16 bytes and one of 162
 * bytes, and a nested value type made of 178 single-byte fields. Callers get the arrays through
 * the Get methods. These allocate once and then return the cached array kept in the struct's own
 * field, so code that uses the same LazyBuffers instance sees the same array on every call.
 * ResetState takes a ByteBlock by reference and forwards to its Reset method, so the call acts on
 * the caller's block rather than a copy. The arrays and the block share no state, and the block
 * lives wherever the caller stores it.
 */
using System.Diagnostics;

/// <summary>
/// Because this is a struct, each copy has its own cached arrays. A copy made after allocation
/// holds the same array references. A copy made before allocation allocates its own array the first
/// time a getter is called on it. Keep one instance in a field, or pass it by ref, when callers
/// must share a buffer. A default value has both array fields null and allocates nothing until a
/// getter runs.
/// </summary>
internal struct LazyBuffers
{
  /// <summary>
  /// This is null until GetShortBuffer first runs. The attribute hides the field from debugger
  /// variable windows, so inspect it with a watch expression or through the getter. Being internal,
  /// it can be assigned directly by other code in the assembly, and the getter then returns that
  /// array as it is, whatever its length.
  /// </summary>
  [DebuggerBrowsable(DebuggerBrowsableState.Never)]
  internal byte[] ShortBuffer;
  /// <summary>
  /// The null-coalescing assignment allocates only when the field is null. On the first call
  /// ShortBuffer is null, so a new zero-filled 16-byte array is stored and returned. On the second
  /// call the stored array of length 16 is returned with whatever contents the first caller left in
  /// it. Calling this on a readonly field or on a struct returned by a property runs on a temporary
  /// copy, so the stored array is not kept and each such call returns a fresh array.
  /// </summary>
  public byte[] GetShortBuffer() => this.ShortBuffer ?? (this.ShortBuffer = new byte[16]);

  /// <summary>
  /// Follows the same lazy pattern as ShortBuffer but for the 162-byte array. It stays null, and
  /// costs no allocation, in any instance whose GetLongBuffer is never called.
  /// </summary>
  [DebuggerBrowsable(DebuggerBrowsableState.Never)]
  internal byte[] LongBuffer;
  /// <summary>
  /// On the first call LongBuffer is null, so new byte[162] is stored and returned. Any later call
  /// on the same instance returns that array, so data written by one user is seen by the next and
  /// nothing here clears it. ShortBuffer and LongBuffer are independent, so asking for one never
  /// allocates the other.
  /// </summary>
  public byte[] GetLongBuffer() => this.LongBuffer ?? (this.LongBuffer = new byte[162]);

  /// <summary>
  /// Uses only its argument, not this instance's arrays. The ref parameter matters because Reset is
  /// an instance method on a struct. Passing the block by value would run Reset on a copy, and any
  /// change it made would be lost on return. Callers must pass a variable, field or array element,
  /// not a property result.
  /// </summary>
  internal void ResetState(ref LazyBuffers.ByteBlock block) => block.Reset();

  /// <summary>
  /// Consists only of 178 byte fields, Cell001 through Cell178. Structs use sequential layout by
  /// default, so the fields sit in declaration order with one-byte alignment: Cell001 is at offset
  /// 0 and Cell178 at offset 177. As a value type, every assignment copies all 178 bytes; passing
  /// by ref, as ResetState does, avoids that copy.
  /// </summary>
  internal struct ByteBlock
  {
    /// <summary>
    /// One of two public cells. Code outside the struct can read and write Cell001 and Cell017
    /// directly, while every other cell is reachable only from inside ByteBlock.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    public byte Cell001;
    /// <summary>
    /// Private cells take up space like the public ones. Each adds one byte to the struct's size
    /// and is zeroed when a ByteBlock is created with default or new.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell002;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell003;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell004;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell005;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell006;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell007;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell008;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell009;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell010;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell011;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell012;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell013;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell014;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell015;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell016;
    /// <summary>
    /// The second public cell. Under declaration-order layout it lies 16 bytes after Cell001, with
    /// the fifteen private cells Cell002 to Cell016 in between.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    public byte Cell017;
    /// <summary>
    /// Cell018 through Cell178 are all private. Of the 162 bytes running from Cell017 at offset 16
    /// to Cell178 at offset 177, only Cell017 is visible outside the struct.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell018;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell019;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell020;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell021;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell022;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell023;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell024;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell025;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell026;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell027;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell028;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell029;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell030;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell031;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell032;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell033;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell034;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell035;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell036;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell037;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell038;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell039;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell040;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell041;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell042;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell043;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell044;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell045;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell046;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell047;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell048;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell049;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell050;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell051;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell052;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell053;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell054;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell055;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell056;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell057;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell058;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell059;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell060;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell061;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell062;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell063;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell064;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell065;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell066;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell067;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell068;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell069;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell070;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell071;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell072;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell073;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell074;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell075;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell076;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell077;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell078;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell079;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell080;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell081;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell082;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell083;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell084;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell085;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell086;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell087;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell088;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell089;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell090;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell091;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell092;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell093;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell094;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell095;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell096;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell097;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell098;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell099;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell100;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell101;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell102;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell103;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell104;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell105;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell106;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell107;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell108;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell109;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell110;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell111;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell112;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell113;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell114;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell115;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell116;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell117;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell118;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell119;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell120;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell121;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell122;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell123;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell124;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell125;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell126;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell127;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell128;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell129;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell130;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell131;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell132;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell133;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell134;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell135;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell136;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell137;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell138;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell139;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell140;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell141;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell142;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell143;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell144;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell145;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell146;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell147;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell148;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell149;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell150;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell151;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell152;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell153;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell154;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell155;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell156;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell157;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell158;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell159;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell160;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell161;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell162;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell163;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell164;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell165;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell166;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell167;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell168;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell169;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell170;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell171;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell172;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell173;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell174;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell175;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell176;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell177;
    /// <summary>
    /// This is the last field. With 178 one-byte fields and one-byte alignment, the struct takes
    /// 178 bytes, as sizeof in unsafe code or Unsafe.SizeOf would report.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private byte Cell178;

    /// <summary>
    /// Takes no arguments, returns nothing and is visible only within the assembly. Its body is
    /// empty, so calling it, directly or through ResetState, leaves all 178 cells with the values
    /// they already had.
    /// </summary>
    internal void Reset()
    {
    }
  }
}
