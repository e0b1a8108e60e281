/*
 * Supplies dot-prefixed extensions for export dialog filters and for matching a chosen file's
 * extension; the static constructor validates the license on first access.
 */
using System.ComponentModel;
using App.Licensing;

namespace calmeZo.IO.Strings
{
    [LicenseProvider(typeof(ActivationLicenseProvider))]
    public static class FileExtensionConstants
    {
        /// <summary>
        /// The leading dot is needed because Path.GetExtension returns it and the list lookup
        /// compares exactly, case included.
        /// </summary>
        public static string Mesh_DXFFileExtension
        {
            get
            {
                return ".dxf";
            }
        }

        public static string Mesh_DatamineFileExtension
        {
            get
            {
                return ".mod";
            }
        }

        public static string DelimitedFileExtension
        {
            get
            {
                return ".csv";
            }
        }

        static FileExtensionConstants()
        {
            LicenseManager.Validate(typeof(FileExtensionConstants));
        }
    }
}
