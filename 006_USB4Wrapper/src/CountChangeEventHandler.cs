namespace USB4Wrapper
{
    /// <summary>
    /// Represents the method the raise the CountChange event.
    /// </summary>
    /// <param name="args">A CountChangeEventArgs that contains the event counts.</param>
    public delegate void CountChangeEventHandler(CountChangeEventArgs args);

}
