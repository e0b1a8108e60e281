/*
 * Reads back the binary layouts that the matching BinaryWriter extension methods produce: colors,
 * points, sizes, fonts, images, dates and Padding values. Each method first checks the reader for
 * null. It then reads fields in exactly the order the writer wrote them, so both sides must change
 * together or later fields will be misread. Fonts and images start with a Boolean presence flag so
 * that null can round-trip. Images also carry an explicit Int32 byte count and strings use
 * BinaryReader's own length prefix, so a stream can be read one value after another without
 * outside framing.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace calmeZo.Utilities.Serialization.Binary
{
    /// <summary>
    /// <see cref="BinaryReader" /> 的擴充方法。
    /// </summary>
    public static class BinaryReaderExtensions
    {
        /// <summary>
        /// 從目前的串流中讀取對應於一個顏色的值，並將流的目前位置往前推進一個顏色的長度
        /// </summary>
        /// <param name="reader"><see cref="BinaryReader" /> 要讀取的物件</param>
        /// <returns>目前串流中的顏色值</returns>
        public static Color ReadColor(this BinaryReader reader)
        {
            if (reader == null)
            {
                throw new ArgumentNullException("reader", "reader is null");
            }

            // Bytes arrive in R, G, B, A order, matching the writer, while Color.FromArgb takes
            // alpha first; for example, bytes 255, 0, 0, 128 give a half-transparent red.
            var red = (int) reader.ReadByte();
            var green = (int) reader.ReadByte();
            var blue = (int) reader.ReadByte();
            var alpha = (int) reader.ReadByte();

            return Color.FromArgb(alpha, red, green, blue);
        }

        /// <summary>
        /// 從目前的串流中讀取對應於一個點的值，並將流的目前位置往前推進一個點的長度
        /// </summary>
        /// <param name="reader"><see cref="BinaryReader" /> 要讀取的物件</param>
        /// <returns>目前串流中的點</returns>
        public static Point ReadPoint(this BinaryReader reader)
        {
            if (reader == null)
            {
                throw new ArgumentNullException("reader", "reader is null");
            }

            // C# evaluates arguments left to right, so the first Int32 becomes X and the second
            // becomes Y, 8 bytes in all.
            return new Point(reader.ReadInt32(), reader.ReadInt32());
        }

        /// <summary>
        /// 從目前的串流中讀取對應於一個帶有非整數位置的點的值，並將流的目前位置往前推進一個點的長度
        /// </summary>
        /// <param name="reader"><see cref="BinaryReader" /> 要讀取的物件</param>
        /// <returns>目前串流中的點</returns>
        public static PointF ReadPointF(this BinaryReader reader)
        {
            if (reader == null)
            {
                throw new ArgumentNullException("reader", "reader is null");
            }

            // Two 4-byte floats, X then Y, in the same order PointF is written; this relies on
            // left-to-right argument evaluation.
            return new PointF(reader.ReadSingle(), reader.ReadSingle());
        }

        /// <summary>
        /// 從目前的串流中讀取對應於一個大小的值，並將流的目前位置往前推進一個大小的長度
        /// </summary>
        /// <param name="reader"><see cref="BinaryReader" /> 要讀取的物件</param>
        /// <returns>目前串流中的大小</returns>
        public static Size ReadSize(this BinaryReader reader)
        {
            if (reader == null)
            {
                throw new ArgumentNullException("reader", "reader is null");
            }

            // Width is read before Height, matching the writer's order.
            return new Size(reader.ReadInt32(), reader.ReadInt32());
        }

        /// <summary>
        /// 從目前的串流中讀取對應於一個字型的值，並將流的目前位置往前推進一個字型的長度
        /// </summary>
        /// <param name="reader"><see cref="BinaryReader" /> 要讀取的物件</param>
        /// <returns>目前串流中的字型</returns>
        public static Font ReadFont(this BinaryReader reader)
        {
            if (reader == null)
            {
                throw new ArgumentNullException("reader", "reader is null");
            }

            // A false flag means the writer saw a null font and wrote nothing more, so null is
            // returned without reading further; otherwise the name (length-prefixed string), the
            // em size (float) and the style (Int32 cast back to FontStyle) follow in that order.
            return reader.ReadBoolean()
                       ? new Font(reader.ReadString(), reader.ReadSingle(), (FontStyle) reader.ReadInt32())
                       : null;
        }

        /// <summary>
        /// 從目前的串流中讀取對應於一個影像的值，並將流的目前位置往前推進一個影像的長度
        /// </summary>
        /// <param name="reader"><see cref="BinaryReader" /> 要讀取的物件</param>
        /// <returns>目前串流中的影像</returns>
        public static Image ReadImage(this BinaryReader reader)
        {
            if (reader == null)
            {
                throw new ArgumentNullException("reader", "reader is null");
            }

            // The presence flag is false when a null image was written, and no length or bytes
            // follow it.
            if (!reader.ReadBoolean())
            {
                return null;
            }

            // The Int32 prefix gives the byte count of the encoded image; ReadBytes may return
            // fewer bytes if the stream ends early.
            var imgBytes = reader.ReadBytes(reader.ReadInt32());

            // Buffers under 6 bytes yield null instead of an image, which covers the zero-length
            // payload the writer emits when a metafile reports no bits.
            if (imgBytes.Count() < 6)
            {
                return null;
            }

            // The stream stays open because the image reads from it for its whole lifetime.
            var stream = new MemoryStream(imgBytes);
            {
                // GDI+ identifies the format from the bytes themselves, so no format tag is
                // stored; data it cannot decode makes it throw.
                var converted = Image.FromStream(stream);

                return converted;
            }
        }

        /// <summary>
        /// 從目前串流中讀取對應於一個日期時間的值，並將流的目前位置往前推進一個日期時間的長度
        /// </summary>
        /// <param name="reader"><see cref="BinaryReader" /> 要讀取的物件</param>
        /// <returns>目前串流中的日期</returns>
        public static DateTime ReadDate(this BinaryReader reader)
        {
            if (reader == null)
            {
                throw new ArgumentNullException("reader", "reader is null");
            }

            // Dates are stored as a length-prefixed text string, not as ticks.
            var converted = reader.ReadString();

            // An empty string is rejected with a plain Exception rather than mapped to a default
            // date, so callers must be ready to catch it.
            if (string.IsNullOrEmpty(converted))
            {
                throw new Exception("YOU MUST TO HANDLE THE VALUE BECAUSE IT WROTE AS NULL BY WRITER EXTENSION");
            }

            // The format keeps four fractional digits, so precision is 100 microseconds and finer
            // ticks are lost; ParseExact returns a value of unspecified kind.
            var date = DateTime.ParseExact(converted, "yyyyMMddHHmmssffff", CultureInfo.InvariantCulture);

            // The writer stored UTC, and ToLocalTime treats an unspecified-kind value as UTC, so
            // this shifts it back to the local time zone; the result is always of local kind, even
            // when a UTC value was written.
            return date.ToLocalTime();
        }

        /// <summary>
        /// 從目前串流中讀取對應於一個 <see cref="Padding" /> 的值，並將流的目前位置往前推進一個 <see cref="Padding" /> 的長度
        /// </summary>
        /// <param name="reader"><see cref="BinaryReader" /> 要讀取的物件</param>
        /// <returns>目前串流中的 <see cref="Padding" /></returns>
        public static Padding ReadPadding(this BinaryReader reader)
        {
            if (reader == null)
            {
                throw new ArgumentNullException("reader", "reader is null");
            }

            // The order is Left, Top, Right, Bottom, which is both the writer's order and the
            // Padding constructor's parameter order.
            return new Padding(reader.ReadInt32(), reader.ReadInt32(), reader.ReadInt32(), reader.ReadInt32());
        }
    }
}
