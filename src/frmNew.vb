' Validates the width and height entered in the dialog when OK is clicked, and sets DialogResult
' to None unless each is a whole number, with width from 8 to 800 and height from 8 to 600.
Partial Public Class frmNew
    Private Sub bttnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnOK.Click
        'Validate entries

        'Width
        If Not IsNumeric(txtWidth.Text) Then
            DialogResult = DialogResult.None
        ElseIf txtWidth.Text < 8 Or txtWidth.Text > 800 Then
            DialogResult = DialogResult.None
        ElseIf Int(txtWidth.Text) <> txtWidth.Text Then
            ' Int truncates, so "12.5" becomes 12, which differs from 12.5, and the fractional
            ' width is rejected.
            DialogResult = DialogResult.None
        End If

        'Height
        If Not IsNumeric(txtHeight.Text) Then
            DialogResult = DialogResult.None
        ElseIf txtHeight.Text < 8 Or txtHeight.Text > 600 Then
            DialogResult = DialogResult.None
        ElseIf Int(txtHeight.Text) <> txtHeight.Text Then
            DialogResult = DialogResult.None
        End If
    End Sub


End Class
