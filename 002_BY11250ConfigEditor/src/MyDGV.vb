' Changes the Enter key in a grid so that it moves down a row like the Down arrow, except on the
' last row.
Imports System.Security.Permissions

Public Class MyDGV
	Inherits DataGridView

	<UIPermission(SecurityAction.LinkDemand, Window:=UIPermissionWindow.AllWindows)> _
	Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
		If keyData = Keys.Enter Then
			' On the last row, the grid's own Enter handling runs instead.
			If Me.CurrentCell.RowIndex = Me.Rows.Count - 1 Then
				Return Me.ProcessEnterKey(Keys.Enter)
			Else
				Return Me.ProcessDownKey(keyData)
			End If
		Else
			Return MyBase.ProcessDialogKey(keyData)
		End If
	End Function

	<SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
	Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
		' Returning False leaves Enter unhandled here, so ProcessDialogKey's row logic decides
		' where it goes.
		If e.KeyCode = Keys.Enter Then
			Return False
		Else
			Return MyBase.ProcessDataGridViewKey(e)
		End If
	End Function

End Class
