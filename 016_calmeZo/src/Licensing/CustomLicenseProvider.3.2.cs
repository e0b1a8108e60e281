/*
 * Holds one licence record and converts it to and from an encrypted text token. EncryptSerialize
 * writes twelve key/value pairs into the private buffer through AppendKey and AppendValue, encodes
 * them as UTF-16, encrypts them in CBC mode with the algorithm from EncryptedStringTable.pg() and
 * returns Base64. TryDecryptAndParse reverses that path and hands each value to ParseInt,
 * ParseULong, ParseDate or ParseFlag according to its key. Both directions need the same key and
 * IV. The alternating key/value layout written by the Append methods is what the parser's index *
 * 2 stepping expects.
 */
using Bootstrap;
using Resources;
using System;
using System.Net.NetworkInformation;
using System.Management;
using System.Security.Cryptography;
using System.IO;
using System.Text;
using System.Runtime.CompilerServices;
using System.Security.AccessControl;
using System.Security.Principal;
using Microsoft.Win32;

namespace Licensing
{
    internal partial class CustomLicenseProvider
    {
         internal class LicenseData
        {
            /// <summary>
            /// These defaults give a record that serialises without error. The issue and last-check
            /// dates are today with the time cut to midnight, ExpiryDate is a fixed far-past date
            /// and Level is 1. Every string is empty rather than null, since AppendValue throws for
            /// null. Edition, Seats, Quota and Flags stay 0.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            public LicenseData()
            {
                ProbeHooks.WarmUp();
                IssueDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                LastCheckDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                ExpiryDate = new DateTime(1700,1,1);
                Level = 1;
                Customer = "";
                IsActive = true;
                Email = "";
                Company = "";
                buffer = "";
            }
            internal DateTime IssueDate;
            internal DateTime LastCheckDate;
            internal DateTime ExpiryDate;
            internal int Edition;
            internal int Seats;
            internal int Level;
            internal ulong Flags;
            internal int Quota;
            internal string Customer;
            internal bool IsActive;
            internal string Email;
            internal string Company;
            /// <summary>
            /// Scratch text shared by EncryptSerialize and the two Append methods. After a
            /// serialise it holds the Base64 result until the next call resets it.
            /// </summary>
            private string buffer;
            /// <summary>
            /// Base64 decoding and decryption sit outside the try. Bad Base64, a wrong key or IV,
            /// or a final block that fails to decrypt therefore throw to the caller instead of
            /// returning false. Only failures while converting values give false.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal bool TryDecryptAndParse(string text, byte[] key, byte[] iv)
            {
                byte[] encrypted = Convert.FromBase64String(text);
                SymmetricAlgorithm algorithm = EncryptedStringTable.pg();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
                MemoryStream output = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
                cryptoStream.Write(encrypted, 0, encrypted.Length);
                cryptoStream.FlushFinalBlock();
                byte[] decrypted = output.ToArray();
                output.Close();
                cryptoStream.Close();
                // Decoded as UTF-16 to match the Encoding.Unicode bytes that EncryptSerialize
                // encrypts.
                text = Encoding.Unicode.GetString(decrypted, 0, decrypted.Length);
                try
                {
                    // Keys sit at even positions and values at odd ones. For parts K0, V0, K1, V1
                    // the loop runs 4 / 2 = 2 times, reading parts[0] with [1], then parts[2] with
                    // [3]. An odd trailing part is ignored and unknown keys are skipped. A
                    // repeated key leaves its last value, and a value containing '|' shifts every
                    // later pair.
                    string[] parts = text.Split(new char[] { '|' });
                    for (int index = 0; index < parts.Length / 2; index++)
                    {
                        if (parts[index * 2] == LicenseConstants.EditionKey)
                        {
                            Edition = ParseInt(parts[index * 2 + 1]);
                        }
                        else if (parts[index * 2] == LicenseConstants.SeatsKey)
                        {
                            Seats = ParseInt(parts[index * 2 + 1]);
                        }
                        else if (parts[index * 2] == LicenseConstants.LevelKey)
                        {
                            Level = ParseInt(parts[index * 2 + 1]);
                        }
                        else if (parts[index * 2] == LicenseConstants.QuotaKey)
                        {
                            Quota = ParseInt(parts[index * 2 + 1]);
                        }
                        else if (parts[index * 2] == LicenseConstants.FlagsKey)
                        {
                            Flags = ParseULong(parts[index * 2 + 1]);
                        }
                        else if (parts[index * 2] == LicenseConstants.IssueDateKey)
                        {
                            IssueDate = ParseDate(parts[index * 2 + 1]);
                        }
                        else if (parts[index * 2] == LicenseConstants.LastCheckKey)
                        {
                            LastCheckDate = ParseDate(parts[index * 2 + 1]);
                        }
                        else if (parts[index * 2] == LicenseConstants.ExpiryKey)
                        {
                            ExpiryDate = ParseDate(parts[index * 2 + 1]);
                        }
                        else if (parts[index * 2] == LicenseConstants.ActiveKey)
                        {
                            IsActive = ParseFlag(parts[index * 2 + 1]);
                        }
                        else if (parts[index * 2] == LicenseConstants.CustomerKey)
                        {
                            Customer = parts[index * 2 + 1];
                        }
                        else if (parts[index * 2] == LicenseConstants.EmailKey)
                        {
                            Email = parts[index * 2 + 1];
                        }
                        else if (parts[index * 2] == LicenseConstants.CompanyKey)
                        {
                            Company = parts[index * 2 + 1];
                        }
                    }
                }
                catch
                {
                    // Fields assigned before the failing pair keep their new values; the record is
                    // not restored.
                    return false;
                }
                return true;
            }

