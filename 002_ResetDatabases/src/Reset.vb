' Shows a yes/no prompt that toggles the stored "Reset" flag between "0" and "1", setting it to
' "0" first when the stored value is blank, and then ends the program.
Imports System.Windows.Forms

Module Reset

    Sub main()
        Dim Value As String
        Value = Tools.Tools.Return_Reg_Key("Reset")

        ' Any value other than blank, "0" or "1" falls through every branch, so no prompt is shown
        ' and nothing is written.
        If Value = "" Then
            Tools.Tools.Create_Reg_Key("Reset", "0")
        ElseIf Value = "0" Then
            ' No is the default button, so pressing Enter leaves the flag at "0".
            If MessageBox.Show("Are you sure you want to RESET all of your ACCOUNT DATABASES." & vbNewLine & _
                "All of your other databases will remain uneffected.", "Reset?", MessageBoxButtons.YesNoCancel, _
                MessageBoxIcon.Stop, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                Tools.Tools.Create_Reg_Key("Reset", "1")
            End If
        ElseIf Value = "1" Then
            ' Here Yes is the default, so pressing Enter cancels the pending reset.
            If MessageBox.Show("NorlaLor is currently set to RESET all ACCOUNT DATABASES on the next launch." & vbNewLine & _
                "Would you like to cancel this operation?", "Cancel Reset?", MessageBoxButtons.YesNoCancel, _
                MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

            Tools.Tools.Create_Reg_Key("Reset", "0")
            End if
        End If

        End
    End Sub

End Module
