/*
 * Holds the input for one receipt send as a COM-creatable object with read/write properties and no
 * logic. A COM client fills it and passes it to either IEETCommunicator method, which copies each
 * property into the matching native argument.
 */
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.EETCommunicator
{
  /// <summary>
  /// ComClass registers the class, interface and event GUIDs, and IEETImputParam is the default
  /// interface clients see.
  /// </summary>
  [ComVisible(true)]
  [ComClass("64BC891F-CF34-455E-9B8C-245C40A4202B", "62FEF5FE-6CBE-42A9-ACEC-DAA0CF7300CB", "3B9CBCD4-5ED7-4F87-A594-2914077594C2")]
  [ComDefaultInterface(typeof(IEETImputParam))]
  public class EETImputParam : IEETImputParam
  {
    public int KdoOdesila { get; set; }
    public int IDDokladu { get; set; }
    public string URLEETServer { get; set; }
    /// <summary>
    /// Used as the certificate file path by the file variant and passed as the Certifikat argument
    /// by the Base64 variant.
    /// </summary>
    public string FileNamePFXCert { get; set; }
    public string PFXCertPassword { get; set; }
    public bool prvni_zaslani { get; set; }
    public bool overeni { get; set; }
    public string id_pokl { get; set; }
    public int id_provoz { get; set; }
    public string porad_cis { get; set; }
    /// <summary>
    /// Parsed as three or six slash-separated parts; other text makes the send use the current
    /// time.
    /// </summary>
    public string dat_trzby_ddmmyyyyhhmmss { get; set; }
    public string dic_popl { get; set; }
    public string dic_poverujiciho { get; set; }
    public double pouzit_zboz1 { get; set; }
    public double pouzit_zboz2 { get; set; }
    public double pouzit_zboz3 { get; set; }
    public double zakl_dan1 { get; set; }
    public double zakl_dan2 { get; set; }
    public double zakl_dan3 { get; set; }
    public double zakl_nepodl_dph { get; set; }
    public double dan1 { get; set; }
    public double dan2 { get; set; }
    public double dan3 { get; set; }
    public double celk_trzba { get; set; }
    public double cest_sluz { get; set; }
    public double cerp_zuct { get; set; }
    public double urceno_cerp_zuct { get; set; }
    public byte rezim { get; set; }
    public double DokladTimeout { get; set; }
    public double TechnicTimeout { get; set; }
    public bool online { get; set; }
    public string ProxyServer { get; set; }
    public string ProxyUser { get; set; }
    public string ProxyPassword { get; set; }
  }
}
