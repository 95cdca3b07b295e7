''' <summary>
''' On a button click, validates the form's enabled child controls and reports whether all passed.
''' </summary>
Public Class Form1

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Any Validating handler that sets e.Cancel makes this return False.
        If Me.ValidateChildren(ValidationConstraints.Enabled) Then
            MessageBox.Show("All controls are valid!")
        Else
            MessageBox.Show("There are invalid controls on the form.")
        End If

    End Sub


End Class
