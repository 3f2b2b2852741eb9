' Catches any exception that reaches the WPF dispatcher unhandled, shows its message, logs it as
' fatal and then shuts the application down.
Imports System.Windows
Imports System.Windows.Threading
Imports NLog

Public Class Application
    Inherits System.Windows.Application

    Private Shared logger As Logger = LogManager.GetCurrentClassLogger()

    Private Sub Application_DispatcherUnhandledException(sender As Object, e As DispatcherUnhandledExceptionEventArgs) Handles Me.DispatcherUnhandledException
        MessageBox.Show("A critical exception has occured the application will now exit " & e.Exception.Message)
        logger.FatalException("Critical error", e.Exception)
        ' Marking it handled stops WPF's default crash, so the Shutdown call below is what ends
        ' the app.
        e.Handled = True
        System.Windows.Application.Current.Shutdown()
    End Sub

End Class
