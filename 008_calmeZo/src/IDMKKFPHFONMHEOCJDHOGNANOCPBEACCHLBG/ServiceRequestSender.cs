/*
 * Sends a byte request to an endpoint by creating a new a.o.s for that endpoint on each call and
 * returning whatever its rv method gives back.
 */
using System.Runtime.CompilerServices;

namespace IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
{
  internal class ServiceRequestSender
  {
    [MethodImpl(MethodImplOptions.NoInlining)]
    public ServiceRequestSender()
    {
      d.l.SLV0fFIsptsZtjvFft17();
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public static byte[] SendRequest(
      string endpoint,
      byte[] request)
    {
      a.o.s client = new a.o.s(endpoint);
      return client.rv(request);
    }
  }
}
