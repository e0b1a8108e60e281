/*
 * Reads license text and applies license keys by calling a.o.kf under the a.o.gq lock, the same
 * lock LicenseDataProtector takes, so these calls run one at a time with CheckAppBinary and
 * ProcessData. GetLicenseInfo clears the static LicenseText, makes the call, then calls three
 * methods on the object returned by FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII with LicenseQuery, and
 * reads LicenseText before releasing the lock. ApplyLicense makes the same three calls with
 * LicenseActivation, but only when a.o.kf returns non-null.
 */
using System;
using System.Runtime.CompilerServices;

namespace IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
{
  internal class LicenseManager
  {
    /// <summary>
    /// Cleared at the start of each GetLicenseInfo call and returned at its end, so the call
    /// returns an empty string if nothing assigns the field in between.
    /// </summary>
    internal static string LicenseText;

    [MethodImpl(MethodImplOptions.NoInlining)]
    public LicenseManager()
    {
      d.l.SLV0fFIsptsZtjvFft17();
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    static LicenseManager()
    {
      d.l.SLV0fFIsptsZtjvFft17();
      LicenseText = "";
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static bool ShowFirstNotice()
    {
      a.o.ShowMessage(c.h.ep(1804));
      // Always returns false after showing the message; ShowSecondNotice differs only in the text
      // id passed to c.h.ep.
      return false;
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static bool ShowSecondNotice()
    {
      a.o.ShowMessage(c.h.ep(1808));
      return false;
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static string GetLicenseInfo()
    {
      lock (a.o.gq)
      {
        LicenseText = "";
        // The result of this call is ignored; here the sixth argument is true, whereas
        // ApplyLicense sets the seventh and passes the key.
        new a.o().kf(null, Type.GetTypeFromHandle(f.m.e53w34m968awCm9P85taUZe(33554506)), null, true, false, true, false, "", "", null, false, false, false);
        // The three calls run in this order, each with the same LicenseQuery value.
        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseQuery);
        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseQuery);
        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseQuery);
        return LicenseText;
      }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static string GetLicenseInfo(
      bool porCabinetSigningInProgress,
      bool connectionFailed,
      bool mainValidated,
      bool regularValidation,
      bool validationFailed,
      bool skipValidation)
    {
      lock (a.o.gq)
      {
        LicenseText = "";
        // Same as the parameterless overload except for the first string argument, which a.o.kr
        // builds from the six flags.
        new a.o().kf(null, Type.GetTypeFromHandle(f.m.e53w34m968awCm9P85taUZe(33554506)), null, true, false, true, false, a.o.kr(porCabinetSigningInProgress, connectionFailed, mainValidated, regularValidation, validationFailed, skipValidation), "", null, false, false, false);
        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseQuery);
        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseQuery);
        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseQuery);
        return LicenseText;
      }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static bool ApplyLicense(string licenseKey)
    {
      lock (a.o.gq)
      {
        // A null result returns false before the three LicenseActivation calls, so they run only
        // for a key a.o.kf does not reject.
        if (new a.o().kf(null, Type.GetTypeFromHandle(f.m.e53w34m968awCm9P85taUZe(33554506)), null, true, false, false, true, licenseKey, "", null, false, false, false) == null)
          return false;
        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseActivation);
        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseActivation);
        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseActivation);
        return true;
      }
    }
  }
}
