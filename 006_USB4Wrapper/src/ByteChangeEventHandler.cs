namespace USB4Wrapper
{
    /// <summary>
    /// Represents the method the raise the ByteChange event.
    /// </summary>
    /// <param name="args">A ByteChangeEventArgs that contains the event counts</param>

    public delegate void ByteChangeEventHandler(ByteChangeEventArgs args);
}
