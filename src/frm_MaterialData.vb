''' <summary>
''' Read-only grid of the material database: a row for each material in materialsList order and a
''' column for each property of /materials/properties, with value and unit in the cells.
''' </summary>
Public Class frm_MaterialData

	Private p_materials As New c_Materials

	Private Sub frm_MaterialData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		dgvMaterials.Columns.Add("Material", "Material")
		For Each id As Integer In p_materials.propertyNames.Keys
			Dim column As New DataGridViewTextBoxColumn
			column.Name = p_materials.propertyNames(id)
			' A negative id gives the display name, with Greek letters where the database has them.
			column.HeaderText = p_materials.materialProperty("", -id)
			If p_materials.propertyDescriptions.ContainsKey(id) Then
				column.ToolTipText = p_materials.propertyDescriptions(id)
			ElseIf p_materials.propertyAliases.ContainsKey(id) Then
				column.ToolTipText = p_materials.propertyAliases(id)
			End If
			dgvMaterials.Columns.Add(column)
		Next

		For Each material As String In p_materials.materialsList
			Dim row As DataGridViewRow = dgvMaterials.Rows(dgvMaterials.Rows.Add(material))
			For Each column As DataGridViewColumn In dgvMaterials.Columns
				Dim unit As String = ""
				Dim value As Object = Nothing
				If column.Index > 0 Then value = p_materials.materialProperty(material, column.Name, unit)
				If value IsNot Nothing Then row.Cells(column.Index).Value = Trim(value & " " & unit)
			Next
		Next
	End Sub

End Class
