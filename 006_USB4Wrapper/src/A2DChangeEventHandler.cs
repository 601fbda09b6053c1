namespace USB4Wrapper
{
    /// <summary>
    /// Represents the method the raise the  A2DChange event
    /// </summary>
    /// <param name="args">An A2DChangeEventArgs that contains the input data values.</param>
    public delegate void A2DChangeEventHandler(A2DChangeEventArgs args);
    
}
