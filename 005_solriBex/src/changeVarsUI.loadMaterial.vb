' Loads the stored material file when it exists, then, when the list holds more than one material
' set, gives each set with ID 0 a unique number and saves if any were changed. Afterwards two INI
' import flags decide whether the panel imports run.
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Triangulation
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Control
Imports System.IO
Imports solriBex.globalVars
Imports System.Data.SqlClient
Imports devDept.Serialization
Imports netDxf
Imports netDxf.Tables
Imports netDxf.Entities
Imports Newtonsoft.Json.Linq
Imports RestSharp
Imports Newtonsoft.Json
Imports DevComponents.DotNetBar
Imports ccNcadRemote.ccNcadRemote
Imports ccNcadRemote.ccNcadRemote.ncadEnableCommand
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports DevComponents.DotNetBar.Controls
Imports devDept.Graphics
Imports devDept.Eyeshot.Environment
Partial Public Module changeVarsUI


#Region "load database"

	Public Sub loadMaterial()

		Dim nameMaterialSql As String = materialPathName & "\" & materialFileName

		If File.Exists(nameMaterialSql) Then

			Dim ds As New DataModel(False)
			Dim session As New Session(ds)

			session.Load(nameMaterialSql)

			Dim test As Integer = startPelraTo


			If cabMaterialsetList.Count > 1 Then
				' When the first two sets both have ID 0, the list is treated as never numbered,
				' so all sets are renumbered 1 to n in list order, overwriting any IDs they had.
				If cabMaterialsetList.Item(0).materialID = 0 And cabMaterialsetList.Item(1).materialID = 0 Then

					For s As Integer = 0 To cabMaterialsetList.Count - 1
						cabMaterialsetList.Item(s).materialID = s + 1
					Next

					saveMaterial()
				Else

					Dim listMaterials As List(Of Materialsets) = cabMaterialsetList.Where(Function(a) a.materialID = 0).ToList

					If listMaterials.Count > 0 Then

						Dim nr As Integer = 1

						' Numbering starts above the highest existing ID; for example IDs 3, 0, 5,
						' 0 give nr 6, so the two unnumbered sets become 6 and 7.
						For s As Integer = 0 To cabMaterialsetList.Count - 1
							If cabMaterialsetList.Item(s).materialID >= nr Then
								nr = cabMaterialsetList.Item(s).materialID + 1
							End If
						Next

						For s As Integer = 0 To listMaterials.Count - 1

							listMaterials.Item(s).materialID = nr
							nr = nr + 1
						Next

						saveMaterial()
					End If
				End If
			End If
			' A flag value of 1 runs the import, 2 leaves it alone, and any other value is written
			' back as 0.
			If INI.Lesen("HHPDE", "Import", iniTelteDex) = "1" Then
				importHHPDEPanels()
			ElseIf INI.Lesen("HHPDE", "Import", iniTelteDex) = "2" Then
			Else
				INI.Schreiben("HHPDE", "Import", "0", iniTelteDex)
			End If

			If INI.Lesen("HHOS", "Import", iniTelteDex) = "1" Then
				importHHOSPanels()
			ElseIf INI.Lesen("HHOS", "Import", iniTelteDex) = "2" Then
			Else
				INI.Schreiben("HHOS", "Import", "0", iniTelteDex)
			End If

		End If

    End Sub
#End Region


End Module 'Module changeVarsUI
