Partial Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These delegate signatures match the USB4Wrapper event argument types, one delegate for each
    ''' kind of change shown on the form.
    ''' </summary>
    Public Delegate Sub SetCountsCallback(ByVal args As USB4Wrapper.CountAndTimeChangeEventArgs)
    Public Delegate Sub SetFIFOBufferCountCallback(ByVal args As USB4Wrapper.CountChangeEventArgs)
    Public Delegate Sub SetFIFOBufferEnableCallback(ByVal args As USB4Wrapper.BooleanChangeEventArgs)
    ''' <summary>
    ''' SetInputCallback and SetOutputCallback take the same argument type but are separate
    ''' delegates, so input and output updates stay apart.
    ''' </summary>
    Public Delegate Sub SetInputCallback(ByVal args As USB4Wrapper.ByteChangeEventArgs)
    Public Delegate Sub SetOutputCallback(ByVal args As USB4Wrapper.ByteChangeEventArgs)

End Class
