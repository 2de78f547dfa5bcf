' Saves a user group's access settings when the save button is clicked, all within one database
' transaction. Group-level financial limits and search options go to TBL_USUARIOS_GRUPO. Each
' module grid with pending edits then has every row written back to TBL_USUARIOS_GRUPO_PERMISSOES.
' The group key on every statement is read from the text of frm_Usuarios_Grupo.lbl_Cod, so that
' form must already show the group being edited. Executa_Comando does each write as an ADO command
' on the shared ConexaoBd.CnBanco connection, with the statement's "?" placeholders bound
' positionally from its arguments.
Imports System.Data.Linq.SqlClient
Imports System.Data.Linq.Mapping
Imports dalroLor.Procedures
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

#Region " CÓDIGO PARA SALVAR OS DADOS DO REGISTRO NOS ACESSOS "

    ''' <summary>
    ''' Writes run in a fixed order: the group-level fields first, then the grids from Ajuda through
    ''' Agricola. A grid is written only when it has an uncommitted cell edit or its DataSet reports
    ''' changes. Modules the user did not touch are not written at all.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        ' Records whether BeginTrans succeeded, so the Catch block calls RollbackTrans only when a
        ' transaction is open on the connection.
        Dim Transacao_Aberta As Boolean = False
        ' Any exception in any step goes to Trata_Erros, and the confirmation and Close are
        ' skipped, so the form stays open. Statements that already ran are rolled back, so a
        ' failure in a later module leaves neither the financial fields nor earlier modules
        ' saved.
        Try
            ' Executa_Comando attaches every command to this same connection, so all updates below
            ' join this one transaction.
            ConexaoBd.CnBanco.BeginTrans()
            ' Set only after BeginTrans returns, so a failure inside BeginTrans reaches the Catch
            ' with the flag still False and no rollback is attempted.
            Transacao_Aberta = True
            ' The financial limits and search options are saved, whichever tab is showing, once the
            ' Financeiro tab has loaded them.
            If Ds_Financeiro.Tables.Count > 0 Then
                ' Runs before any text box is read, so whatever it does to those boxes is
                ' reflected in the values converted and sent below.
                Formata_Campos()
                ' SelectedIndex is an Integer and is bound as adInteger; with nothing selected it
                ' is -1, and that value is stored as is. The group code is passed as a String and
                ' bound as text.
                Executa_Comando("UPDATE DBO.TBL_USUARIOS_GRUPO SET X_PESQUISA_TITULOS_CP = ? WHERE CD_GRUPO = ?", cmb_Pesquisa_TitulosCP.SelectedIndex, frm_Usuarios_Grupo.lbl_Cod.Text)
                Executa_Comando("UPDATE DBO.TBL_USUARIOS_GRUPO SET X_PESQUISA_TITULOS_CR = ? WHERE CD_GRUPO = ?", cmb_Pesquisa_TitulosCR.SelectedIndex, frm_Usuarios_Grupo.lbl_Cod.Text)
                ' CDbl follows the current culture and raises on an empty or non-numeric box.
                ' That stops the save before any grid is processed, and the two search options
                ' already written are rolled back.
                Executa_Comando("UPDATE DBO.TBL_USUARIOS_GRUPO SET VL_MAXIMO_BAIXA_TITULOS_CP = ? WHERE CD_GRUPO = ?", CDbl(txt_VlMaximo_BaixaCP.Text), frm_Usuarios_Grupo.lbl_Cod.Text)
                ' Each limit is a separate single-column UPDATE with the same WHERE clause. For
                ' example, a box reading 1500 becomes the Double 1500 and is bound as adDouble.
                Executa_Comando("UPDATE DBO.TBL_USUARIOS_GRUPO SET VL_MAXIMO_BAIXA_TITULOS_CR = ? WHERE CD_GRUPO = ?", CDbl(txt_VlMaximo_BaixaCR.Text), frm_Usuarios_Grupo.lbl_Cod.Text)
                Executa_Comando("UPDATE DBO.TBL_USUARIOS_GRUPO SET PR_MAXIMO_DESCONTO_FINANCEIRO = ? WHERE CD_GRUPO = ?", CDbl(txt_PrMaximo_Desconto.Text), frm_Usuarios_Grupo.lbl_Cod.Text)
                Executa_Comando("UPDATE DBO.TBL_USUARIOS_GRUPO SET VL_MAXIMO_DESCONTO_FINANCEIRO = ? WHERE CD_GRUPO = ?", CDbl(txt_VlMaximo_Desconto.Text), frm_Usuarios_Grupo.lbl_Cod.Text)

            End If

            ' Or evaluates both sides. IsCurrentCellDirty catches an edit still open in the grid,
            ' such as a ticked checkbox not yet committed, which HasChanges on the DataSet would
            ' not yet see.
            If dgv_Acessos_Ajuda.IsCurrentCellDirty Or Ds_Ajuda.HasChanges Then
                ' Commits the open cell edit into the grid, so the values read in the loop include
                ' the user's last change.
                dgv_Acessos_Ajuda.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Ajuda)
                Dim Alteracao As DataTable = Ds_Ajuda.Tables(0).GetChanges
                ' Covers every grid row, not only the changed ones, so each permission row of this
                ' module is rewritten. An empty grid executes no statement.
                For vInt = 0 To (dgv_Acessos_Ajuda.RowCount - 1)
                    ' Column 9 feeds CD_CAMPO. A blank, null or non-numeric value is replaced by
                    ' the Integer 0 in the grid itself, so the 0 stays visible even if the
                    ' transaction is later rolled back.
                    If Not IsNumeric(dgv_Acessos_Ajuda.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_Ajuda.Rows(vInt).Cells(9).Value = 0
                    End If
                    ' The day-count column is looked up by name; that name is different in each
                    ' module's grid.
                    If Not IsNumeric(dgv_Acessos_Ajuda.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_AJUDA").Value) Then
                        dgv_Acessos_Ajuda.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_AJUDA").Value = 0
                    End If
                    ' Parameters bind in order: day count, column 9, columns 2 through 8 and 10 as
                    ' Int32 flags, then column 0 as CD_FORMULARIO and the group code.
                    ' Convert.ToInt32 turns True into 1, False into 0 and Nothing into 0, but
                    ' throws on DBNull, which rolls back the whole save. A row whose form and
                    ' group match nothing updates zero rows without any error.
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_Ajuda.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_AJUDA").Value, dgv_Acessos_Ajuda.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_Ajuda.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_Ajuda.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_Ajuda.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_Ajuda.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_Ajuda.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_Ajuda.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_Ajuda.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_Ajuda.Rows(vInt).Cells(10).Value), dgv_Acessos_Ajuda.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' Faturamento grid: the same steps as the Ajuda block, keyed by the
            ' NR_DIAS_ALTERAR_DADOS_FATURAMENTO column.
            If dgv_Acessos_Faturamento.IsCurrentCellDirty Or Ds_Faturamento.HasChanges Then
                dgv_Acessos_Faturamento.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Faturamento)
                Dim Alteracao As DataTable = Ds_Faturamento.Tables(0).GetChanges
                ' The loop variable is declared by each For, so every module block is independent
                ' of the others.
                For vInt = 0 To (dgv_Acessos_Faturamento.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_Faturamento.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_Faturamento.Rows(vInt).Cells(9).Value = 0
                    End If
                    If Not IsNumeric(dgv_Acessos_Faturamento.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value) Then
                        dgv_Acessos_Faturamento.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value = 0
                    End If
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_Faturamento.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value, dgv_Acessos_Faturamento.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_Faturamento.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_Faturamento.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_Faturamento.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_Faturamento.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_Faturamento.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_Faturamento.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_Faturamento.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_Faturamento.Rows(vInt).Cells(10).Value), dgv_Acessos_Faturamento.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' Ds_Financeiro is consulted twice. Above, its table count gates the group-level
            ' fields; here, its pending changes gate the rewrite of the Financeiro grid rows.
            If dgv_Acessos_Financeiro.IsCurrentCellDirty Or Ds_Financeiro.HasChanges Then
                dgv_Acessos_Financeiro.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Financeiro)
                Dim Alteracao As DataTable = Ds_Financeiro.Tables(0).GetChanges
                For vInt = 0 To (dgv_Acessos_Financeiro.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_Financeiro.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_Financeiro.Rows(vInt).Cells(9).Value = 0
                    End If
                    ' An unparsable day count becomes 0 before the row is sent, just as in the
                    ' other modules.
                    If Not IsNumeric(dgv_Acessos_Financeiro.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value) Then
                        dgv_Acessos_Financeiro.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value = 0
                    End If
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_Financeiro.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value, dgv_Acessos_Financeiro.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_Financeiro.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_Financeiro.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_Financeiro.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_Financeiro.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_Financeiro.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_Financeiro.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_Financeiro.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_Financeiro.Rows(vInt).Cells(10).Value), dgv_Acessos_Financeiro.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' Estoque grid: the same sequence, using the NR_DIAS_ALTERAR_DADOS_ESTOQUE column.
            If dgv_Acessos_Estoque.IsCurrentCellDirty Or Ds_Estoque.HasChanges Then
                dgv_Acessos_Estoque.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Estoque)
                Dim Alteracao As DataTable = Ds_Estoque.Tables(0).GetChanges
                For vInt = 0 To (dgv_Acessos_Estoque.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_Estoque.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_Estoque.Rows(vInt).Cells(9).Value = 0
                    End If
                    If Not IsNumeric(dgv_Acessos_Estoque.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value) Then
                        dgv_Acessos_Estoque.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value = 0
                    End If
                    ' The day count and column 9 are passed as whatever type the cell holds. A
                    ' cell just reset to 0 goes as adInteger, while a numeric text or Decimal
                    ' value goes through Executa_Comando's text branch.
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_Estoque.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value, dgv_Acessos_Estoque.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_Estoque.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_Estoque.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_Estoque.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_Estoque.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_Estoque.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_Estoque.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_Estoque.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_Estoque.Rows(vInt).Cells(10).Value), dgv_Acessos_Estoque.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' Compras grid: its day-count column is named NR_DIAS_ALTERAR_DADOS_COMPRA, in the
            ' singular.
            If dgv_Acessos_Compras.IsCurrentCellDirty Or Ds_Compras.HasChanges Then
                dgv_Acessos_Compras.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Compras)
                Dim Alteracao As DataTable = Ds_Compras.Tables(0).GetChanges
                For vInt = 0 To (dgv_Acessos_Compras.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_Compras.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_Compras.Rows(vInt).Cells(9).Value = 0
                    End If
                    If Not IsNumeric(dgv_Acessos_Compras.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_COMPRA").Value) Then
                        dgv_Acessos_Compras.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_COMPRA").Value = 0
                    End If
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_Compras.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_COMPRA").Value, dgv_Acessos_Compras.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_Compras.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_Compras.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_Compras.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_Compras.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_Compras.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_Compras.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_Compras.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_Compras.Rows(vInt).Cells(10).Value), dgv_Acessos_Compras.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' Gerenciador grid: its day-count column is named NR_DIAS_ALTERAR_DADOS_EMPRESA.
            If dgv_Acessos_Gerenciador.IsCurrentCellDirty Or Ds_Gerenciador.HasChanges Then
                dgv_Acessos_Gerenciador.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Gerenciador)
                Dim Alteracao As DataTable = Ds_Gerenciador.Tables(0).GetChanges
                For vInt = 0 To (dgv_Acessos_Gerenciador.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_Gerenciador.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_Gerenciador.Rows(vInt).Cells(9).Value = 0
                    End If
                    If Not IsNumeric(dgv_Acessos_Gerenciador.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value) Then
                        dgv_Acessos_Gerenciador.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value = 0
                    End If
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_Gerenciador.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value, dgv_Acessos_Gerenciador.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(vInt).Cells(10).Value), dgv_Acessos_Gerenciador.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' Contabilidade grid: the same steps, keyed by NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.
            If dgv_Acessos_Contabilidade.IsCurrentCellDirty Or Ds_Contabilidade.HasChanges Then
                dgv_Acessos_Contabilidade.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Contabilidade)
                Dim Alteracao As DataTable = Ds_Contabilidade.Tables(0).GetChanges
                For vInt = 0 To (dgv_Acessos_Contabilidade.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_Contabilidade.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_Contabilidade.Rows(vInt).Cells(9).Value = 0
                    End If
                    If Not IsNumeric(dgv_Acessos_Contabilidade.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value) Then
                        dgv_Acessos_Contabilidade.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value = 0
                    End If
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_Contabilidade.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value, dgv_Acessos_Contabilidade.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(vInt).Cells(10).Value), dgv_Acessos_Contabilidade.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' NFE grid: the same steps, keyed by NR_DIAS_ALTERAR_DADOS_NFE.
            If dgv_Acessos_NFE.IsCurrentCellDirty Or Ds_NFE.HasChanges Then
                dgv_Acessos_NFE.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_NFE)
                Dim Alteracao As DataTable = Ds_NFE.Tables(0).GetChanges
                For vInt = 0 To (dgv_Acessos_NFE.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_NFE.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_NFE.Rows(vInt).Cells(9).Value = 0
                    End If
                    If Not IsNumeric(dgv_Acessos_NFE.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_NFE").Value) Then
                        dgv_Acessos_NFE.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_NFE").Value = 0
                    End If
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_NFE.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_NFE").Value, dgv_Acessos_NFE.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_NFE.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_NFE.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_NFE.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_NFE.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_NFE.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_NFE.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_NFE.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_NFE.Rows(vInt).Cells(10).Value), dgv_Acessos_NFE.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' CTE grid: the same steps, keyed by NR_DIAS_ALTERAR_DADOS_CTE.
            If dgv_Acessos_CTE.IsCurrentCellDirty Or Ds_CTE.HasChanges Then
                dgv_Acessos_CTE.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_CTE)
                Dim Alteracao As DataTable = Ds_CTE.Tables(0).GetChanges
                For vInt = 0 To (dgv_Acessos_CTE.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_CTE.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_CTE.Rows(vInt).Cells(9).Value = 0
                    End If
                    If Not IsNumeric(dgv_Acessos_CTE.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_CTE").Value) Then
                        dgv_Acessos_CTE.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_CTE").Value = 0
                    End If
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_CTE.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_CTE").Value, dgv_Acessos_CTE.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_CTE.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_CTE.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_CTE.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_CTE.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_CTE.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_CTE.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_CTE.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_CTE.Rows(vInt).Cells(10).Value), dgv_Acessos_CTE.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' Administracao grid: the same steps, keyed by NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.
            If dgv_Acessos_Administracao.IsCurrentCellDirty Or Ds_Administracao.HasChanges Then
                dgv_Acessos_Administracao.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Administracao)
                Dim Alteracao As DataTable = Ds_Administracao.Tables(0).GetChanges
                For vInt = 0 To (dgv_Acessos_Administracao.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_Administracao.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_Administracao.Rows(vInt).Cells(9).Value = 0
                    End If
                    If Not IsNumeric(dgv_Acessos_Administracao.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value) Then
                        dgv_Acessos_Administracao.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value = 0
                    End If
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_Administracao.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value, dgv_Acessos_Administracao.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_Administracao.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_Administracao.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_Administracao.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_Administracao.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_Administracao.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_Administracao.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_Administracao.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_Administracao.Rows(vInt).Cells(10).Value), dgv_Acessos_Administracao.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' Exportacao grid: its day-count column is named NR_DIAS_ALTERAR_DADOS_ARQUIVOS.
            If dgv_Acessos_Exportacao.IsCurrentCellDirty Or Ds_Exportacao.HasChanges Then
                dgv_Acessos_Exportacao.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Exportacao)
                Dim Alteracao As DataTable = Ds_Exportacao.Tables(0).GetChanges
                For vInt = 0 To (dgv_Acessos_Exportacao.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_Exportacao.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_Exportacao.Rows(vInt).Cells(9).Value = 0
                    End If
                    If Not IsNumeric(dgv_Acessos_Exportacao.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value) Then
                        dgv_Acessos_Exportacao.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value = 0
                    End If
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_Exportacao.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value, dgv_Acessos_Exportacao.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_Exportacao.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_Exportacao.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_Exportacao.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_Exportacao.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_Exportacao.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_Exportacao.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_Exportacao.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_Exportacao.Rows(vInt).Cells(10).Value), dgv_Acessos_Exportacao.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' Agricola grid, the last module written: its day-count column is named
            ' NR_DIAS_ALTERAR_DADOS_CEREAIS.
            If dgv_Acessos_Agricola.IsCurrentCellDirty Or Ds_Agricola.HasChanges Then
                dgv_Acessos_Agricola.EndEdit()
                Dim CommBuilder As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Agricola)
                Dim Alteracao As DataTable = Ds_Agricola.Tables(0).GetChanges
                For vInt = 0 To (dgv_Acessos_Agricola.RowCount - 1)
                    If Not IsNumeric(dgv_Acessos_Agricola.Rows(vInt).Cells(9).Value) Then
                        dgv_Acessos_Agricola.Rows(vInt).Cells(9).Value = 0
                    End If
                    If Not IsNumeric(dgv_Acessos_Agricola.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value) Then
                        dgv_Acessos_Agricola.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value = 0
                    End If
                    Executa_Comando("UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET NR_DIAS_ALTERAR_DADOS = ?, CD_CAMPO = ?, X_ACESSO = ?, X_VISUALIZAR = ?, X_INCLUIR = ?, X_ALTERAR = ?, X_EXCLUIR = ?, X_METODO = ?, X_OCULTA_PESQUISA = ?, X_HABILITA_CAMPOS = ? WHERE CD_FORMULARIO = ? AND CD_GRUPO = ?", dgv_Acessos_Agricola.Rows(vInt).Cells("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value, dgv_Acessos_Agricola.Rows(vInt).Cells(9).Value, Convert.ToInt32(dgv_Acessos_Agricola.Rows(vInt).Cells(2).Value), Convert.ToInt32(dgv_Acessos_Agricola.Rows(vInt).Cells(3).Value), Convert.ToInt32(dgv_Acessos_Agricola.Rows(vInt).Cells(4).Value), Convert.ToInt32(dgv_Acessos_Agricola.Rows(vInt).Cells(5).Value), Convert.ToInt32(dgv_Acessos_Agricola.Rows(vInt).Cells(6).Value), Convert.ToInt32(dgv_Acessos_Agricola.Rows(vInt).Cells(7).Value), Convert.ToInt32(dgv_Acessos_Agricola.Rows(vInt).Cells(8).Value), Convert.ToInt32(dgv_Acessos_Agricola.Rows(vInt).Cells(10).Value), dgv_Acessos_Agricola.Rows(vInt).Cells(0).Value, frm_Usuarios_Grupo.lbl_Cod.Text)
                Next
            End If

            ' Reached only when every preceding statement succeeded, so the group-level fields and
            ' all touched modules become permanent together.
            ConexaoBd.CnBanco.CommitTrans()
            ' Cleared before the message box and Close, so an exception raised by either of them
            ' is not followed by a rollback on a transaction already committed.
            Transacao_Aberta = False

            ' Shown only after the commit, so the success message is never displayed for a save
            ' that was rolled back.
            MsgBox("DADOS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' The form closes only on success; any failure above skips this line and leaves the
            ' user's edits on screen.
            Me.Close()
        Catch ex As Exception
            ' Undoes every statement executed since BeginTrans, including the group-level fields
            ' written before the failing grid.
            If Transacao_Aberta Then
                ConexaoBd.CnBanco.RollbackTrans()
            End If
            ' Trata_Erros receives the exception message plus this method's name, taken by
            ' reflection, and the form name, so the report identifies where the save failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs one parameterised statement. The "?" markers in Sql are filled in the order the values
    ''' are passed, so the argument order must match the placeholder order exactly.
    ''' </summary>
    Private Sub Executa_Comando(ByVal Sql As String, ByVal ParamArray Valores() As Object)
        ' A new Command is built on every call, so no parameters carry over from one statement to
        ' the next.
        Dim Comando As New ADODB.Command
        ' Binding to the shared connection is what places each statement inside whatever
        ' transaction the caller opened on it.
        Comando.ActiveConnection = ConexaoBd.CnBanco
        Comando.CommandType = ADODB.CommandTypeEnum.adCmdText
        Comando.CommandText = Sql
        ' Parameters are appended unnamed, so ADO binds them purely by position against the "?"
        ' markers.
        For Each Valor As Object In Valores
            ' Integer, Short and Byte are all widened to a 32-bit adInteger parameter.
            If TypeOf Valor Is Integer OrElse TypeOf Valor Is Short OrElse TypeOf Valor Is Byte Then
                Comando.Parameters.Append(Comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, Convert.ToInt32(Valor)))
            ElseIf TypeOf Valor Is Long Then
                ' Long values keep their full range as a 64-bit adBigInt parameter.
                Comando.Parameters.Append(Comando.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, Convert.ToInt64(Valor)))
            ElseIf TypeOf Valor Is Double OrElse TypeOf Valor Is Single Then
                ' Single is widened to Double and sent as adDouble; for example, the CDbl results
                ' of the limit boxes take this branch.
                Comando.Parameters.Append(Comando.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, Convert.ToDouble(Valor)))
            Else
                ' Every other type, including String, Decimal and Boolean, is sent as text
                ' formatted with the invariant culture. For example, the Decimal 12.5 becomes
                ' "12.5" and True becomes "True". Nothing and DBNull become zero-length text
                ' rather than a database NULL.
                Dim Texto As String = Convert.ToString(Valor, System.Globalization.CultureInfo.InvariantCulture)
                ' A variable-length ADO parameter needs a positive size, so the size is the text
                ' length with a minimum of 1. For example, "15" gets size 2 and zero-length text
                ' gets size 1.
                Comando.Parameters.Append(Comando.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Texto.Length), Texto))
            End If
        Next
        ' The number of affected rows is not checked, so an UPDATE that matches no row returns
        ' normally. An error raised by the provider propagates to the caller's Catch.
        Comando.Execute()
    End Sub

#End Region 'CÓDIGO PARA SALVAR OS DADOS DO REGISTRO NOS ACESSOS


End Class
