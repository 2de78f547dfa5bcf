' Sets the field-enabling flag for every form listed on the access tab that is open in the group
' permissions window. The button handler picks the grid for the selected tab by its caption. It
' turns each grid row into an UPDATE on the group permissions table and sends the whole batch to
' the database through the shared ADODB connection in one call. The group code comes from the
' label of the group form, so that form must hold the group being edited. Afterwards the handler
' calls Pesquisar(True), and any exception goes to Trata_Erros.
Imports ADODB
Partial Public Class frm_Usuarios_Grupo_Acessos
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' All twelve tab cases follow the same pattern, so a change to the statement text must be
	''' repeated in every branch.
	''' </summary>
	Private Sub btn_Habilita_Campos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Habilita_Campos.Click

		Try

			Dim Lin As Integer = 0
			' sSql gathers one UPDATE per row, each ended by vbCrLf. With first cells holding 5
			' and 9 and group code 3, it yields CD_FORMULARIO = 5 AND CD_GRUPO = 3 and
			' CD_FORMULARIO = 9 AND CD_GRUPO = 3, and both are sent together.
			Dim sSql As String = ""

			' The branch is chosen by the tab's visible caption, matched exactly, accents
			' included. Renaming a tab makes its branch unreachable, and a caption with no case
			' updates nothing but still reaches Pesquisar.
			Select Case tab_Acessos.SelectedTab.Text
				Case "Ajuda"

					' An empty grid leaves the handler before any SQL is built, which also skips
					' the Pesquisar call.
					If Not dgv_Acessos_Ajuda.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_Ajuda.RowCount - 1
						If Not dgv_Acessos_Ajuda.RowCount > 0 Then Exit Sub
						' Cell 0 of each row is taken as the form code and placed unquoted in the
						' statement, so it must hold a numeric value. The group code from the
						' label is inserted the same way.
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Ajuda.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				Case "Faturamento"

					If Not dgv_Acessos_Faturamento.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_Faturamento.RowCount - 1
						If Not dgv_Acessos_Faturamento.RowCount > 0 Then Exit Sub
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Faturamento.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				Case "Financeiro"

					If Not dgv_Acessos_Financeiro.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_Financeiro.RowCount - 1
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Financeiro.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				Case "Estoque"

					If Not dgv_Acessos_Estoque.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_Estoque.RowCount - 1
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Estoque.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				Case "Compras"

					If Not dgv_Acessos_Compras.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_Compras.RowCount - 1
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Compras.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				Case "Gerenciador Empresa"

					If Not dgv_Acessos_Gerenciador.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_Gerenciador.RowCount - 1
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Gerenciador.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				Case "Contabilidade"

					If Not dgv_Acessos_Contabilidade.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_Contabilidade.RowCount - 1
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Contabilidade.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				Case "NF-e"

					If Not dgv_Acessos_NFE.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_NFE.RowCount - 1
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_NFE.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				Case "Administração"

					If Not dgv_Acessos_Administracao.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_Administracao.RowCount - 1
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Administracao.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				' Caption and grid names differ in some branches: "Arquivos" reads
				' dgv_Acessos_Exportacao, and "Cereais" below reads dgv_Acessos_Agricola.
				Case "Arquivos"

					If Not dgv_Acessos_Exportacao.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_Exportacao.RowCount - 1
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Exportacao.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				Case "CT-e"

					If Not dgv_Acessos_CTE.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_CTE.RowCount - 1
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_CTE.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

				Case "Cereais"

					If Not dgv_Acessos_Agricola.RowCount > 0 Then Exit Sub
					For Lin = 0 To dgv_Acessos_Agricola.RowCount - 1
						sSql = sSql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Agricola.Rows(Lin).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbCrLf
					Next

					ConexaoBd.CnBanco.Execute(sSql)

			End Select

			' Reached only when no branch left early.
			Pesquisar(True)

		Catch ex As Exception
			' The error text is extended with the current method's name and passed along with this
			' form's name, and the handler then ends without rethrowing.
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
End Class
