using calmeZo.Utilities.Exceptions;
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Text;
using System.IO;

namespace calmeZo.Utilities.Helpers
{
    /// <summary>
    /// A simple helper for Email related tasks.
    /// </summary>
    public class EmailHelper
    {
        #region Public Methods

        /// <summary>
        /// Generates an email in the available email client with a file attached to use in calmeZo ticketing.
        /// </summary>
        /// <param name="emailAddress">
        /// Email address to send to.
        /// </param>
        /// <param name="subject">
        /// Subject of the email.
        /// </param>
        /// <param name="textBody">
        /// Body of the email.
        /// </param>
        /// <param name="attachmentPath">
        /// <para>
        /// A path on the system to an attachment.
        /// Should be null or empty if not needed.
        /// </para>
        /// <para>
        /// Attachments can not be greater than 20 MB in size.
        /// </para>
        /// <para>
        /// Be mindful of the limitations of the desired email client!
        /// </para>
        /// </param>
        /// <exception cref="EmailHelperException">Generic exception</exception>
        /// <remarks>
        /// Requires an installed email client on the machine for Outlook to generate an email.
        /// </remarks>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Very few dispose functions for OLE objects.")]
        [SuppressMessage("Usage", "CA2200:Rethrow to preserve stack details", Justification = "Do this to produce a friendly error to end users.")]        
        [SuppressMessage("Style", "IDE0060:Remove unused parameter", Justification = "Emails have limitations, only one attachment is allowed.")]
        public static void GenerateEmail(string emailAddress, string subject, string textBody, string attachmentPath)
        {
            // The list is always non-null, so the list overload can rely on Count alone; a null or
            // empty path yields an empty list and no attachment.
            List<string> filesToAttach = new List<string>();

            if (!string.IsNullOrEmpty(attachmentPath))
            {
                filesToAttach.Add(attachmentPath);
            }

            // Delegates to the list overload, so the size check and the error wrapping are shared.
            GenerateEmail(emailAddress, subject, textBody, filesToAttach);
        }

        /// <summary>
        /// Generates an email in the available email client with a file attached to use in calmeZo ticketing.
        /// </summary>
        /// <param name="emailAddress">
        /// Email address to send to.
        /// </param>
        /// <param name="subject">
        /// Subject of the email.
        /// </param>
        /// <param name="textBody">
        /// Body of the email.
        /// </param>
        /// <param name="filesToAttach">
        /// <para>
        /// A path on the system to an attachment.
        /// Should be null or empty if not needed.
        /// </para>
        /// <para>
        /// Attachments can not be greater than 20 MB in size.
        /// Only one attachment is allowed.
        /// </para>
        /// <para>
        /// Be mindful of the limitations of the desired email client!
        /// </para>
        /// </param>
        /// <exception cref="EmailHelperException">Generic exception</exception>
        /// <remarks>
        /// Requires an installed email client on the machine for Outlook to generate an email.
        /// </remarks>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Very few dispose functions for OLE objects.")]
        [SuppressMessage("Usage", "CA2200:Rethrow to preserve stack details", Justification = "Do this to produce a friendly error to end users.")]
        public static void GenerateEmail(string emailAddress, string subject, string textBody, List<string> filesToAttach)
        {
            try
            {
                // Late binding through the ProgID avoids a compile-time reference to the Outlook
                // interop assembly; every member below is resolved at run time through dynamic.
                Type outlook = Type.GetTypeFromProgID("Outlook.Application");
                // If the ProgID is not registered, outlook is null and CreateInstance throws an
                // ArgumentNullException, which falls to the generic catch rather than the
                // COMException one.
                dynamic objOutlook = Activator.CreateInstance(outlook);

                dynamic mapiNamespace = objOutlook.GetNamespace("MAPI");
                // Logon with no arguments uses the default profile.
                mapiNamespace.Logon();

                // Item type 0 is a mail item.
                dynamic mail = objOutlook.CreateItem(0);

                mail.To = emailAddress;
                mail.Subject = subject;
                mail.Body = textBody;

                // A null or empty list leaves the body exactly as passed in.
                if (filesToAttach != null && filesToAttach.Count > 0)
                {
                    var result = new StringBuilder();

                    foreach (string fileToAttach in filesToAttach)
                    {
                        // Paths that do not exist are dropped silently, with no note in the body.
                        if (System.IO.File.Exists(fileToAttach))
                        {
                            // The limit is 20 × 1024 × 1024 = 20971520 bytes; a file of exactly
                            // that size is refused because the test is strictly less than.
                            FileInfo info = new FileInfo(fileToAttach);

                            // Max 20MB.
                            if (info.Length < 20971520)
                            {
                                mail.Attachments.Add(fileToAttach);
                            }
                            else
                            {
                                // Each oversized file adds one line giving its path and its size
                                // in bytes, e.g. "'C:\log.zip' has file size 31457280 for a 20MB
                                // attachment limit."
                                result.AppendFormat("'{0}' has file size {1} for a 20MB attachment limit.", fileToAttach, info.Length).AppendLine();
                            }
                        }
                    }

                    if (result.Length > 0)
                    {
                        // The body is rebuilt from textBody plus three line breaks and the
                        // collected notes, overwriting the earlier assignment.
                        mail.Body = string.Format("{0}{1}{2}{3}{4}", textBody, System.Environment.NewLine, System.Environment.NewLine, System.Environment.NewLine, result);
                    }
                }

                // Display opens the draft for the user to review and send; nothing is sent from
                // here.
                mail.Display();
            }
            catch (System.Runtime.InteropServices.COMException)
            {
                // The original COM exception is not kept as the inner exception, so callers see
                // only the friendly message.
                throw new EmailHelperException("Unable to open email program. Check that email is installed on your machine.");
            }
            catch (Exception ex)
            {
                // Any other failure, including a null ProgID lookup or a missing member on the
                // dynamic object, is wrapped with the cause kept as the inner exception.
                throw new EmailHelperException("Unknown error generating email for helpdesk ticket.", ex);
            }
        }

        /// <summary>
        /// Generates an email in the available email client to use in calmeZo ticketing.
        /// </summary>
        /// <param name="emailAddress">
        /// Email address to send to.
        /// </param>
        /// <param name="subject">
        /// Subject of the email.
        /// </param>
        /// <param name="textBody">
        /// Body of the email.
        /// </param>
        /// <exception cref="EmailHelperException">Generic exception</exception>
        /// <remarks>
        /// Requires an installed email client on the machine for Outlook to generate an email.
        /// </remarks>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Very few dispose functions for OLE objects.")]
        [SuppressMessage("Usage", "CA2200:Rethrow to preserve stack details", Justification = "Do this to produce a friendly error to end users.")]
        public static void GenerateEmail(string emailAddress, string subject, string textBody)
        {
            try
            {
                // Same late-bound setup as the list overload, without any attachment handling.
                Type outlook = Type.GetTypeFromProgID("Outlook.Application");
                dynamic objOutlook = Activator.CreateInstance(outlook);

                dynamic mapiNamespace = objOutlook.GetNamespace("MAPI");
                mapiNamespace.Logon();

                dynamic mail = objOutlook.CreateItem(0);

                mail.To = emailAddress;
                mail.Subject = subject;
                mail.Body = textBody;

                mail.Display();
            }
            catch (System.Runtime.InteropServices.COMException)
            {
                throw new EmailHelperException("Unable to open email program. Check that email is installed on your machine.");
            }
            catch (Exception ex)
            {
                throw new EmailHelperException("Unknown error generating email for helpdesk ticket.", ex);
            }
        }

        #endregion Public Methods
    }
}
