Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The licence check at start: without a licence the start is cancelled.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Not LicenseManager.CheckLicense() Then
                MessageBox.Show("This copy of " & Gl_ProductNameIs & " has no licence." & vbCrLf &
                                "Computer ID: " & LicenseManager.GetComputerID(), Gl_ProductNameIs)
                e.Cancel = True
            End If
        End Sub

    End Class

End Namespace
