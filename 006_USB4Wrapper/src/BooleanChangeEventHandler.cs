namespace USB4Wrapper
{
    /// <summary>
    /// Represents the method the raise the BooleanChange event.
    /// </summary>
    /// <param name="args">A BooleanChangeEventArgs that contains the event counts.</param>
    public delegate void BooleanChangeEventHandler(BooleanChangeEventArgs args);
}
