/*
 * Writes colors, points, sizes, fonts, images, dates and Padding values into a BinaryWriter in
 * fixed layouts that the BinaryReader extension methods read back field by field. Each method
 * checks the writer for null and then emits fields in a set order; changing the order or types on
 * one side breaks the other. Fonts and images start with a Boolean presence flag so null can
 * round-trip, and images add an Int32 byte count because Write(byte[]) writes no length of its
 * own. Enhanced metafiles are exported through a P/Invoke into GDI's GetEnhMetaFileBits, and every
 * other image is encoded as PNG.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace calmeZo.Utilities.Serialization.Binary
{
    /// <summary>
    /// <see cref="BinaryWriter" /> 的擴充方法。
    /// </summary>
    public static class BinaryWriterExtensions
    {
        /// <summary>
        /// 寫入一個顏色到目前的串流中，並將串流的位置往前推進一個顏色的長度
        /// </summary>
        /// <param name="writer"><see cref="BinaryWriter" /> 要寫入的物件</param>
        /// <param name="color">欲寫入的顏色</param>
        public static void Write(this BinaryWriter writer, Color color)
        {
            if (writer == null)
            {
                throw new ArgumentNullException("writer", "writer is null");
            }

            // R, G, B and A are bytes, so the byte overload writes exactly one byte each, four
            // bytes per color.
            writer.Write(color.R);
            writer.Write(color.G);
            writer.Write(color.B);
            writer.Write(color.A);
        }

        /// <summary>
        /// 寫入一個帶有非整數位置的點的值到目前的串流中，並將串流的位置往前推進一個點的長度
        /// </summary>
        /// <param name="writer"><see cref="BinaryWriter" /> 要寫入的物件</param>
        /// <param name="point">欲寫入的點</param>
        public static void Write(this BinaryWriter writer, PointF point)
        {
            if (writer == null)
            {
                throw new ArgumentNullException("writer", "writer is null");
            }

            // PointF coordinates are floats, so the 4-byte Single overload is used, matching
            // ReadSingle on the other side.
            writer.Write(point.X);
            writer.Write(point.Y);
        }

        /// <summary>
        /// 寫入一個點的值到目前的串流中，並將串流的位置往前推進一個點的長度
        /// </summary>
        /// <param name="writer"><see cref="BinaryWriter" /> 要寫入的物件</param>
        /// <param name="point">欲寫入的點</param>
        public static void Write(this BinaryWriter writer, Point point)
        {
            if (writer == null)
            {
                throw new ArgumentNullException("writer", "writer is null");
            }

            // Point coordinates are ints, written as two 4-byte Int32 values that ReadPoint reads
            // back with ReadInt32.
            writer.Write(point.X);
            writer.Write(point.Y);
        }

        /// <summary>
        /// 寫入一個大小的值到目前的串流中，並將串流的位置往前推進一個大小的長度
        /// </summary>
        /// <param name="writer"><see cref="BinaryWriter" /> 要寫入的物件</param>
        /// <param name="size">欲寫入的大小</param>
        public static void Write(this BinaryWriter writer, Size size)
        {
            if (writer == null)
            {
                throw new ArgumentNullException("writer", "writer is null");
            }

            writer.Write(size.Width);
            writer.Write(size.Height);
        }

        /// <summary>
        /// 寫入一個字型的值到目前的串流中，並將串流的位置往前推進一個字型的長度
        /// </summary>
        /// <param name="writer"><see cref="BinaryWriter" /> 要寫入的物件</param>
        /// <param name="font">欲寫入的字型</param>
        public static void Write(this BinaryWriter writer, Font font)
        {
            if (writer == null)
            {
                throw new ArgumentNullException("writer", "writer is null");
            }

            // The flag is written even for null, so the reader always has one Boolean to consume
            // before deciding whether more follows.
            writer.Write(font != null);

            if (font == null)
            {
                return;
            }

            // Name is written as a length-prefixed string, Size as the float em size, and Style as
            // its Int32 value.
            writer.Write(font.Name);
            writer.Write(font.Size);
            writer.Write((int) font.Style);
        }

        /// <summary>
        /// 寫入一個影像的值到目前的串流中，並將串流的位置往前推進一個影像的長度
        /// </summary>
        /// <param name="writer"><see cref="BinaryWriter" /> 要寫入的物件</param>
        /// <param name="image">欲寫入的影像</param>
        public static void Write(this BinaryWriter writer, Image image)
        {
            if (writer == null)
            {
                throw new ArgumentNullException("writer", "writer is null");
            }

            writer.Write(image != null);

            if (image == null)
            {
                return;
            }

            byte[] imgBytes = { };
            // Enhanced metafiles are stored as their raw EMF bits, keeping the vector records; any
            // other image is rasterized to PNG.
            if (image is Metafile)
            {
                // The handle is taken from a clone because GetHenhmetafile leaves the Metafile it
                // is called on invalid, so the caller's image remains usable.
                var wmf = (Metafile) image.Clone();
                var metafileHandle = wmf.GetHenhmetafile();
                var metafileHandleValue = metafileHandle.ToInt32();

                // A null buffer with size 0 asks GDI only for the needed byte count, and the
                // second call fills an array of that size; a count of 0 leaves imgBytes empty, so
                // a length of 0 is written and the reader returns null.
                var wmfBufSize = GetEnhMetaFileBits(metafileHandleValue, 0, null);
                if (wmfBufSize > 0)
                {
                    imgBytes = new byte[wmfBufSize];
                    GetEnhMetaFileBits(metafileHandleValue, wmfBufSize, imgBytes);
                }
            }
            else
            {
                using (var stream = new MemoryStream())
                {
                    // Non-metafile images are re-encoded as PNG whatever their original format.
                    image.Save(stream, ImageFormat.Png);
                    stream.Flush();
                    imgBytes = stream.GetBuffer();
                }
            }

            // The explicit length goes before the raw bytes because Write(byte[]) emits no count;
            // the reader passes this length to ReadBytes.
            writer.Write(imgBytes.Length);
            writer.Write(imgBytes);
        }

        /// <summary>
        /// GDI's GetEnhMetaFileBits returns the required size when given a null buffer; otherwise
        /// it copies up to cbBuffer bytes of the metafile into lpbBuffer.
        /// </summary>
        [DllImport("gdi32", EntryPoint = "GetEnhMetaFileBits")]
        static extern int GetEnhMetaFileBits(int hemf, int cbBuffer, byte[] lpbBuffer);

        /// <summary>
        /// 寫入一個日期時間的值到目前的串流中，並將串流的位置往前推進一個日期時間的長度
        /// </summary>
        /// <param name="writer"><see cref="BinaryWriter" /> 要寫入的物件</param>
        /// <param name="date">欲寫入的日期</param>
        public static void Write(this BinaryWriter writer, DateTime date)
        {
            if (writer == null)
            {
                throw new ArgumentNullException("writer", "writer is null");
            }

            // The value is converted to UTC and formatted with four fractional digits under the
            // invariant culture, so the stored text does not depend on the writer's time zone or
            // culture; Local and Unspecified values are shifted by the local offset first.
            var converted = date.ToUniversalTime().ToString("yyyyMMddHHmmssffff", CultureInfo.InvariantCulture);

            // The reader applies the same empty-string check before parsing.
            if (string.IsNullOrEmpty(converted))
            {
                throw new Exception("YOU MUST TO HANDLE THE VALUE BECAUSE IT WROTE AS NULL BY WRITER EXTENSION");
            }

            writer.Write(converted);
        }

        /// <summary>
        /// 寫入一個 <see cref="Padding" /> 的值到目前的串流中，並將串流的位置往前推進一個 <see cref="Padding" /> 的長度
        /// </summary>
        /// <param name="writer"><see cref="BinaryWriter" /> 要寫入的物件</param>
        /// <param name="padding">欲寫入的 <see cref="Padding" /></param>
        public static void Write(this BinaryWriter writer, Padding padding)
        {
            if (writer == null)
            {
                throw new ArgumentNullException("writer", "writer is null");
            }

            // The order Left, Top, Right, Bottom matches the constructor call in ReadPadding.
            writer.Write(padding.Left);
            writer.Write(padding.Top);
            writer.Write(padding.Right);
            writer.Write(padding.Bottom);
        }
    }
}
