''' <summary>
''' Dialog for entering and sending a test email held in a TestEmail object, which the constructor
''' binds to the form. The send button copies the trimmed subject, recipient and message into that
''' object, lists every empty field, and calls f1Maint.SendTestEmail only when none are empty.
''' </summary>
Public Class f2TestEmail
    Public Property te As TestEmail
    Public Sub New(TstEml As TestEmail)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        te = TstEml
        TestEmailBindingSource.DataSource = te
        gbSend.Text = te.gbTitleSend
        gbSettings.Text = te.gbTitleSettings
        ' TextChanged fires only on later edits, so the recipient box's starting color is set
        ' here.
        EmlTo1TextBox.BackColor = My.Settings.StatusBadColor
    End Sub


    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Dim sb As New Text.StringBuilder(500)

        ' The fields are written to te even when validation then fails.
        te.subj = SubjTextBox.Text.Trim
        If te.subj.Length = 0 Then sb.AppendLine("Subject missing")

        te.emlTo1 = EmlTo1TextBox.Text.Trim
        If te.emlTo1.Length = 0 Then sb.AppendLine("Email recipient missing")

        te.msg = MsgTextBox.Text.Trim
        If te.msg.Length = 0 Then sb.AppendLine("Email message text missing")

        If sb.Length > 0 Then
            MessageBox.Show("Please correct the following:" & vbCrLf & sb.ToString)
            Exit Sub
        End If

        ' Results other than Success show no message here.
        If f1Maint.SendTestEmail(Me) = f1Maint.SentAlertResult.Success Then
            MessageBox.Show("Email successfully sent")
        End If
    End Sub

    Private Sub EmlTo1TextBox_TextChanged(sender As Object, e As EventArgs) Handles EmlTo1TextBox.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        ' Whitespace-only text clears the warning color, although btnSend_Click trims it and
        ' rejects it as missing.
        If tb.Text.Length = 0 Then
            tb.BackColor = My.Settings.StatusBadColor
        Else
            tb.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub

    Private Sub f2TestEmail_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        EmlTo1TextBox.Focus()
    End Sub
End Class
