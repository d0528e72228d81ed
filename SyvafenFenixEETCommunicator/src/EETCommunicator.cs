/*
 * Exposes to COM a communicator that sends one receipt per call through a native library, in one
 * of two certificate variants. Each interface method takes an EETImputParam and turns its
 * slash-separated sale date text into an OLE Automation date number with DatumTrzbyJakoCislo. It
 * wraps procTechnicTimeout in a TGetStrProc delegate for the native callback and passes every
 * other property through unchanged. The native function returns a pointer to a wide string, which
 * becomes the method's return value, with a zero pointer mapped to an empty string. No state is
 * kept between calls.
 */
using System;
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;
using System.IO;

namespace Syvafen.Fenix.EETCommunicator
{
  /// <summary>
  /// The three GUIDs are the class, interface and event identifiers that ComClass registers, and
  /// ComDefaultInterface makes IEETCommunicator the interface COM clients get by default; changing
  /// a GUID changes the identity clients bind to.
  /// </summary>
  [ComVisible(true)]
  [ComClass("F5FE578B-ADFF-4949-8C2D-FB070F401AA0", "8EB2FBB8-A55E-4830-B601-294F38785090", "B06BF2AD-47FF-441D-BE3E-0443E0622527")]
  [ComDefaultInterface(typeof(IEETCommunicator))]
  public class EETCommunicator : IEETCommunicator
  {
    /// <summary>
    /// Callback signature the native library invokes for onTechnicTimeout: cdecl, with the text
    /// arriving as a pointer to a null-terminated UTF-16 string.
    /// </summary>
    [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
    public delegate void TGetStrProc([param: MarshalAs(UnmanagedType.LPWStr)] string s);

    /// <summary>
    /// Native entry point for the certificate-file variant, reached only through the interface
    /// method. CharSet is Ansi, but each string parameter has an explicit LPWStr, so strings cross
    /// as UTF-16. Bools are 4-byte Win32 BOOLs, rezim is one byte and the date is an R8 double.
    /// Argument order must match the native export exactly, since cdecl passes arguments by
    /// position.
    /// </summary>
    [DllImport("EETComunic.dll", CallingConvention = CallingConvention.Cdecl, CharSet = CharSet.Ansi)]
    private static extern IntPtr OdesliUctenkuCertFile(
        [param: MarshalAs(UnmanagedType.I4)] int KdoOdesila,
        [param: MarshalAs(UnmanagedType.I4)] int IDDokladu,
        [param: MarshalAs(UnmanagedType.LPWStr)] string URLEETServer,
        [param: MarshalAs(UnmanagedType.LPWStr)] string FileNamePFXCert,
        [param: MarshalAs(UnmanagedType.LPWStr)] string PFXCertPassword,
        [param: MarshalAs(UnmanagedType.Bool)] bool prvni_zaslani,
        [param: MarshalAs(UnmanagedType.Bool)] bool overeni,
        [param: MarshalAs(UnmanagedType.LPWStr)] string id_pokl,
        [param: MarshalAs(UnmanagedType.I4)] int id_provoz,
        [param: MarshalAs(UnmanagedType.LPWStr)] string porad_cis,
        [param: MarshalAs(UnmanagedType.R8)] double dat_trzby,
        [param: MarshalAs(UnmanagedType.LPWStr)] string dic_popl,
        [param: MarshalAs(UnmanagedType.LPWStr)] string dic_poverujiciho,
        [param: MarshalAs(UnmanagedType.R8)] double pouzit_zboz1,
        [param: MarshalAs(UnmanagedType.R8)] double pouzit_zboz2,
        [param: MarshalAs(UnmanagedType.R8)] double pouzit_zboz3,
        [param: MarshalAs(UnmanagedType.R8)] double zakl_dan1,
        [param: MarshalAs(UnmanagedType.R8)] double zakl_dan2,
        [param: MarshalAs(UnmanagedType.R8)] double zakl_dan3,
        [param: MarshalAs(UnmanagedType.R8)] double zakl_nepodl_dph,
        [param: MarshalAs(UnmanagedType.R8)] double dan1,
        [param: MarshalAs(UnmanagedType.R8)] double dan2,
        [param: MarshalAs(UnmanagedType.R8)] double dan3,
        [param: MarshalAs(UnmanagedType.R8)] double celk_trzba,
        [param: MarshalAs(UnmanagedType.R8)] double cest_sluz,
        [param: MarshalAs(UnmanagedType.R8)] double cerp_zuct,
        [param: MarshalAs(UnmanagedType.R8)] double urceno_cerp_zuct,
        [param: MarshalAs(UnmanagedType.I1)] byte rezim,
        [param: MarshalAs(UnmanagedType.R8)] double DokladTimeout,
        [param: MarshalAs(UnmanagedType.R8)] double TechnicTimeout,
        TGetStrProc onTechnicTimeout,
        [param: MarshalAs(UnmanagedType.Bool)] bool online,
        [param: MarshalAs(UnmanagedType.LPWStr)] string ProxyServer,
        [param: MarshalAs(UnmanagedType.LPWStr)] string ProxyUser,
        [param: MarshalAs(UnmanagedType.LPWStr)] string ProxyPassword);

    /// <summary>
    /// Same 35-argument layout as the file variant, except that the fourth argument is Certifikat.
    /// </summary>
    [DllImport("EETComunic.dll", CallingConvention = CallingConvention.Cdecl, CharSet = CharSet.Ansi)]
    public static extern IntPtr OdesliUctenkuCertBase64(
        [param: MarshalAs(UnmanagedType.I4)] int KdoOdesila,
        [param: MarshalAs(UnmanagedType.I4)] int IDDokladu,
        [param: MarshalAs(UnmanagedType.LPWStr)] string URLEETServer,
        [param: MarshalAs(UnmanagedType.LPWStr)] string Certifikat,
        [param: MarshalAs(UnmanagedType.LPWStr)] string PFXCertPassword,
        [param: MarshalAs(UnmanagedType.Bool)] bool prvni_zaslani,
        [param: MarshalAs(UnmanagedType.Bool)] bool overeni,
        [param: MarshalAs(UnmanagedType.LPWStr)] string id_pokl,
        [param: MarshalAs(UnmanagedType.I4)] int id_provoz,
        [param: MarshalAs(UnmanagedType.LPWStr)] string porad_cis,
        [param: MarshalAs(UnmanagedType.R8)] double dat_trzby,
        [param: MarshalAs(UnmanagedType.LPWStr)] string dic_popl,
        [param: MarshalAs(UnmanagedType.LPWStr)] string dic_poverujiciho,
        [param: MarshalAs(UnmanagedType.R8)] double pouzit_zboz1,
        [param: MarshalAs(UnmanagedType.R8)] double pouzit_zboz2,
        [param: MarshalAs(UnmanagedType.R8)] double pouzit_zboz3,
        [param: MarshalAs(UnmanagedType.R8)] double zakl_dan1,
        [param: MarshalAs(UnmanagedType.R8)] double zakl_dan2,
        [param: MarshalAs(UnmanagedType.R8)] double zakl_dan3,
        [param: MarshalAs(UnmanagedType.R8)] double zakl_nepodl_dph,
        [param: MarshalAs(UnmanagedType.R8)] double dan1,
        [param: MarshalAs(UnmanagedType.R8)] double dan2,
        [param: MarshalAs(UnmanagedType.R8)] double dan3,
        [param: MarshalAs(UnmanagedType.R8)] double celk_trzba,
        [param: MarshalAs(UnmanagedType.R8)] double cest_sluz,
        [param: MarshalAs(UnmanagedType.R8)] double cerp_zuct,
        [param: MarshalAs(UnmanagedType.R8)] double urceno_cerp_zuct,
        [param: MarshalAs(UnmanagedType.I1)] byte rezim,
        [param: MarshalAs(UnmanagedType.R8)] double DokladTimeout,
        [param: MarshalAs(UnmanagedType.R8)] double TechnicTimeout,
        TGetStrProc onTechnicTimeout,
        [param: MarshalAs(UnmanagedType.Bool)] bool online,
        [param: MarshalAs(UnmanagedType.LPWStr)] string ProxyServer,
        [param: MarshalAs(UnmanagedType.LPWStr)] string ProxyUser,
        [param: MarshalAs(UnmanagedType.LPWStr)] string ProxyPassword);

    public void Vypis(string res, bool timeout)
    {
    }

    /// <summary>
    /// Handed to the native call as onTechnicTimeout; forwards the callback text to Vypis with
    /// timeout set to true.
    /// </summary>
    public void procTechnicTimeout(string s)
    {
      Vypis(s, true);
    }

    /// <summary>
    /// Reached through IEETCommunicator; because this is an explicit implementation, the
    /// unqualified OdesliUctenkuCertBase64 call below binds to the static native import, not back
    /// to this method.
    /// </summary>
    string IEETCommunicator.OdesliUctenkuCertBase64(EETImputParam ImputParam)
    {
      string vysledek = default;
      IntPtr result;
      try
      {
        double datimTrzby = 0;

        TGetStrProc Delegate = new TGetStrProc(procTechnicTimeout);
        IntPtr pfn = Marshal.GetFunctionPointerForDelegate(Delegate);

        // Any null, empty, unrecognised or unparsable date text yields the current local time
        // rather than an error.
        DatumTrzbyJakoCislo(ImputParam.dat_trzby_ddmmyyyyhhmmss, out datimTrzby);

        // The Certifikat argument is filled from FileNamePFXCert; every other argument comes from
        // the property of the same name.
        result = OdesliUctenkuCertBase64(ImputParam.KdoOdesila, ImputParam.IDDokladu, ImputParam.URLEETServer, ImputParam.FileNamePFXCert, ImputParam.PFXCertPassword, ImputParam.prvni_zaslani, ImputParam.overeni, ImputParam.id_pokl, ImputParam.id_provoz, ImputParam.porad_cis, datimTrzby, ImputParam.dic_popl, ImputParam.dic_poverujiciho, ImputParam.pouzit_zboz1, ImputParam.pouzit_zboz2, ImputParam.pouzit_zboz3, ImputParam.zakl_dan1, ImputParam.zakl_dan2, ImputParam.zakl_dan3, ImputParam.zakl_nepodl_dph, ImputParam.dan1, ImputParam.dan2, ImputParam.dan3, ImputParam.celk_trzba, ImputParam.cest_sluz, ImputParam.cerp_zuct, ImputParam.urceno_cerp_zuct, ImputParam.rezim, ImputParam.DokladTimeout, ImputParam.TechnicTimeout, Delegate, ImputParam.online, ImputParam.ProxyServer, ImputParam.ProxyUser, ImputParam.ProxyPassword);
        // PtrToStringAuto reads a null-terminated UTF-16 string on Windows and returns null for a
        // zero pointer.
        vysledek = Marshal.PtrToStringAuto(result);
        if (vysledek == null)
        {
          // A zero pointer therefore reaches the COM caller as an empty string, not null.
          vysledek = string.Empty;
        }
        return vysledek;
      }
      catch (IOException ex)
      {
        // Only IOException becomes returned text prefixed with Error; other exceptions, such as a
        // failure to load the native library, propagate to the caller.
        return "Error" + ex.ToString();
      }
    }

    /// <summary>
    /// Same steps as the Base64 variant, but it calls the private certificate-file import, which
    /// takes FileNamePFXCert as a file name.
    /// </summary>
    string IEETCommunicator.OdesliUctenkuCertFile(EETImputParam ImputParam)
    {
      string vysledek = default;
      IntPtr result;
      try
      {
        double datimTrzby = 0;

        TGetStrProc Delegate = new TGetStrProc(procTechnicTimeout);
        IntPtr pfn = Marshal.GetFunctionPointerForDelegate(Delegate);

        DatumTrzbyJakoCislo(ImputParam.dat_trzby_ddmmyyyyhhmmss, out datimTrzby);

        result = OdesliUctenkuCertFile(ImputParam.KdoOdesila, ImputParam.IDDokladu, ImputParam.URLEETServer, ImputParam.FileNamePFXCert, ImputParam.PFXCertPassword, ImputParam.prvni_zaslani, ImputParam.overeni, ImputParam.id_pokl, ImputParam.id_provoz, ImputParam.porad_cis, datimTrzby, ImputParam.dic_popl, ImputParam.dic_poverujiciho, ImputParam.pouzit_zboz1, ImputParam.pouzit_zboz2, ImputParam.pouzit_zboz3, ImputParam.zakl_dan1, ImputParam.zakl_dan2, ImputParam.zakl_dan3, ImputParam.zakl_nepodl_dph, ImputParam.dan1, ImputParam.dan2, ImputParam.dan3, ImputParam.celk_trzba, ImputParam.cest_sluz, ImputParam.cerp_zuct, ImputParam.urceno_cerp_zuct, ImputParam.rezim, ImputParam.DokladTimeout, ImputParam.TechnicTimeout, Delegate, ImputParam.online, ImputParam.ProxyServer, ImputParam.ProxyUser, ImputParam.ProxyPassword);
        vysledek =  Marshal.PtrToStringAuto(result);
        if (vysledek == null)
        {
          vysledek = string.Empty;
        }
        return vysledek;
      }
      catch (IOException ex)
      {
        return "Error" + ex.ToString();
      }
    }

    /// <summary>
    /// Accepts day/month/year or day/month/year/hour/minute/second, all separated by '/'. It
    /// returns the result as an OLE Automation date: whole days plus the time of day as a fraction,
    /// so noon adds 0.5. DateTime.Now stays the value for null or empty text, for any other part
    /// count and for a failed parse.
    /// </summary>
    private void DatumTrzbyJakoCislo(string datumString, out double datTrzby)
    {
      DateTime dat = DateTime.Now;

      datTrzby = 0;

      if (!string.IsNullOrEmpty(datumString))
      {
        try
        {
          int int1;
          int int2;
          int int3;
          char oddelovac = '/';

          string[] Casti = datumString.Split(oddelovac);

          // UBound gives the last index, so 2 means three parts (two slashes). The parts run day,
          // month, year and go to DateTime in reverse order.
          if (Information.UBound(Casti, 1) == 2)
          {
            // A part that fails to parse leaves 0, and a zero year, month or day makes the
            // DateTime constructor throw, which the catch turns into DateTime.Now.
            int.TryParse(Casti[2], out int1);
            int.TryParse(Casti[1], out int2);
            int.TryParse(Casti[0], out int3);
            dat = new DateTime(int1, int2, int3);
          }
          else if (Information.UBound(Casti, 1) == 5)
          {
            // Five slashes give six parts, with parts 3 to 5 as hour, minute and second. An hour
            // of 24 or a minute of 60 also throws and falls back to the current time.
            int int4;
            int int5;
            int int6;
            int.TryParse(Casti[2], out int1);
            int.TryParse(Casti[1], out int2);
            int.TryParse(Casti[0], out int3);
            int.TryParse(Casti[3], out int4);
            int.TryParse(Casti[4], out int5);
            int.TryParse(Casti[5], out int6);
            dat = new DateTime(int1, int2, int3, int4, int5, int6);
          }
        }
        catch (Exception)
        {
          dat = DateTime.Now;
        }
      }
      // The six-part form keeps its time of day as a fraction; the three-part form gives midnight,
      // a whole number.
      datTrzby = dat.ToOADate();
    }
  }
}
