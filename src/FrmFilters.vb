''' <summary>
''' Keeps a list of unique notch filter frequencies as text items in ListBox1. Keystrokes in
''' TextBox1 are filtered, Add checks the range and rejects duplicates, and Remove deletes the
''' selected entry.
''' </summary>
Public Class FrmFilters

	Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

		e.Handled = Common_PS_RF.TextBoxNumbersOnly(e)

	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

		' Non-numeric text is rejected first, so CInt only runs on numeric text, and values
		' outside 1 to 6000 are refused.
		If Common_PS_RF.IsNumericStr(TextBox1.Text) = False OrElse (Common_PS_RF.IsNumericStr(TextBox1.Text) = True AndAlso (CInt(TextBox1.Text) <= 0 OrElse CInt(TextBox1.Text) >= 6001)) Then
			Common_PS_RF.Message(Me, "Filter Value (In Hz) Must Be A Number Between 1 And 6000.", False)
			TextBox1.Focus()

		ElseIf ListBox1.Items.Contains(CStr(CInt(TextBox1.Text))) = True Then
			Common_PS_RF.Message(Me, "Filter Value Is A Duplicate." & vbCrLf & vbCrLf & "Enter In A Unique Filter Number.", False)
			TextBox1.Focus()

		Else
			' The value is stored as CStr(CInt(...)), so "0050" becomes "50" and matches the
			' duplicate check.
			ListBox1.Items.Add(CStr(CInt(TextBox1.Text)))
			TextBox1.Text = String.Empty
			ListBox1.SelectedItem = Nothing
		End If

	End Sub

	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

		If ListBox1.SelectedItem Is Nothing Then
			Common_PS_RF.Message(Me, "Click On The Filter Value To Select And Try Again To Remove.", False)

		Else
			ListBox1.Items.Remove(ListBox1.SelectedItem)
			ListBox1.SelectedItem = Nothing

		End If

	End Sub

End Class
