' Stand-in for the host's IBSPI assembly (the web-data interface), which is not to be had here.
Namespace IBSPI

    Public Interface IIBSPI
    End Interface

    Public Interface iWebData
        Event WebDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Property WebData As String
    End Interface

End Namespace
