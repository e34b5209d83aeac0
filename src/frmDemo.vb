Public Class frmDemo

    ''' <summary>
    ''' Shows the licence type and expiry date that the licence check has just set.
    ''' </summary>
    Private Sub frmDemo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title
        l_license_type.Text = "License Type:  " & generic_functions.license_type
        l_license_expiration_date.Text = "License Expires:  " & Format(generic_functions.license_expiration_date, "d")
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
