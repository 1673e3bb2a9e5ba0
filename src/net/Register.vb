Namespace StorURL.net
''' <summary>
''' The registration form of the hidden Help > Register entry: the details mnuRegister_Click sends.
''' </summary>
Public Class Register
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtName, txtEmail, txtAddress, txtCity, txtPostCode As System.Windows.Forms.TextBox
    Friend WithEvents cboAge, cboState, cboCountry As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK, cmdCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        txtName = New TextBox : txtEmail = New TextBox : txtAddress = New TextBox
        txtCity = New TextBox : txtPostCode = New TextBox
        cboAge = New ComboBox : cboState = New ComboBox : cboCountry = New ComboBox
        ' captions and fields are parallel arrays: caption i labels control i, so both must keep
        ' the same length and order.
        Dim captions() As String = {"Name:", "E-Mail:", "Age:", "Address:", "City:", "State:", "Post Code:", "Country:"}
        Dim fields() As Control = {txtName, txtEmail, cboAge, txtAddress, txtCity, cboState, txtPostCode, cboCountry}
        For i As Integer = 0 To fields.Length - 1
            Dim l As New Label
            l.Text = captions(i)
            ' Each row sits 26 pixels below the last, and each label is 2 pixels lower than its
            ' field so the text lines up. The last row, Country (i = 7), has its label at 12 + 7 *
            ' 26 = 194 and its field at 192, which leaves room for the buttons at 222.
            l.SetBounds(8, 12 + i * 26, 80, 20)
            fields(i).SetBounds(92, 10 + i * 26, 200, 20)
            Me.Controls.Add(l)
            Me.Controls.Add(fields(i))
        Next
        ' Only cboAge gets items here; cboState and cboCountry start empty.
        cboAge.Items.AddRange(New String() {"Under 18", "18-25", "26-35", "36-50", "Over 50"})
        cmdOK = New Button : cmdCancel = New Button
        cmdOK.Text = "Register" : cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        cmdCancel.Text = "Cancel" : cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        cmdOK.SetBounds(136, 222, 75, 23)
        cmdCancel.SetBounds(217, 222, 75, 23)
        Me.Controls.Add(cmdOK)
        Me.Controls.Add(cmdCancel)
        ' Enter and Escape press cmdOK and cmdCancel, and their DialogResult values close the
        ' dialog with OK or Cancel.
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
        Me.ClientSize = New System.Drawing.Size(304, 254)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Register StorURL"
    End Sub
End Class
End Namespace
