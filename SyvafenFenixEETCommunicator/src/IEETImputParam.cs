/*
 * Declares the COM-visible property set for receipt input. EETImputParam implements it and exposes
 * it as its default interface, so a COM client reads and writes each value through these
 * accessors.
 */
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.EETCommunicator
{
  [ComVisible(true)]
  public interface IEETImputParam
  {
    [ComVisible(true)]
    int KdoOdesila { get; set; }
    [ComVisible(true)]
    int IDDokladu { get; set; }
    [ComVisible(true)]
    string URLEETServer { get; set; }
    /// <summary>
    /// Holds a file path for OdesliUctenkuCertFile but is also passed as the certificate argument
    /// of OdesliUctenkuCertBase64.
    /// </summary>
    [ComVisible(true)]
    string FileNamePFXCert { get; set; }
    [ComVisible(true)]
    string PFXCertPassword { get; set; }
    /// <summary>
    /// Booleans here reach the native library as 4-byte Win32 BOOL values.
    /// </summary>
    [ComVisible(true)]
    bool prvni_zaslani { get; set; }
    [ComVisible(true)]
    bool overeni { get; set; }
    [ComVisible(true)]
    string id_pokl { get; set; }
    [ComVisible(true)]
    int id_provoz { get; set; }
    [ComVisible(true)]
    string porad_cis { get; set; }
    /// <summary>
    /// Expected as day/month/year with optional /hour/minute/second; EETCommunicator converts it to
    /// an OLE Automation date before the native call.
    /// </summary>
    [ComVisible(true)]
    string dat_trzby_ddmmyyyyhhmmss { get; set; }
    [ComVisible(true)]
    string dic_popl { get; set; }
    [ComVisible(true)]
    string dic_poverujiciho { get; set; }
    [ComVisible(true)]
    double pouzit_zboz1 { get; set; }
    [ComVisible(true)]
    double pouzit_zboz2 { get; set; }
    [ComVisible(true)]
    double pouzit_zboz3 { get; set; }
    [ComVisible(true)]
    double zakl_dan1 { get; set; }
    [ComVisible(true)]
    double zakl_dan2 { get; set; }
    [ComVisible(true)]
    double zakl_dan3 { get; set; }
    [ComVisible(true)]
    double zakl_nepodl_dph { get; set; }
    [ComVisible(true)]
    double dan1 { get; set; }
    [ComVisible(true)]
    double dan2 { get; set; }
    [ComVisible(true)]
    double dan3 { get; set; }
    [ComVisible(true)]
    double celk_trzba { get; set; }
    [ComVisible(true)]
    double cest_sluz { get; set; }
    [ComVisible(true)]
    double cerp_zuct { get; set; }
    [ComVisible(true)]
    double urceno_cerp_zuct { get; set; }
    /// <summary>
    /// Passed to the native library as a one-byte integer.
    /// </summary>
    [ComVisible(true)]
    byte rezim { get; set; }
    [ComVisible(true)]
    double DokladTimeout { get; set; }
    [ComVisible(true)]
    double TechnicTimeout { get; set; }
    [ComVisible(true)]
    bool online { get; set; }
    [ComVisible(true)]
    string ProxyServer { get; set; }
    [ComVisible(true)]
    string ProxyUser { get; set; }
    [ComVisible(true)]
    string ProxyPassword { get; set; }
  }
}
