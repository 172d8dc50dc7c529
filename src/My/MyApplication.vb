' Startup and unhandled-error handlers for the Visual Basic application framework.
Namespace My
Partial Friend Class MyApplication

  Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
    ' Startup runs before the main form is created, so every tool strip uses this renderer.
    System.Windows.Forms.ToolStripManager.Renderer = New System.Windows.Forms.ToolStripProfessionalRenderer(New CustomProfessionalColorTable)
    DAMPS.Language.Initialize()
  End Sub

  Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
    ' ExitApplication keeps its default, so the application still exits after the message.
    MessageBox.Show(e.Exception.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
  End Sub

End Class
End Namespace
