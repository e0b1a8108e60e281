/*
 * Event data carrying one response string, set in the constructor and read-only outside the class.
 */
using System;

namespace belderio.Mining.ObleZo
{
    internal class ResponseEventArgs : EventArgs
    {
        public ResponseEventArgs(string iResponse)
        {
            this.Response = iResponse;
        }
        public string Response { get; private set; }
    }
}
