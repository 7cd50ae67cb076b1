/*
 * Event data holding one public string field, Ehdotus, set and read directly.
 */
namespace asiakashallinta
{
    using System;

    public class EhdottajaEventArgs : EventArgs
    {
        public string Ehdotus;
    }
}
