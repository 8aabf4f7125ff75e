' Warns about expiration and offers three actions: closing the form, opening a purchase page, or
' opening registration code entry. The purchase page carries Text1 as a promo code only when that
' box is visible and non-empty. The purchase button appears only after a fixed cutoff day.
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmExpirationWarning
    Inherits System.Windows.Forms.Form

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        Me.Close()

    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' A hidden Text1 is ignored even if it holds text, so the plain page opens.
        If Text1.Text <> "" And Text1.Visible = True Then
            Dim strKBLink As String
            strKBLink = "https://vendor.example/purchase2026.asp?promocode=" & Text1.Text
            ShellEx(strKBLink, EShellShowConstants.essSW_MAXIMIZE, "", "", "open", Me.Handle.ToInt32())
        Else
            Dim strKBLink As String
            strKBLink = "https://vendor.example/purchase2026.asp"
            ShellEx(strKBLink, EShellShowConstants.essSW_MAXIMIZE, "", "", "open", Me.Handle.ToInt32())
        End If
    End Sub

    Private Sub frmExpirationWarning_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Strictly later than the cutoff, so on the cutoff day itself the button stays hidden.
        If Today > #12/25/2015# Then
            Me.Command2.Visible = True
        Else
            Me.Command2.Visible = False
        End If

    End Sub

    Private Sub Label5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label5.Click

        ' Style 1 shows the registration form modally, owned by this form.
        VB6.ShowForm(frmRegCodeEntry, 1, Me)

    End Sub
End Class
