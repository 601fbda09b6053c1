namespace USB4Wrapper
{
    /// <summary>
    /// Represents the method the raise the CountAndTimeChange event.
    /// </summary>
    /// <param name="args">A CountAndTimeChangeEventArgs that contains the event counts.</param>
    public delegate void CountAndTimeChangeEventHandler(CountAndTimeChangeEventArgs args);

}
