' Holds the handlers that globals connects to the application context's events, which show
' registration and key messages. Also holds a startup hook that always returns False and the
' AppAPI subclass stored in core.myAPI.
Imports xcore

Module local
   
    Public Const strDefaultPassword As String = "12345"


    Public Function local_startMainApp() As Boolean

        Return False

    End Function

    Public Sub programRegister()

        MsgBox("Thank you for registering your copy of " & Application.ProductName & "!", MsgBoxStyle.Information, "Key Accepted")
        ' Once the key is accepted, a new main form takes over through SwitchTo.
        core.AppContext.SwitchTo(New frmMain, True)

    End Sub

    Public Sub programRegister_EXPIRED()

        MsgBox("Your key has expired and must be upgraded for to restore full access.")

    End Sub

    Public Sub oldKey(ByVal key As String)

        MsgBox("Your unlock code is for a previous version.")

    End Sub

    Public Class ExtendedAppAPI
        Inherits AppAPI

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub newCommand()

        End Sub

    End Class

End Module
