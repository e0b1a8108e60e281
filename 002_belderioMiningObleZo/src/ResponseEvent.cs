/*
 * Callback signature that delivers a response string together with the object that raised it.
 */
namespace belderio.Mining.ObleZo
{
  internal delegate void ResponseEvent(object sender, string responseString);
}
