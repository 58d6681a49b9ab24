Public Module ExtensionMethods
	''' <summary>
	''' Returns all the child controls of a given type of a parent control.
	''' </summary>
	<Runtime.CompilerServices.Extension> _
	Public Function ChildControls(Of T As Control)(ByVal parent As Control) As List(Of T)
		Dim results As New List(Of Control)
		For Each ctrl As Control In parent.Controls
			If TypeOf (ctrl) Is T Then
				results.Add(ctrl)
			End If
			' Recurses into every child, matched or not, so matches inside other containers are
			' found; parents precede their descendants.
			results.AddRange(ChildControls(Of T)(ctrl))
		Next
		Return (From c As Control In results.ToArray.AsQueryable Select DirectCast(c, T)).ToList
	End Function
End Module