            /// <summary>
            /// True only for an exact match with table string 652, which is the text AppendValue
            /// writes for true. The false text (entry 1052) and any other string parse as false.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal bool ParseFlag(string value)
            {
                if (value == EncryptedStringTable.LookupString(652))
                {
                    return true;
                }
                return false;
            }
            /// <summary>
            /// Convert.ToInt32 turns null into 0 and throws on non-numeric or out-of-range text.
            /// TryDecryptAndParse catches the throw and returns false.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal int ParseInt(string value)
            {
                return Convert.ToInt32(value);
            }
            /// <summary>
            /// Same rules as ParseInt over the ulong range, so a negative number throws.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal ulong ParseULong(string value)
            {
                return Convert.ToUInt64(value);
            }
            /// <summary>
            /// Reads a fixed layout with no separators: four year digits, then two month digits and
            /// two day digits. Characters after the eighth are ignored. Text shorter than eight
            /// characters makes Substring throw, and an impossible month or day makes the DateTime
            /// constructor throw. The result has no time part.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal DateTime ParseDate(string value)
            {
                string year = value.Substring(0, 4);
                string month = value.Substring(4, 2);
                string day = value.Substring(6, 2);
                return new DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day));
            }
            /// <summary>
            /// Resets buffer, then writes the pairs in a fixed order: EditionKey, separator, the
            /// Edition number, separator, SeatsKey, and so on. The parser does not depend on this
            /// order, only on keys and values alternating.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal string EncryptSerialize(byte[] key, byte[] iv)
            {
                buffer = "";
                AppendKey(LicenseConstants.EditionKey);
                AppendValue(Edition);
                AppendKey(LicenseConstants.SeatsKey);
                AppendValue(Seats);
                AppendKey(LicenseConstants.LevelKey);
                AppendValue(Level);
                AppendKey(LicenseConstants.QuotaKey);
                AppendValue(Quota);
                AppendKey(LicenseConstants.FlagsKey);
                AppendValue(Flags);
                AppendKey(LicenseConstants.IssueDateKey);
                AppendValue(IssueDate);
                AppendKey(LicenseConstants.LastCheckKey);
                AppendValue(LastCheckDate);
                AppendKey(LicenseConstants.ExpiryKey);
                AppendValue(ExpiryDate);
                AppendKey(LicenseConstants.ActiveKey);
                AppendValue(IsActive);
                AppendKey(LicenseConstants.CustomerKey);
                AppendValue(Customer);
                AppendKey(LicenseConstants.EmailKey);
                AppendValue(Email);
                AppendKey(LicenseConstants.CompanyKey);
                AppendValue(Company);
                // The plaintext is UTF-16. FlushFinalBlock is needed so the last, padded block
                // reaches output before ToArray reads it.
                byte[] plain = Encoding.Unicode.GetBytes(buffer);
                SymmetricAlgorithm algorithm = EncryptedStringTable.pg();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform encryptor = algorithm.CreateEncryptor(key, iv);
                MemoryStream output = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(output, encryptor, CryptoStreamMode.Write);
                cryptoStream.Write(plain, 0, plain.Length);
                cryptoStream.FlushFinalBlock();
                byte[] encrypted = output.ToArray();
                output.Close();
                cryptoStream.Close();
                buffer = Convert.ToBase64String(encrypted);
                return buffer;
            }
            /// <summary>
            /// Adds the separator before a key only when buffer is not empty. The first key starts
            /// the text, and each later key follows the previous value after one separator.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal void AppendKey(string value)
            {
                if (buffer.Length > 0)
                {
                    buffer += EncryptedStringTable.LookupString(1040);
                }
                buffer += value;
            }
            /// <summary>
            /// Always writes the separator first, then the value according to its boxed runtime
            /// type. For a round trip, the separator from table entry 1040 must be the '|' that
            /// TryDecryptAndParse splits on. Null and any type other than int, DateTime, ulong,
            /// string or bool fall through to the throw.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal void AppendValue(object value)
            {
                buffer += EncryptedStringTable.LookupString(1040);
                if (value is int)
                {
                    buffer += (((int)value).ToString());
                }
                else if (value is DateTime)
                {
                    // Year, month and day each go through a table format string: 1044 for the
                    // year, 1048 for month and day. ParseDate needs them to come out as four, two
                    // and two characters.
                    buffer += ((DateTime)value).Year.ToString(EncryptedStringTable.LookupString(1044)) + ((DateTime)value).Month.ToString(EncryptedStringTable.LookupString(1048)) + ((DateTime)value).Day.ToString(EncryptedStringTable.LookupString(1048));
                }
                else if (value is ulong)
                {
                    buffer += ((ulong)value).ToString();
                }
                else if (value is string)
                {
                    buffer += ((string)value).ToString();
                }
                else if (value is bool)
                {
                    if ((bool)value)
                    {
                        buffer += EncryptedStringTable.LookupString(652);
                    }
                    else
                    {
                        buffer += EncryptedStringTable.LookupString(1052);
                    }
                }
                else
                {
                    throw new Exception(EncryptedStringTable.LookupString(1056));
                }
            }
        }
    }
}
