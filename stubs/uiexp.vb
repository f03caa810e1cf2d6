' Stand-in for the maker's uiexp library, which can't be had: reports unhandled exceptions to the
' user in a message box and on standard error.
Namespace uiexp

    Public Class UnhandledExceptionManager

        Public Shared Sub [AddHandler]()
            AddHandler Application.ThreadException, Sub(sender, e) report(e.Exception)
            AddHandler AppDomain.CurrentDomain.UnhandledException, Sub(sender, e) report(CType(e.ExceptionObject, Exception))
        End Sub

        Private Shared Sub report(ByVal ex As Exception)
            Console.Error.WriteLine("Unhandled exception: " & ex.ToString())
            MessageBox.Show("An unexpected error occurred:" & vbCrLf & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

    End Class

End Namespace
