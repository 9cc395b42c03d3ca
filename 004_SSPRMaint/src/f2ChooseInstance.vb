''' <summary>
''' Builds one radio button per entry in Gbl.AIs, tracks the chosen index, and passes it with the
''' f1Maint form to Gbl.SingleThreadInstance, closing only once Gbl.Instance is set.
''' </summary>
Public Class f2ChooseInstance

    ''' <summary>
    ''' Starts at 0 to match the first button, which is checked by default.
    ''' </summary>
    Dim AIidx As Integer = 0
    Dim _f1 As f1Maint

    Private Sub f2ChooseInstance_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        TableLayoutPanel1.Controls.Clear()

        Dim ctr As Integer = 0
        ' Each button's Tag holds its position in Gbl.AIs, so the third entry gets Tag 2, which
        ' the handler copies into AIidx.
        For Each ai As Gbl.AddlInstnc In Gbl.AIs
            Dim rb = New RadioButton() With {
                    .Text = ai.Name,
                    .Tag = ctr
                }
            If ctr = 0 Then
                rb.Checked = True
            End If
            AddHandler rb.Click, AddressOf rb_CheckedChanged
            TableLayoutPanel1.Controls.Add(rb, -1, -1)
            ctr += 1
        Next

    End Sub

    Private Sub rb_CheckedChanged(sender As Object, e As EventArgs) Handles rbDefault.CheckedChanged
        Dim rb As RadioButton = CType(sender, RadioButton)
        If rb.Checked Then
            AIidx = CType(rb.Tag, Integer)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Gbl.SingleThreadInstance(AIidx, _f1)

        ' When no instance was set, the form stays open so the user can choose again.
        If IsNothing(Gbl.Instance) Then Exit Sub  'cancelled
        Me.Close()

    End Sub

    Private Sub btnExitApp_Click(sender As Object, e As EventArgs) Handles btnExitApp.Click

        ' Leaves the same Nothing state that Button1_Click treats as cancelled.
        Gbl.Instance = Nothing
        Me.Close()

    End Sub

    Sub New(f1 As f1Maint)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _f1 = f1

    End Sub
End Class
