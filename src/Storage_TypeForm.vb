''' <summary>
''' Shows a dialog where the user picks one of three radio options and clicks OK to open a new
''' window of the matching form, while Cancel closes the dialog.
''' </summary>
Public Class Storage_TypeForm

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Each OK click creates and shows a fresh form instance, and this dialog stays open
        ' afterwards.
        If rdFormations.Checked = True Then
            Dim newFrmFormations As New frmFormations
            newFrmFormations.Show()
        ElseIf rdStorageUnits.Checked = True Then
            Dim newFrmStorage As New frmStorage
            newFrmStorage.Show()
        ElseIf rdDaughterUnits.Checked = True Then
            Dim newFrmDaughter As New frmDaughter
            newFrmDaughter.Show()
        Else
            ' This runs when no option is checked, so nothing opens.
            MsgBox("You have not made a selection please try again")
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
