''' <summary>
''' Collects company, city, zip and country, builds an expired trial license from them, and hands it
''' to the owning f1Maint form. The send handler updates that form's license, app config, database,
''' license text and saved request file, in that order. Each text box is checked when focus leaves
''' it and again before sending. Empty entries and commas are rejected, because commas separate the
''' fields in the license string.
''' </summary>
Public Class f2NewLic
    Private _f1 As f1Maint

    Public Sub New(ByVal f1 As f1Maint)

        ' This call is required by the designer.
        InitializeComponent()

        ' Kept so the send handler can write the new license into the owner form's state and use
        ' its save methods.
        _f1 = f1
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btnSendLic_Click(sender As Object, e As EventArgs) Handles btnSendLic.Click

        ' ValidateChildren raises Validating for each child control, so an empty field the user
        ' never visited still blocks the send.
        If Not ValidateChildren() Then Exit Sub 'just to be safe

        Dim cmp = tbCompany.Text.Trim
        Dim ct = tbCity.Text.Trim
        Dim zip = tbZip.Text.Trim
        Dim [co] = tbCountry.Text.Trim

        ' For example, "Acme", "Springfield", "12345", "US" becomes "Acme,Springfield,12345,US". A
        ' comma inside a field would add an extra part, which is why ValidateLicEntry rejects
        ' commas.
        Dim newLic = License.CreateExpiredTrialLicense(cmp & "," & ct & "," & zip & "," & [co])
        _f1._license = newLic

        ' The owner's license is already replaced at this point. If an error message comes back,
        ' the handler exits before the database save and before the request file is written.
        Dim es = _f1.LicToAppConfig(newLic)
        If Not String.IsNullOrWhiteSpace(es) Then
            MessageBox.Show("Error saving license: " & es & vbCrLf & vbCrLf & "Your license-request was not saved to disk for transfer to IXDEVO." & vbCrLf & vbCrLf & "Until you have received and loaded a valid trial license from IXDEVO, users will be able to maintain their security questions, but attempts to reset their password or unlock their account will fail with a License-Expired message.", "Error saving license")
            Exit Sub
        End If

        _f1.SaveChangesToDB()

        _f1.tbCurLic.Text = String.Join(vbCrLf, LicenseExtensionMethods.SaveLicenseAsPAK(newLic))
        ' If SaveLic returns False, the dialog stays open so the user reads the message. The
        ' request can be saved later from the License tab.
        Dim saved = _f1.SaveLic()
        If saved Then
            MessageBox.Show("Please send the saved license-request file to IXDEVO." + vbCrLf + vbCrLf + "Until you have received and loaded a valid trial license from IXDEVO, users will be able to maintain their security questions, but attempts to reset their passwords or unlock their accounts will fail with a License-Expired message.", "Trial-License from IXDEVO Required")
            Me.Close()
        Else
            MessageBox.Show("Your license-request was not saved to disk for transfer to IXDEVO." & vbCrLf & vbCrLf _
                            & "The license-request can be saved to disk on the License tab" + vbCrLf + vbCrLf _
                         + "Until you have received and loaded a valid trial license from IXDEVO, users will be able to maintain their security questions, but attempts to reset their password or unlock their account will fail with a License-Expired message." & vbCrLf & vbCrLf _
                         + "Please save and send your trial-license request to IXDEVO.", "Trial-License from IXDEVO Required")
        End If

    End Sub

    'the following 2 methods are used to validate data entry
    Private Function ValidateLicEntry(ByVal tb As TextBox, ByRef errorMessage As String) As Boolean

        Dim val = tb.Text.Trim
        If val.Length = 0 Then
            ' The Tag of each text box supplies the field name shown in the error text.
            errorMessage = tb.Tag & " is required."
            Return False
        End If

        If val.IndexOf(",") > -1 Then
            errorMessage = "Commas not allowed in " & tb.Tag
            Return False
        End If

        Return True

    End Function

    Private Sub tb_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tbCompany.Validating, tbCity.Validating, tbCountry.Validating, tbZip.Validating
        Dim tb = DirectCast(sender, TextBox)

        Dim valid As Boolean
        Dim errorMessage = String.Empty
        valid = ValidateLicEntry(tb, errorMessage)

        If Not valid Then
            ' Cancelling keeps focus in the box, and selecting its text lets the user retype it at
            ' once.
            e.Cancel = True
            tb.Select(0, tb.Text.Length)
            Me.ErrorProvider1.SetError(tb, errorMessage)
        End If
    End Sub

    Private Sub textBox1_Validated(sender As Object, e As System.EventArgs) Handles tbCompany.Validated, tbCity.Validated, tbCountry.Validated, tbZip.Validated

        'If all conditions have been met, clear the error provider.
        Dim tb As TextBox = CType(sender, TextBox)
        ' Validated follows only a Validating that was not cancelled, so this clears any error set
        ' earlier for the box.
        Me.ErrorProvider1.SetError(tb, "")
    End Sub

    Private Sub f2NewLic_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'reset focus for people who forget to enter license
        'do this in Shown event because 
        'doing this in form load sets the form to active
        Me.ActiveControl = tbCompany
    End Sub

End Class
