' Stand-in for Internet Explorer's COM interop class (SHDocVw), which is neither served nor
' usable here: there is no COM. It holds only what Form1 calls; Navigate writes the address it
' was asked to open to standard output instead of opening a browser window.
Namespace SHDocVw
    Public Class InternetExplorerClass
        Public Visible As Boolean

        Public Sub Navigate(ByVal address As String)
            Console.WriteLine(address)
        End Sub
    End Class
End Namespace
