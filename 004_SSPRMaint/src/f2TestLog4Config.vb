''' <summary>
''' Lets the user choose a log4net level with radio buttons, send one test message at that level and
''' view a grid of log4net appender settings. The constructor tags each radio button with its Level
''' value, and the shared rb_CheckedChanged handler copies the checked button's tag into Log4Level,
''' which the test button reads. On load, GetLog4NetConfig is called with this form before the
''' grid's binding source is bound to L4Settings. The cell formatting handler bolds and colors the
''' setting names, using one cached bold font that the Disposed handler releases.
''' </summary>
Public Class f2TestLog4Config
    Private Enum Level
        Debug
        Info
        Warn
        [Error]
        Fatal
    End Enum
    Private Log4Level As Level = Level.Error
    Private BoldFont As Font
    Public Property L4Settings As New BindingListView(Of L4Setting)

    Private Sub rb_CheckedChanged(sender As Object, e As EventArgs)
        Dim rb As RadioButton = DirectCast(sender, RadioButton)
        If rb.Checked Then
            ' CheckedChanged also fires on the button being unchecked, so only the newly checked
            ' button updates the level; the Object tag is converted back to Level here.
            Log4Level = rb.Tag
        End If
    End Sub

    Private Sub f2TestLog4Email_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Error is checked before the handlers are attached, so no handler runs for it and the
        ' field's initial value of Error already matches it.
        rbError.Checked = True
        AddHandler rbDebug.CheckedChanged, AddressOf rb_CheckedChanged
        AddHandler rbInfo.CheckedChanged, AddressOf rb_CheckedChanged
        AddHandler rbWarn.CheckedChanged, AddressOf rb_CheckedChanged
        AddHandler rbError.CheckedChanged, AddressOf rb_CheckedChanged
        AddHandler rbFatal.CheckedChanged, AddressOf rb_CheckedChanged

        ' The binding source is only bound to L4Settings after this call returns.
        GetLog4NetConfig(Me)
        bs1.DataSource = Me.L4Settings
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        Dim Msg As String = "Log4net " & Log4Level.ToString & " test message from SSPRMaint"
        Dim AddMsg As String = "(uninitialized)"
        Dim CusText As String = tbMsgTxt.Text.Trim
        If Not String.IsNullOrWhiteSpace(CusText) Then
            Msg &= ": " & CusText
        End If
        If MessageBox.Show(String.Format("Press OK to log the following test message:{0}{0}{1}{0}{0}" &
            "Note: If there is an error in the Log4net SMTP configuation, it can take a long time " &
            "(up to 2 minutes) to time out.{0}{0}In this case, please be patient. No error will be reported " &
            "here after the long pause, but the email will fail to arrive.{0}{0}Should this occur, " &
            "please correct the Log4net SMTP configuration.", vbCrLf, Msg), "Log4net Test", MessageBoxButtons.OKCancel) _
            <> DialogResult.OK Then Exit Sub
        ' The button is disabled and the label and wait cursor shown first; Refresh and DoEvents
        ' let the form repaint before the logging call, which can block this thread for a long
        ' time on an SMTP timeout.
        Application.UseWaitCursor = True
        btnTest.Enabled = False
        lblTestIP.Visible = True
        Refresh()
        Application.DoEvents()
        Try
            ' Each Level maps to the matching Log4 call, so the Select covers every enum value.
            Select Case Log4Level
                Case Level.Debug
                    Log4.Debug(Msg)
                Case Level.Info
                    Log4.Info(Msg)
                Case Level.Warn
                    Log4.Warn(Msg)
                Case Level.Error
                    Log4.Error(Msg)
                Case Level.Fatal
                    Log4.Fatal(Msg)
            End Select
            AddMsg = "Log4net " & Log4Level.ToString & " test completed"
        Catch ex As Exception
            ' Any exception from the logging call is shown in full in the closing message box
            ' instead of propagating, and the form is still restored afterwards.
            AddMsg = "Exception: " & ex.ToString
        End Try
        Application.UseWaitCursor = False
        lblTestIP.Visible = False
        MessageBox.Show(AddMsg)
        btnTest.Enabled = True
    End Sub

    ''' <summary>
    ''' Tags can only be set after InitializeComponent has created the radio buttons, and they must
    ''' be set before Load attaches the shared handler that reads them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Assign tags to the rb to use for selction of Message level
        rbDebug.Tag = Level.Debug
        rbInfo.Tag = Level.Info
        rbWarn.Tag = Level.Warn
        rbError.Tag = Level.Error
        rbFatal.Tag = Level.Fatal
    End Sub

    Private Sub dgvL4Settings_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvL4Settings.CellFormatting
        Dim LftNodes() As String = {
            "     EventLogAppender Properties:",
            "     RollingFileAppender Properties:",
            "     SmtpAppender Properties:"
            }
        Dim rgbNodes() As String = {
        "System.String DatePattern",
        "System.String File",
        "Int64 MaxFileSize",
        "Int32 MaxSizeRollBackups",
        "log4net.Core.Level Threshold",
        "SmtpAuthentication Authentication",
        "System.String Bcc",
        "Int32 BufferSize",
        "System.String Cc",
        "Boolean EnableSsl",
        "System.String From",
        "System.String Password",
        "Int32 Port",
        "System.Net.Mail.MailPriority Priority",
            "System.String ReplyTo",
        "System.String SmtpHost",
        "System.String Subject",
        "System.String To",
        "System.String Username",
        "System.String ApplicationName",
        "System.String LogName"
        }
        Dim dgv As DataGridView = CType(sender, DataGridView)
        ' Only the PropertyName column is styled; all other columns keep their default formatting.
        Select Case dgv.Columns(e.ColumnIndex).DataPropertyName
            Case ("PropertyName")
                Dim cel As DataGridViewCell = dgv.Rows(e.RowIndex).Cells(e.ColumnIndex)
                ' If the cell value contains an item in LftNodes, set the font to Bold
                ' Note - I tried an index of of LftNodes but kept getting a cast from -1 to integer error, so I used Contains
                Dim bLftNode As Boolean
                Dim cVal As String = e.Value
                ' Contains on the array needs an exact whole-string match, including the five
                ' leading spaces, so only section header rows are bolded.
                bLftNode = LftNodes.Contains(cVal)
                If bLftNode Then
                    ' The bold font is built once from the first header cell's font and reused for
                    ' every header cell until the form is disposed.
                    If BoldFont Is Nothing Then BoldFont = New Font(e.CellStyle.Font, FontStyle.Bold)
                    cel.Style.Font = BoldFont
                Else
                    ' Clearing the font lets the cell fall back to its inherited font, so a row
                    ' that stops being a header no longer stays bold.
                    cel.Style.Font = Nothing
                End If
                ' If the cell value contains an item in rgbNodes, set the background to blue (ConfigGood in settings)
                bLftNode = rgbNodes.Contains(cVal)
                If bLftNode Then
                    ' Setting e.CellStyle changes only how this cell is drawn this time and is not
                    ' stored on the cell.
                    e.CellStyle.BackColor = My.Settings.ConfigGood()
                Else
                    e.CellStyle.BackColor = dgv.DefaultCellStyle.BackColor
                End If
        End Select
    End Sub

    Private Sub f2TestLog4Config_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' Releases the cached bold font if a header cell was ever formatted, and clears the field
        ' so it is not disposed twice.
        If BoldFont IsNot Nothing Then
            BoldFont.Dispose()
            BoldFont = Nothing
        End If
    End Sub
End Class
