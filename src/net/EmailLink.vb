Namespace StorURL.net
Public Class EmailLink
    ''' <summary>
    ''' Holds the message body built by the preview step; the send step reuses it, so the mail
    ''' carries the body as last previewed rather than rebuilding it from the current fields.
    ''' </summary>
    Public msg As String

    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        msg = "This link has been sent from StorURL by a friend. Please remember that all links can be malicious and make sure you know who the sender is before clicking the link." & vbCrLf
        ' Puts the URL shown on the main form between blank lines, so it stands on its own line in
        ' the body.
        msg = msg & vbCrLf & PublicStuff.mainForm.lblInfoURL.Text & vbCrLf & vbCrLf
        msg &= "You can get your own free copy of StorURL at http://www.software-vendor.example. Check it out!" & vbCrLf
        msg &= "If you feel you have received this message in error, please ignore it or report it to support@software-vendor.example."
        txtPreview.Text = "From: " & txtFrom.Text & vbCrLf & "To: " & txtTo.Text & vbCrLf
        ' The sender's own address is listed as CC only when send-to-self is checked, matching the
        ' cc parameter added on send.
        If chkSendToSelf.Checked Then txtPreview.Text &= "CC: " & txtFrom.Text & vbCrLf
        txtPreview.Text &= "Subject: " & txtSubject.Text & vbCrLf & vbCrLf
        txtPreview.Text &= msg
        ' Sending stays unavailable until a preview has filled msg.
        cmdSend.Enabled = True
    End Sub

    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        ' The system's mail program takes the message as a mailto: link.
        Dim mailto As String = "mailto:" & txtTo.Text & "?subject=" & Uri.EscapeDataString(txtSubject.Text) & "&body=" & Uri.EscapeDataString(msg)
        ' The cc parameter goes after the escaped body and reuses the From address.
        If chkSendToSelf.Checked Then mailto &= "&cc=" & txtFrom.Text
        Try
            Process.Start(mailto)
        Catch ex As System.ComponentModel.Win32Exception
            ' Shows the whole mailto link so the user still has the text to copy by hand.
            MessageBox.Show("The e-mail program could not be started (" & ex.Message & ") for this link:" & vbCrLf & vbCrLf & mailto, "Unable to send the link", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
End Class
End Namespace
