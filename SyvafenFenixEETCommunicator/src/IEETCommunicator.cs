/*
 * COM interface that clients call to send one receipt, by certificate file or Base64 variant,
 * returning native result text.
 */
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.EETCommunicator
{
  [ComVisible(true)]
  public interface IEETCommunicator
  {
    [ComVisible(true)]
    string OdesliUctenkuCertFile(EETImputParam ImputParam);
    string OdesliUctenkuCertBase64(EETImputParam ImputParam);
  }
}
