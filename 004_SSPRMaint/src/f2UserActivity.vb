' Shows the activity rows of the user picked on the parent maintenance form, copying that user's
' name, domain, ID and count into its own boxes on load, and lets the grid be saved as text.
' Saving selects the whole grid, takes its clipboard content with header text, and writes the text
' form to the chosen file, then puts back the cells that were selected before. On close it sets
' the parent's f2Activity reference to Nothing.
Option Explicit On
Imports System.IO
Imports mEnum
Imports mTypes
Public Class f2UserActivity
    ''' <summary>
    ''' The setter only binds the list to bsUAView; the form keeps no copy of it.
    ''' </summary>
    Private f1 As f1Maint : Public WriteOnly Property bsUAViewDataSource As BindingListView(Of UAV)
        Set(value As BindingListView(Of UAV))
            bsUAView.DataSource = value
        End Set
    End Property
    Public Sub New(f1parent As f1Maint)
        InitializeComponent()
        ' f1 must be set here, before Load runs, because the Load handler reads the parent's text
        ' boxes.
        f1 = f1parent : Gbl.SetF2Location(f1, Me)
    End Sub
    Private Sub f2UserActivity_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        f1.f2Activity = Nothing
    End Sub
    Private Sub f2UserActivity_Load(sender As Object, e As EventArgs) Handles Me.Load
        tbUsername.Text = f1.tbUsername.Text : tbDomain.Text = f1.cbDomain.Text
        tbUserID.Text = f1.tbUserID.Text : tbCount.Text = f1.tbUACount.Text
    End Sub
    Private Sub btnSaveActivity_Click(sender As Object, e As EventArgs) Handles btnSaveActivity.Click
        saveResults()
    End Sub
    Private Structure cellPos
        Dim rowIdx As Integer, colIdx As Integer
    End Structure
    Private Function saveResults() As Boolean   'Save grid contents to file
        btnSaveActivity.Enabled = False
        Dim allSelected As Boolean
        Dim currentSelection As DataGridViewSelectedCellCollection = Nothing
        Dim currentSel As New List(Of cellPos)
        Dim successful As Boolean

        ' The pattern is six date digits, an underscore and six time digits, so a save at 14:05:09
        ' ends in 140509.
        Dim timeStamp As String = DateTime.Now.ToString("yyMMdd_HHmmss")
        sfdResults.FileName = String.Format("SSPR UserActivity {0} {1}", tbUsername.Text.Trim, timeStamp)
        ' On cancel the button is re-enabled and False returned without touching the grid.
        If sfdResults.ShowDialog <> Windows.Forms.DialogResult.OK Then btnSaveActivity.Enabled = True : Return False

        With dgvActivity
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            allSelected = .AreAllCellsSelected(True)    'if all were selected, save mem by not capturing selected cells and then reselecting all after save
            If Not allSelected Then
                'protect the selection state from the .SelectAll in order to save to disk
                currentSelection = .SelectedCells
                Dim cellCount As Integer = .GetCellCount(DataGridViewElementStates.Selected)
                ' Row and column pairs are copied out before SelectAll so the same cells can be
                ' reselected in Finally.
                For ndx = 0 To cellCount - 1
                    Dim cp As New cellPos
                    cp.colIdx = .SelectedCells(ndx).ColumnIndex
                    cp.rowIdx = .SelectedCells(ndx).RowIndex
                    currentSel.Add(cp)
                Next
            End If

            successful = True
            Try
                .SelectAll()
                Dim dobj As DataObject = .GetClipboardContent()
                ' Exit Try still runs Finally, so the selection is restored and the result stays
                ' True even though no file is written.
                If dobj Is Nothing Then MessageBox.Show("No results to save", "Results Empty") : Exit Try
                Dim cbData As String = dobj.GetText()
                System.IO.File.WriteAllText(sfdResults.FileName, cbData)

            Catch ex As Exception
                Dim s As String = "Exception saving results: " & ex.ToString
                Log4.Fatal(s) : MessageBox.Show(s, "Exception occurred",
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                successful = False
            Finally
                If Not allSelected Then
                    'restore the selection state
                    .ClearSelection()
                    For Each cp In currentSel
                        ' Item takes the column index first, then the row.
                        .Item(cp.colIdx, cp.rowIdx).Selected = True
                    Next
                End If
            End Try
        End With

        ' Reached after success, an empty grid or a caught exception, so the button is always
        ' re-enabled here.
        btnSaveActivity.Enabled = True
        Return successful

    End Function
End Class
