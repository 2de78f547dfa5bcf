' Saves a user group's permission settings for one company and branch when the save button is
' clicked. Everything runs inside one ADO transaction on ConexaoBd.CnBanco. First the group's
' finance limits are written to TBL_USUARIOS_GRUPO. Then, for each of twelve module grids with
' pending edits, every row of that grid is rewritten into TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.
' The group code is read from the label of frm_Usuarios_Grupo, and company and branch from the two
' permission text boxes, so all three must hold numbers when the button is pressed. Success
' commits and closes the form; any exception rolls back and leaves the form open with its edits.
Imports System.Data.SqlClient
Imports Componentes
Imports System.Data.OleDb
Imports ADODB

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits Form

#Region "Botões"


    ''' <summary>
    ''' Each section below runs only when its own data has edits, always in the same fixed order:
    ''' finance limits, then the grids from Ajuda to Agricola. Every statement goes through
    ''' ConexaoBd.CnBanco.Execute, so all of them share the transaction opened below. A sheet where
    ''' only one grid changed therefore sends statements for that grid alone.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        ' Records whether a transaction is open, so the Catch block calls RollbackTrans only when
        ' there is something to roll back.
        Dim Transacao_Aberta As Boolean = False
        Try
            ' A failure in any step rolls back what the earlier steps wrote.
            ConexaoBd.CnBanco.BeginTrans()
            ' Set only after BeginTrans returns. If BeginTrans itself throws, the flag stays False
            ' and no rollback is attempted on a transaction that never started.
            Transacao_Aberta = True
            Dim SQlDataAdapter As OleDbCommandBuilder
            ' The finance fields are saved from any tab once the Financeiro tab has loaded them.
            If Ds_Financeiro.Tables.Count > 0 Then
                ' Called before any finance text box is read, so whatever it leaves in the boxes
                ' is what CDbl parses in the next lines.
                Formata_Campos()
                ' The combo's SelectedIndex is stored as is, so the order of the combo items
                ' defines what the stored number means. With nothing selected, -1 is written. If
                ' lbl_Cod on frm_Usuarios_Grupo is not numeric, CLng throws here, before anything
                ' else is written.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_GRUPO SET X_PESQUISA_TITULOS_CP = " & cmb_Pesquisa_TitulosCP.SelectedIndex & " WHERE CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text))
                ' Each finance column is its own UPDATE. A failure in a later one still undoes
                ' this one, because all of them run inside the same transaction.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_GRUPO SET X_PESQUISA_TITULOS_CR = " & cmb_Pesquisa_TitulosCR.SelectedIndex & " WHERE CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text))
                ' CDbl parses the box with the current culture and CStr prints it back without
                ' thousands separators. Replace then turns a decimal comma into the dot SQL
                ' expects. Under a comma-decimal culture, "1.234,50" becomes 1234.5, then
                ' "1234,5", then "1234.5". An empty box makes CDbl throw, and the whole save rolls
                ' back.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_GRUPO SET VL_MAXIMO_BAIXA_TITULOS_CP = " & Replace(CStr(CDbl(txt_VlMaximo_BaixaCP.Text)), ",", ".") & " WHERE CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text))
                ' Same conversion as the CP limit above. If this box fails to parse, the CP value
                ' just written is rolled back too.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_GRUPO SET VL_MAXIMO_BAIXA_TITULOS_CR = " & Replace(CStr(CDbl(txt_VlMaximo_BaixaCR.Text)), ",", ".") & " WHERE CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text))
                ' The percentage goes through the same culture round trip. No range is enforced
                ' here, so 150 typed in the box is stored as 150.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_GRUPO SET PR_MAXIMO_DESCONTO_FINANCEIRO = " & Replace(CStr(CDbl(txt_PrMaximo_Desconto.Text)), ",", ".") & " WHERE CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text))
                ' Last of the finance columns. After it, the permission grids are saved whether or
                ' not the finance block ran.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_GRUPO SET VL_MAXIMO_DESCONTO_FINANCEIRO = " & Replace(CStr(CDbl(txt_VlMaximo_Desconto.Text)), ",", ".") & " WHERE CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text))
            End If

            ' Both checks are needed. IsCurrentCellDirty catches a cell still being edited, such
            ' as a checkbox just clicked, whose value has not yet reached Ds_Ajuda, so HasChanges
            ' alone would still be False. Or evaluates both sides.
            If dgv_Acessos_Ajuda.IsCurrentCellDirty Or Ds_Ajuda.HasChanges = True Then
                ' Commits the pending cell edit so the loop below reads the new value. Without it,
                ' the last checkbox clicked before pressing save would be sent with its old state.
                dgv_Acessos_Ajuda.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_Ajuda)
                Dim ajuda_dt As DataTable = Ds_Ajuda.Tables(0).GetChanges
                Dim ajuda_contador As Integer = 0
                ' Every row of the grid is sent, not only the changed ones. A grid of 3 rows
                ' produces exactly three UPDATE statements, and a grid with no rows produces none.
                For ajuda_contador = 0 To dgv_Acessos_Ajuda.RowCount - 1
                    ' Cells(9) becomes CD_CAMPO. Empty, Nothing or DBNull fail IsNumeric and are
                    ' replaced by 0 in the grid itself, so the SET clause always gets a number.
                    ' The 0 stays in the grid even if the save later fails.
                    If Not IsNumeric(dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(9).Value) Then
                        dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(9).Value = 0
                    End If

                    ' The day-count column is found by name. A blank cell becomes 0, while "5" is
                    ' concatenated as 5.
                    If Not IsNumeric(dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells("NR_DIAS_ALTERAR_DADOS_AJUDA").Value) Then
                        dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells("NR_DIAS_ALTERAR_DADOS_AJUDA").Value = 0
                    End If

                    ' Cells 2 to 8 and 10 are converted by Convert.ToInt32, so a ticked box gives
                    ' 1 and an unticked one 0. A DBNull there throws and rolls back the whole
                    ' save. The row is found by form code, group, company and branch. An UPDATE
                    ' matching no row changes nothing and raises no error, so this never creates
                    ' missing permission rows.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells("NR_DIAS_ALTERAR_DADOS_AJUDA").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_Ajuda.Rows(ajuda_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************
            If dgv_Acessos_Faturamento.IsCurrentCellDirty Or Ds_Faturamento.HasChanges = True Then
                ' Same treatment for the Faturamento grid and Ds_Faturamento. The edit in progress
                ' is committed first so the loop reads it.
                dgv_Acessos_Faturamento.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_Faturamento)
                Dim faturamento_dt As DataTable = Ds_Faturamento.Tables(0).GetChanges
                Dim faturamento_contador As Integer = 0
                ' Walks all rows of the Faturamento grid, changed or not, each producing one
                ' UPDATE.
                For faturamento_contador = 0 To dgv_Acessos_Faturamento.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(9).Value) Then
                        dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(9).Value = 0
                    End If

                    ' This grid keeps its day count in NR_DIAS_ALTERAR_DADOS_FATURAMENTO. The name
                    ' must match the grid column, or the lookup throws and the save rolls back.
                    If Not IsNumeric(dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value) Then
                        dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value = 0
                    End If

                    ' Cells(0) is concatenated unconverted as the form code. If it were empty, the
                    ' comparison would have no right-hand value, the server would reject the
                    ' statement, and everything already written would be undone, the finance
                    ' limits included.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_Faturamento.Rows(faturamento_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************
            '********************************************************************************************************
            If dgv_Acessos_Financeiro.IsCurrentCellDirty Or Ds_Financeiro.HasChanges = True Then
                ' Ds_Financeiro is also the dataset whose table count decided above whether the
                ' finance limits were written. Once it is loaded, that block runs even when this
                ' grid has no edits.
                dgv_Acessos_Financeiro.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_Financeiro)
                Dim financeiro_dt As DataTable = Ds_Financeiro.Tables(0).GetChanges
                Dim financeiro_contador As Integer = 0
                ' Each Financeiro row is rewritten regardless of whether it changed.
                For financeiro_contador = 0 To dgv_Acessos_Financeiro.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(9).Value) Then
                        dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(9).Value = 0
                    End If

                    ' Day count read from NR_DIAS_ALTERAR_DADOS_FINANCEIRO and forced to 0 when
                    ' blank or non-numeric.
                    If Not IsNumeric(dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value) Then
                        dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value = 0
                    End If

                    ' Example: a row with only Acesso and Visualizar ticked writes X_ACESSO = 1
                    ' and X_VISUALIZAR = 1, and 0 for X_INCLUIR, X_ALTERAR, X_EXCLUIR, X_METODO,
                    ' X_OCULTA_PESQUISA and X_HABILITA_CAMPOS.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_Financeiro.Rows(financeiro_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************
            '********************************************************************************************************
            If dgv_Acessos_Estoque.IsCurrentCellDirty Or Ds_Estoque.HasChanges = True Then
                ' Commits the current Estoque cell before its rows are read.
                dgv_Acessos_Estoque.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_Estoque)
                Dim estoque_dt As DataTable = Ds_Estoque.Tables(0).GetChanges
                Dim estoque_contador As Integer = 0
                ' The statement count equals the row count. A 40-row grid with a single changed
                ' checkbox still sends 40 UPDATEs.
                For estoque_contador = 0 To dgv_Acessos_Estoque.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_Estoque.Rows(estoque_contador).Cells(9).Value) Then
                        dgv_Acessos_Estoque.Rows(estoque_contador).Cells(9).Value = 0
                    End If

                    ' Day count taken from NR_DIAS_ALTERAR_DADOS_ESTOQUE, with non-numeric values
                    ' replaced by 0 in the grid.
                    If Not IsNumeric(dgv_Acessos_Estoque.Rows(estoque_contador).Cells("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value) Then
                        dgv_Acessos_Estoque.Rows(estoque_contador).Cells("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value = 0
                    End If

                    ' Only permission rows that already exist for this form, group, company and
                    ' branch are affected. A missing one is silently skipped.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Estoque.Rows(estoque_contador).Cells("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_Estoque.Rows(estoque_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(estoque_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(estoque_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(estoque_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(estoque_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(estoque_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(estoque_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(estoque_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(estoque_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_Estoque.Rows(estoque_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************

            '********************************************************************************************************
            If dgv_Acessos_Compras.IsCurrentCellDirty Or Ds_Compras.HasChanges = True Then
                ' Commits the current Compras cell before its rows are read.
                dgv_Acessos_Compras.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_Compras)
                Dim compras_dt As DataTable = Ds_Compras.Tables(0).GetChanges
                Dim compras_contador As Integer = 0
                ' One UPDATE per Compras row.
                For compras_contador = 0 To dgv_Acessos_Compras.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_Compras.Rows(compras_contador).Cells(9).Value) Then
                        dgv_Acessos_Compras.Rows(compras_contador).Cells(9).Value = 0
                    End If

                    ' The column is named NR_DIAS_ALTERAR_DADOS_COMPRA, in the singular, unlike
                    ' the grid and dataset names. A rename of the grid column has to follow this
                    ' exact string.
                    If Not IsNumeric(dgv_Acessos_Compras.Rows(compras_contador).Cells("NR_DIAS_ALTERAR_DADOS_COMPRA").Value) Then
                        dgv_Acessos_Compras.Rows(compras_contador).Cells("NR_DIAS_ALTERAR_DADOS_COMPRA").Value = 0
                    End If

                    ' Columns are taken by position: 9 is CD_CAMPO and 10 is X_HABILITA_CAMPOS,
                    ' after it. Reordering the grid's columns changes which value lands in which
                    ' database column without raising any error.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Compras.Rows(compras_contador).Cells("NR_DIAS_ALTERAR_DADOS_COMPRA").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_Compras.Rows(compras_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(compras_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(compras_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(compras_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(compras_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(compras_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(compras_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(compras_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(compras_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_Compras.Rows(compras_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************

            '********************************************************************************************************
            If dgv_Acessos_Gerenciador.IsCurrentCellDirty Or Ds_Gerenciador.HasChanges = True Then
                ' Commits the current Gerenciador cell before its rows are read.
                dgv_Acessos_Gerenciador.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_Gerenciador)
                Dim gerenciador_dt As DataTable = Ds_Gerenciador.Tables(0).GetChanges
                Dim gerenciador_contador As Integer = 0
                ' One UPDATE per Gerenciador row, whether or not the row changed.
                For gerenciador_contador = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(9).Value) Then
                        dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(9).Value = 0
                    End If

                    ' The Gerenciador grid's day count is the column named
                    ' NR_DIAS_ALTERAR_DADOS_EMPRESA.
                    If Not IsNumeric(dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value) Then
                        dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value = 0
                    End If

                    ' The group, company and branch text is passed through CLng again for every
                    ' row. A non-numeric company or branch box throws at the first row of the
                    ' first grid that has edits.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_Gerenciador.Rows(gerenciador_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************

            '********************************************************************************************************
            If dgv_Acessos_Contabilidade.IsCurrentCellDirty Or Ds_Contabilidade.HasChanges = True Then
                ' As with the other grids, a checkbox clicked but not yet left makes
                ' IsCurrentCellDirty True while Ds_Contabilidade still reports no change. That is
                ' why the Or enters the block.
                dgv_Acessos_Contabilidade.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_Contabilidade)
                Dim contabilidade_dt As DataTable = Ds_Contabilidade.Tables(0).GetChanges
                Dim contabilidade_contador As Integer = 0
                ' One UPDATE per Contabilidade row.
                For contabilidade_contador = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(9).Value) Then
                        dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(9).Value = 0
                    End If

                    ' Day count from NR_DIAS_ALTERAR_DADOS_CONTABILIDADE, defaulted to 0.
                    If Not IsNumeric(dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value) Then
                        dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value = 0
                    End If

                    ' Flag cells must hold a boolean or number. A DBNull in any of cells 2 to 8 or
                    ' 10 makes Convert.ToInt32 throw, undoing every grid saved before this one.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_Contabilidade.Rows(contabilidade_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************

            '********************************************************************************************************
            If dgv_Acessos_NFE.IsCurrentCellDirty Or Ds_NFE.HasChanges = True Then
                ' Commits the current NFE cell before its rows are read.
                dgv_Acessos_NFE.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_NFE)
                Dim NFE_dt As DataTable = Ds_NFE.Tables(0).GetChanges
                Dim NFE_contador As Integer = 0
                ' One UPDATE per NFE row.
                For NFE_contador = 0 To dgv_Acessos_NFE.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_NFE.Rows(NFE_contador).Cells(9).Value) Then
                        dgv_Acessos_NFE.Rows(NFE_contador).Cells(9).Value = 0
                    End If

                    ' Day count from NR_DIAS_ALTERAR_DADOS_NFE, defaulted to 0.
                    If Not IsNumeric(dgv_Acessos_NFE.Rows(NFE_contador).Cells("NR_DIAS_ALTERAR_DADOS_NFE").Value) Then
                        dgv_Acessos_NFE.Rows(NFE_contador).Cells("NR_DIAS_ALTERAR_DADOS_NFE").Value = 0
                    End If

                    ' Example: form code 12, group 3, company 1 and branch 2 end the statement
                    ' with WHERE CD_FORMULARIO = 12 AND CD_GRUPO = 3 AND (CD_EMPRESA = 1) AND
                    ' (CD_FILIAL = 2).
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_NFE.Rows(NFE_contador).Cells("NR_DIAS_ALTERAR_DADOS_NFE").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_NFE.Rows(NFE_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(NFE_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(NFE_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(NFE_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(NFE_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(NFE_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(NFE_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(NFE_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(NFE_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_NFE.Rows(NFE_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************

            '********************************************************************************************************
            If dgv_Acessos_CTE.IsCurrentCellDirty Or Ds_CTE.HasChanges = True Then
                ' Commits the current CTE cell before its rows are read.
                dgv_Acessos_CTE.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_CTE)
                Dim CTE_dt As DataTable = Ds_CTE.Tables(0).GetChanges
                Dim CTE_contador As Integer = 0
                ' One UPDATE per CTE row.
                For CTE_contador = 0 To dgv_Acessos_CTE.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_CTE.Rows(CTE_contador).Cells(9).Value) Then
                        dgv_Acessos_CTE.Rows(CTE_contador).Cells(9).Value = 0
                    End If

                    ' Day count from NR_DIAS_ALTERAR_DADOS_CTE, defaulted to 0.
                    If Not IsNumeric(dgv_Acessos_CTE.Rows(CTE_contador).Cells("NR_DIAS_ALTERAR_DADOS_CTE").Value) Then
                        dgv_Acessos_CTE.Rows(CTE_contador).Cells("NR_DIAS_ALTERAR_DADOS_CTE").Value = 0
                    End If

                    ' All grids write the same columns of the same table, told apart only by form
                    ' code. If one form code appears in two dirty grids, the grid saved later in
                    ' this method sets the final values.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_CTE.Rows(CTE_contador).Cells("NR_DIAS_ALTERAR_DADOS_CTE").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_CTE.Rows(CTE_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(CTE_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(CTE_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(CTE_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(CTE_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(CTE_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(CTE_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(CTE_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(CTE_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_CTE.Rows(CTE_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************

            '********************************************************************************************************
            If dgv_Acessos_Administracao.IsCurrentCellDirty Or Ds_Administracao.HasChanges = True Then
                ' Commits the current Administracao cell before its rows are read.
                dgv_Acessos_Administracao.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_Administracao)
                Dim administracao_dt As DataTable = Ds_Administracao.Tables(0).GetChanges
                Dim administracao_contador As Integer = 0
                ' One UPDATE per Administracao row.
                For administracao_contador = 0 To dgv_Acessos_Administracao.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_Administracao.Rows(administracao_contador).Cells(9).Value) Then
                        dgv_Acessos_Administracao.Rows(administracao_contador).Cells(9).Value = 0
                    End If

                    ' Day count from NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO, defaulted to 0.
                    If Not IsNumeric(dgv_Acessos_Administracao.Rows(administracao_contador).Cells("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value) Then
                        dgv_Acessos_Administracao.Rows(administracao_contador).Cells("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value = 0
                    End If

                    ' Same statement shape as the other grids, keyed by this grid's form code in
                    ' Cells(0) and the shared group, company and branch.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Administracao.Rows(administracao_contador).Cells("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_Administracao.Rows(administracao_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(administracao_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(administracao_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(administracao_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(administracao_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(administracao_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(administracao_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(administracao_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(administracao_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_Administracao.Rows(administracao_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************

            '********************************************************************************************************
            If dgv_Acessos_Exportacao.IsCurrentCellDirty Or Ds_Exportacao.HasChanges = True Then
                ' Commits the current Exportacao cell before its rows are read.
                dgv_Acessos_Exportacao.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_Exportacao)
                Dim Exportacao_dt As DataTable = Ds_Exportacao.Tables(0).GetChanges
                Dim Exportacao_contador As Integer = 0
                ' One UPDATE per Exportacao row.
                For Exportacao_contador = 0 To dgv_Acessos_Exportacao.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(9).Value) Then
                        dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(9).Value = 0
                    End If

                    ' This grid's day count lives in the column named
                    ' NR_DIAS_ALTERAR_DADOS_ARQUIVOS, not one derived from the grid name.
                    If Not IsNumeric(dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value) Then
                        dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value = 0
                    End If

                    ' Written with the same column-to-cell mapping as every other grid: cell 0 for
                    ' the key, 2 to 8 and 10 for flags, 9 for CD_CAMPO.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_Exportacao.Rows(Exportacao_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************

            '********************************************************************************************************
            If dgv_Acessos_Agricola.IsCurrentCellDirty Or Ds_Agricola.HasChanges = True Then
                ' Commits the current Agricola cell. This is the last grid processed before the
                ' commit.
                dgv_Acessos_Agricola.EndEdit()
                SQlDataAdapter = New OleDbCommandBuilder(Dt_Adapter_Agricola)
                Dim Agricola_dt As DataTable = Ds_Agricola.Tables(0).GetChanges
                Dim Agricola_contador As Integer = 0
                ' One UPDATE per Agricola row.
                For Agricola_contador = 0 To dgv_Acessos_Agricola.RowCount - 1
                    If Not IsNumeric(dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(9).Value) Then
                        dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(9).Value = 0
                    End If

                    ' The Agricola grid's day count is the column named
                    ' NR_DIAS_ALTERAR_DADOS_CEREAIS.
                    If Not IsNumeric(dgv_Acessos_Agricola.Rows(Agricola_contador).Cells("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value) Then
                        dgv_Acessos_Agricola.Rows(Agricola_contador).Cells("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value = 0
                    End If

                    ' Once this last grid is written without error, every pending statement is
                    ' made permanent together by the CommitTrans that follows.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                        "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Agricola.Rows(Agricola_contador).Cells("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value & ", " &
                        "CD_CAMPO = " & dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(9).Value & ", " &
                        "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(2).Value) & ", " &
                        "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(3).Value) & ", " &
                        "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(4).Value) & ", " &
                        "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(5).Value) & ", " &
                        "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(6).Value) & ", " &
                        "X_METODO = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(7).Value) & ", " &
                        "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(8).Value) & ", " &
                        "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(10).Value) & " " &
                        "WHERE " &
                        "CD_FORMULARIO = " & dgv_Acessos_Agricola.Rows(Agricola_contador).Cells(0).Value & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")")
                Next
            End If
            '********************************************************************************************************
            ConexaoBd.CnBanco.CommitTrans()
            ' Cleared right after the commit, so an exception from the message box or from closing
            ' the form does not try to roll back a transaction that is already committed.
            Transacao_Aberta = False
            ' Shown only after a successful commit, and the form then closes. On any failure the
            ' Catch path is taken instead and the form stays open with the user's edits.
            MsgBox("DADOS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            '**************
            Me.Close()
            '**************
        Catch ex As Exception
            ' Rolls back only while a transaction is open. When BeginTrans itself failed, or the
            ' commit already happened, nothing is rolled back.
            If Transacao_Aberta Then ConexaoBd.CnBanco.RollbackTrans()
            ' Passes the exception text, followed by "Natureza do Evento: " and the running
            ' method's name from reflection, here btn_Salvar_Click, along with the form's Name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                Nothing)
        End Try

    End Sub

#End Region

End Class
