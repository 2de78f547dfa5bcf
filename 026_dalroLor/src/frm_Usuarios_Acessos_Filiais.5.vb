' Saves the permission grid of the currently selected module tab for the user shown on
' frm_Usuarios, limited to the company and branch typed in txt_Empresa_Permissao and
' txt_Filial_Permissao. The save handler chooses a branch by the tab's caption and commits any
' pending grid edit. It then sets non-numeric key cells to 0 and issues one UPDATE against
' TBL_USUARIOS_PERMISSOES_FILIAIS for each grid row. The Financeiro tab also writes its
' search-mode and limit fields directly to TBL_USUARIOS through the ADODB connection before it
' processes its grid rows. On success the form shows a message and closes; any exception goes to
' Trata_Erros instead.
Imports System.Data
Imports System.Data.OleDb
Imports ADODB

Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

#Region "SALVAR"

    ''' <summary>
    ''' Each branch uses its own grid, but all of them build the same UPDATE. Cell 0 is the form key
    ''' in the WHERE clause, cells 2 to 8 and cell 10 are boolean flags, cell 9 is CD_CAMPO, and two
    ''' named columns hold the sort field and the day count. Reordering a grid's columns therefore
    ''' changes which database column each cell is written to.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        ' Every write is a separate statement with no enclosing transaction in this handler. If a
        ' later statement throws, the earlier updates stay in the database, the catch block
        ' reports the error, and the form remains open.
        Try

            ' Paired with Loading_Fim near the end of the Try block. The exception path jumps to
            ' the catch block and never reaches that call.
            Loading_Inicia(False)

            ' The match uses the visible tab caption, not a tag or an index, so changing a tab
            ' page's Text stops that module from being saved. A caption that no Case matches falls
            ' through the Select, writes nothing, and still shows the success message and closes
            ' the form.
            Dim ModuloTag As String = tab_Acessos.SelectedTab.Text

            ' Under Visual Basic's default binary Option Compare these string cases are
            ' case-sensitive. The "cereais" case below must therefore match the caption exactly,
            ' in lower case.
            Select Case ModuloTag
                Case "Financeiro"
                    ' Formata_Campos runs before the CDbl conversions below and runs again after
                    ' the TBL_USUARIOS updates, before the grid is read.
                    Formata_Campos()

                    ' The combo's SelectedIndex is stored as a number, so the saved value depends
                    ' on the order of the combo's items. With no selection the index is -1, and -1
                    ' is written. lbl_Cod.Text on the frm_Usuarios default instance supplies the
                    ' user key placed unquoted in every WHERE clause of this handler.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET X_PESQUISA_TITULOS_CP = " & cmb_Pesquisa_TitulosCP.SelectedIndex & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                    ' Same index-as-value rule for the receivables combo, written to the same user
                    ' row in a second statement.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET X_PESQUISA_TITULOS_CR = " & cmb_Pesquisa_TitulosCR.SelectedIndex & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                    ' CDbl parses the text with the current culture, and concatenation turns the
                    ' Double back into a string in the same culture. Replace then swaps a comma
                    ' decimal separator for the period SQL expects. Under a comma-decimal culture,
                    ' "1.500,75" parses to 1500.75, becomes "1500,75", and is sent as 1500.75.
                    ' Empty or non-numeric text makes CDbl throw, and control reaches the catch
                    ' after the two X_PESQUISA updates have already run.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET VL_MAXIMO_BAIXA_TITULOS_CP = " & Replace(CDbl(txt_VlMaximo_BaixaCP.Text), ",", ".") & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                    ' Same culture-to-SQL number conversion, here for the receivables limit. A
                    ' failure here leaves the payables limit already saved.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET VL_MAXIMO_BAIXA_TITULOS_CR = " & Replace(CDbl(txt_VlMaximo_BaixaCR.Text), ",", ".") & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                    ' The percentage and value discount limits use the same conversion. Each goes
                    ' out as its own UPDATE on the same user row, so they succeed or fail one at a
                    ' time.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET PR_MAXIMO_DESCONTO_FINANCEIRO = " & Replace(CDbl(txt_PrMaximo_Desconto.Text), ",", ".") & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET VL_MAXIMO_DESCONTO_FINANCEIRO = " & Replace(CDbl(txt_VlMaximo_Desconto.Text), ",", ".") & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                    Formata_Campos()

                    ' EndEdit pushes the value of any cell still in edit mode into the grid.
                    ' Without it, the last change typed before clicking Salvar would not be read
                    ' by the loop below.
                    dgv_Acessos_Financeiro.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Financeiro)
                    Dim dsModificados_Financeiro As DataTable
                    dsModificados_Financeiro = Ds_Financeiro.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Issues one UPDATE per grid row, in grid order. A RowCount of 0 means no
                    ' statements run for this tab, yet the success message still follows.
                    For Cont = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        ' Cell 9 is placed in CD_CAMPO as an unquoted number. An empty or DBNull
                        ' value would leave "CD_CAMPO = ," and break the statement, so it is set
                        ' to 0. That 0 is also written back into the grid cell.
                        If Not IsNumeric(dgv_Acessos_Financeiro.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_Financeiro.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        ' The day count is also placed unquoted, so it gets the same default of 0.
                        ' IsNumeric returns False for both DBNull and blank text.
                        If Not IsNumeric(dgv_Acessos_Financeiro.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value) Then
                            dgv_Acessos_Financeiro.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value = 0
                        End If

                        ' Value & "" turns DBNull or Nothing into an empty string, and doubling
                        ' single quotes keeps a sort value such as O'X inside its literal as
                        ' 'O''X'. Convert.ToInt32 maps each checkbox to 1 or 0. Only company and
                        ' branch are passed as parameters: the two trailing arguments fill the two
                        ' ? markers in order. CLng throws on blank text at the first row, before
                        ' any row of this tab is written.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_Financeiro.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_FINANCEIRO").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Financeiro.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value & ", CD_CAMPO = " & dgv_Acessos_Financeiro.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_Financeiro.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont

                ' Follows the Financeiro grid path exactly but has no TBL_USUARIOS updates. Its
                ' sort and day-count columns carry the FATURAMENTO suffix.
                Case "Faturamento"
                    Formata_Campos()

                    ' Commits a pending cell edit so the loop reads what the user last typed.
                    dgv_Acessos_Faturamento.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Faturamento)
                    Dim dsModificados_Faturamento As DataTable
                    dsModificados_Faturamento = Ds_Faturamento.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Same row loop and cell layout as the Financeiro grid. A change to the column
                    ' order must be repeated in every branch, because each one hard-codes indexes
                    ' 0 and 2 to 10.
                    For Cont = 0 To dgv_Acessos_Faturamento.RowCount - 1

                        ' Defaults CD_CAMPO to 0 for the same reason as in the Financeiro loop:
                        ' the value is placed unquoted.
                        If Not IsNumeric(dgv_Acessos_Faturamento.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_Faturamento.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_Faturamento.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value) Then
                            dgv_Acessos_Faturamento.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value = 0
                        End If


                        ' Example: a row with form key 12, Acesso checked, the other flags clear,
                        ' blank CD_CAMPO and day count 5 yields "NR_DIAS_ALTERAR_DADOS = 5,
                        ' CD_CAMPO = 0, X_ACESSO = 1, X_VISUALIZAR = 0 ... WHERE CD_FORMULARIO =
                        ' 12". The UPDATE changes only an existing row matching form, user,
                        ' company and branch; nothing here inserts a missing one.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_Faturamento.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_FATURAMENTO").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Faturamento.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value & ", CD_CAMPO = " & dgv_Acessos_Faturamento.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_Faturamento.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont

                ' Formata_Campos and EndEdit run back to back here. The named columns use the
                ' AJUDA suffix.
                Case "Ajuda"
                    Formata_Campos()
                    dgv_Acessos_Ajuda.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Ajuda)
                    Dim dsModificados_Ajuda As DataTable
                    dsModificados_Ajuda = Ds_Ajuda.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Iterates every row of the help grid, applying the same defaults before each
                    ' statement.
                    For Cont = 0 To dgv_Acessos_Ajuda.RowCount - 1

                        If Not IsNumeric(dgv_Acessos_Ajuda.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_Ajuda.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_Ajuda.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_AJUDA").Value) Then
                            dgv_Acessos_Ajuda.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_AJUDA").Value = 0
                        End If

                        ' Identical statement shape. Only the grid and the AJUDA-suffixed sort and
                        ' day-count columns differ.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_Ajuda.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_AJUDA").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Ajuda.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_AJUDA").Value & ", CD_CAMPO = " & dgv_Acessos_Ajuda.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_Ajuda.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont
                ' The Estoque tab drives dgv_Acessos_Estoque, whose named columns end in ESTOQUE.
                Case "Estoque"
                    Formata_Campos()

                    dgv_Acessos_Estoque.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Estoque)
                    Dim dsModificados_Estoque As DataTable
                    dsModificados_Estoque = Ds_Estoque.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Walks the stock grid rows in order. A failure on one row leaves earlier rows
                    ' of this grid already updated.
                    For Cont = 0 To dgv_Acessos_Estoque.RowCount - 1

                        If Not IsNumeric(dgv_Acessos_Estoque.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_Estoque.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_Estoque.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value) Then
                            dgv_Acessos_Estoque.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value = 0
                        End If

                        ' Same per-row UPDATE, keyed by cell 0 and scoped by user, company and
                        ' branch.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_Estoque.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_ESTOQUE").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Estoque.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value & ", CD_CAMPO = " & dgv_Acessos_Estoque.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_Estoque.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont
                ' The named columns use the singular COMPRA suffix, not the tab caption. Any
                ' rename must follow the grid's column names.
                Case "Compras"
                    Formata_Campos()

                    dgv_Acessos_Compras.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Compras)
                    Dim dsModificados_Compras As DataTable
                    dsModificados_Compras = Ds_Compras.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Walks the purchasing grid; the cell indexes match every other branch.
                    For Cont = 0 To dgv_Acessos_Compras.RowCount - 1

                        If Not IsNumeric(dgv_Acessos_Compras.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_Compras.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_Compras.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_COMPRA").Value) Then
                            dgv_Acessos_Compras.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_COMPRA").Value = 0
                        End If

                        ' Reads DS_CAMPO_ORDENAR_COMPRA and NR_DIAS_ALTERAR_DADOS_COMPRA; the rest
                        ' is the common statement.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_Compras.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_COMPRA").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Compras.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_COMPRA").Value & ", CD_CAMPO = " & dgv_Acessos_Compras.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_Compras.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont

                ' The caption "Gerenciador Empresa", space included, drives
                ' dgv_Acessos_Gerenciador, whose named columns end in EMPRESA.
                Case "Gerenciador Empresa"
                    Formata_Campos()

                    dgv_Acessos_Gerenciador.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Gerenciador)
                    Dim dsModificados_Gerenciador As DataTable
                    dsModificados_Gerenciador = Ds_Gerenciador.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Each row is defaulted and written before the next is read, so the grid shows
                    ' the 0 substitutions even if a later row fails.
                    For Cont = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        If Not IsNumeric(dgv_Acessos_Gerenciador.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_Gerenciador.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_Gerenciador.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value) Then
                            dgv_Acessos_Gerenciador.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value = 0
                        End If

                        ' Same statement shape, using the EMPRESA-suffixed sort and day-count
                        ' columns.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_Gerenciador.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_EMPRESA").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Gerenciador.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value & ", CD_CAMPO = " & dgv_Acessos_Gerenciador.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_Gerenciador.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont
                ' The Contabilidade tab drives dgv_Acessos_Contabilidade, whose named columns end
                ' in CONTABILIDADE.
                Case "Contabilidade"

                    Formata_Campos()

                    dgv_Acessos_Contabilidade.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Contabilidade)
                    Dim dsModificados_Contabilidade As DataTable
                    dsModificados_Contabilidade = Ds_Contabilidade.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Loops the accounting grid with the same defaults and per-row update.
                    For Cont = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        If Not IsNumeric(dgv_Acessos_Contabilidade.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_Contabilidade.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_Contabilidade.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value) Then
                            dgv_Acessos_Contabilidade.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value = 0
                        End If

                        ' Same statement shape, using the CONTABILIDADE-suffixed columns.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_Contabilidade.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_CONTABILIDADE").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Contabilidade.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value & ", CD_CAMPO = " & dgv_Acessos_Contabilidade.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_Contabilidade.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont

                ' The caption must be "NF-e", hyphen included. It drives dgv_Acessos_NFE, whose
                ' named columns end in NFE.
                Case "NF-e"
                    Formata_Campos()

                    dgv_Acessos_NFE.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_NFE)
                    Dim dsModificados_NFE As DataTable
                    dsModificados_NFE = Ds_NFE.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Loops the NF-e grid with the same cell layout.
                    For Cont = 0 To dgv_Acessos_NFE.RowCount - 1

                        If Not IsNumeric(dgv_Acessos_NFE.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_NFE.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_NFE.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_NFE").Value) Then
                            dgv_Acessos_NFE.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_NFE").Value = 0
                        End If

                        ' Same statement shape, using the NFE-suffixed columns.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_NFE.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_NFE").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_NFE.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_NFE").Value & ", CD_CAMPO = " & dgv_Acessos_NFE.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_NFE.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont

                ' The caption must be "CT-e", hyphen included. It drives dgv_Acessos_CTE, whose
                ' named columns end in CTE.
                Case "CT-e"
                    Formata_Campos()

                    dgv_Acessos_CTE.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_CTE)
                    Dim dsModificados_CTE As DataTable
                    dsModificados_CTE = Ds_CTE.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Loops the CT-e grid with the same cell layout.
                    For Cont = 0 To dgv_Acessos_CTE.RowCount - 1

                        If Not IsNumeric(dgv_Acessos_CTE.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_CTE.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_CTE.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_CTE").Value) Then
                            dgv_Acessos_CTE.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_CTE").Value = 0
                        End If

                        ' Same statement shape, using the CTE-suffixed columns.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_CTE.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_CTE").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_CTE.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_CTE").Value & ", CD_CAMPO = " & dgv_Acessos_CTE.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_CTE.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont

                ' The caption includes the accented letters ç and ã and must match them exactly,
                ' or this module is never saved. It drives dgv_Acessos_Administracao with
                ' ADMINISTRACAO-suffixed columns.
                Case "Administração"

                    Formata_Campos()

                    dgv_Acessos_Administracao.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Administracao)
                    Dim dsModificados_Administracao As DataTable
                    dsModificados_Administracao = Ds_Administracao.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Loops the administration grid with the same defaults.
                    For Cont = 0 To dgv_Acessos_Administracao.RowCount - 1

                        If Not IsNumeric(dgv_Acessos_Administracao.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_Administracao.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_Administracao.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value) Then
                            dgv_Acessos_Administracao.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value = 0
                        End If

                        ' Same statement shape, using the ADMINISTRACAO-suffixed columns.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_Administracao.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_ADMINISTRACAO").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Administracao.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value & ", CD_CAMPO = " & dgv_Acessos_Administracao.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_Administracao.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont

                ' The Arquivos caption saves dgv_Acessos_Exportacao, whose named columns end in
                ' ARQUIVOS. Here the grid name differs from both the caption and the column
                ' suffix.
                Case "Arquivos"
                    Formata_Campos()

                    dgv_Acessos_Exportacao.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Exportacao)
                    Dim dsModificados_Exportacao As DataTable
                    dsModificados_Exportacao = Ds_Exportacao.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Loops the export grid with the same cell layout.
                    For Cont = 0 To dgv_Acessos_Exportacao.RowCount - 1

                        If Not IsNumeric(dgv_Acessos_Exportacao.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_Exportacao.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_Exportacao.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value) Then
                            dgv_Acessos_Exportacao.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value = 0
                        End If

                        ' Same statement shape, using the ARQUIVOS-suffixed columns.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_Exportacao.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_ARQUIVOS").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Exportacao.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value & ", CD_CAMPO = " & dgv_Acessos_Exportacao.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_Exportacao.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont
                ' Lower-case caption. It drives dgv_Acessos_Agricola, whose named columns end in
                ' CEREAIS, so caption, grid name and suffix all differ.
                Case "cereais"

                    Formata_Campos()

                    dgv_Acessos_Agricola.EndEdit()
                    Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Agricola)
                    Dim dsModificados_Agricola As DataTable
                    dsModificados_Agricola = Ds_Agricola.Tables(0).GetChanges()

                    Dim Cont As Integer = 0

                    ' Loops the grain grid with the same defaults.
                    For Cont = 0 To dgv_Acessos_Agricola.RowCount - 1

                        If Not IsNumeric(dgv_Acessos_Agricola.Rows(Cont).Cells(9).Value) Then
                            dgv_Acessos_Agricola.Rows.Item(Cont).Cells(9).Value = 0
                        End If

                        If Not IsNumeric(dgv_Acessos_Agricola.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value) Then
                            dgv_Acessos_Agricola.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value = 0
                        End If

                        ' Same statement shape, using the CEREAIS-suffixed columns.
                        Executar_Consulta("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET DS_CAMPO_ORDENAR = '" & Replace(dgv_Acessos_Agricola.Rows.Item(Cont).Cells.Item("DS_CAMPO_ORDENAR_CEREAIS").Value & "", "'", "''") & "', NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Agricola.Rows.Item(Cont).Cells.Item("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value & ", CD_CAMPO = " & dgv_Acessos_Agricola.Rows(Cont).Cells(9).Value & ", X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Cont).Cells(2).Value) & ", X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Cont).Cells(3).Value) & ", X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Cont).Cells(4).Value) & ", X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Cont).Cells(5).Value) & ", X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Cont).Cells(6).Value) & ", X_METODO = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Cont).Cells(7).Value) & ", X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Cont).Cells(8).Value) & ", X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Cont).Cells(10).Value) & " WHERE CD_FORMULARIO = " & dgv_Acessos_Agricola.Rows(Cont).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)", CLng(txt_Empresa_Permissao.Text), CLng(txt_Filial_Permissao.Text))
                    Next Cont
            End Select

            ' Reached after any branch finishes, or when none matched. Ends the loading indicator
            ' started on entry.
            Loading_Fim(False)

            ' Shown even when the tab matched no Case and nothing was written.
            MsgBox("DADOS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Closes the form only on the success path. After an exception the form stays open
            ' with the user's edits still in the grids.
            Me.Close()

        Catch ex As Exception
            ' Trata_Erros receives only the exception message plus the handler's name, found by
            ' reflection, and the form name; the stack trace is not passed. The third argument is
            ' Nothing.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
