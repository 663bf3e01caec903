Namespace Licensing2
Partial Public Class FrmPpal
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private _retryCount As Integer = 0
    Private _cachedValue As Object = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit Dispose, not from the finalizer.
            If disposing AndAlso _components IsNot Nothing Then _components.Dispose()
        Finally
            ' Runs in Finally, so base form cleanup happens even if component disposal throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class

End Namespace
