' Handles the purchase-data fields of the NF-e import form: document-type lookup, entity lookup,
' salesperson validation, grid sorting and the linked enabled states of two combo boxes. A change
' to the document-type code queries the document-type view and sets tipoDocumentoEntrada when
' CD_OPERACAO is 1. VerificaExisteCompras then combines that flag with the grid rows whose
' destination is "Compras" to decide whether cmbStatusNotaCompra is usable. The selection in that
' combo in turn sets cmb_GerarFinanceiro. The entity lookup fills the label and stores the
' entity's unformatted CPF/CNPJ in cnpjFiltro. Handlers route exceptions to Procedures.Trata_Erros
' with the handler's name.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Compras
Imports Mivorio.Empresarial.Entities.BancoInter.Model
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.IntegracaoBigData

Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    'CONTROLA OS DADOS DA COMPRA

    Private Sub txt_TipoDoc_TextChanged(sender As Object, e As EventArgs) Handles txt_TipoDoc.TextChanged
        Try
            ' When the text equals Variaveis.txt_DescCampo, the handler returns at once, so the
            ' status combo and the entry flag keep their previous values.
            If txt_TipoDoc.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Both are reset before the lookup, so a missing or non-numeric code leaves the status
            ' combo disabled and the flag false.
            cmbStatusNotaCompra.Enabled = False
            tipoDocumentoEntrada = False

            ' Only numeric text reaches the query, where CLng converts it before it is
            ' concatenated into the SQL; CLng rounds fractional input to a whole number.
            If IsNumeric(txt_TipoDoc.Text) Then
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                ' Lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                Dim rsTipoDoc As New ADODB.Recordset
                Dim sql As String
                With rsTipoDoc
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, so the
                    ' zero check below works.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sql = "SELECT DS_TIPODOCUMENTO, CD_OPERACAO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = " & CLng(txt_TipoDoc.Text)
                    Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsTipoDoc, sql)
                    sql = String.Empty

                    ' With no match, the handler exits before VerificaExisteCompras runs, so the
                    ' combo stays disabled from the reset above.
                    If .RecordCount = 0 Then
                        lbl_TipoDoc.Text = ""
                        Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Tipo de Documento com este Código", ErrorIconAlignment.MiddleLeft)
                        .Close()
                        rsTipoDoc = Nothing
                        Exit Sub
                    End If

                    Try
                        lbl_TipoDoc.Text = CStr(.Fields("DS_TIPODOCUMENTO").Value)
                        Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                        ' Only CD_OPERACAO = 1 enables the combo and sets the flag; for example, a
                        ' type with operation 2 leaves both false.
                        cmbStatusNotaCompra.Enabled = .Fields("CD_OPERACAO").Value = 1
                        tipoDocumentoEntrada = .Fields("CD_OPERACAO").Value = 1
                    Finally
                        ' Closes the recordset even if reading a field throws; the state check
                        ' skips closing one that is already closed.
                        If .State <> ADODB.ObjectStateEnum.adStateClosed Then .Close()
                    End Try
                    rsTipoDoc = Nothing
                End With
            Else
                lbl_TipoDoc.Text = ""
                Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' With an empty grid, the combo keeps the state taken from CD_OPERACAO; with rows,
            ' VerificaExisteCompras decides it.
            If dgv_Pesquisa.Rows.Count > 0 Then
                VerificaExisteCompras()
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the grid rows whose DS_DESTINO is "Compras" and enables the status combo only if that
    ''' count is above zero and the document type is an entry. For example, one such row out of
    ''' three with an entry type enables it. Otherwise the combo is disabled and set to index 0,
    ''' which moves cmb_GerarFinanceiro back to enabled with index 1 when the index actually
    ''' changes.
    ''' </summary>
    Private Sub VerificaExisteCompras()
        Dim qtdCompras As Integer = 0

        For i As Integer = 0 To dgv_Pesquisa.Rows.Count - 1
            If dgv_Pesquisa.Rows(i).Cells("DS_DESTINO").Value = "Compras" Then
                qtdCompras += 1
            End If
        Next

        If qtdCompras > 0 AndAlso tipoDocumentoEntrada Then
            cmbStatusNotaCompra.Enabled = True
            Exit Sub
        End If

        cmbStatusNotaCompra.Enabled = False
        cmbStatusNotaCompra.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' A combo cell keeps its new value uncommitted until it leaves edit mode; committing it on the
    ''' dirty event lets VerificaExisteCompras see the new destination at once.
    ''' </summary>
    Private Sub dgv_Pesquisa_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.CurrentCellDirtyStateChanged
        If dgv_Pesquisa.Rows.Count > 0 AndAlso TypeOf dgv_Pesquisa.CurrentCell Is DataGridViewComboBoxCell Then
            dgv_Pesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)
            VerificaExisteCompras()
        End If
    End Sub

    ''' <summary>
    ''' Sorts Nota by reading, through reflection, the property named by the clicked column's
    ''' DataPropertyName, then rebinds with Carrega_Grid. Columns without a property name are
    ''' ignored.
    ''' </summary>
    Private Sub dgv_Pesquisa_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgv_Pesquisa.ColumnHeaderMouseClick
        Dim propriedade As String = dgv_Pesquisa.Columns(e.ColumnIndex).DataPropertyName

        If Not String.IsNullOrEmpty(propriedade) Then
            ' The static flag is shared by all columns and flips on every sort. For example,
            ' clicking column A sorts it ascending, and a following click on column B sorts B
            ' descending.
            Static ordemCrescente As Boolean = True

            If ordemCrescente Then
                Nota = Nota.OrderBy(Function(x) x.GetType().GetProperty(propriedade).GetValue(x, Nothing)).ToList()
            Else
                Nota = Nota.OrderByDescending(Function(x) x.GetType().GetProperty(propriedade).GetValue(x, Nothing)).ToList()
            End If

            ordemCrescente = Not ordemCrescente
            Carrega_Grid()
        End If
    End Sub

    ''' <summary>
    ''' Index 1 disables financial generation and forces it to index 0; any other index enables it
    ''' and selects index 1.
    ''' </summary>
    Private Sub cmbStatusNotaCompra_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbStatusNotaCompra.SelectedIndexChanged
        If cmbStatusNotaCompra.SelectedIndex = 1 Then
            cmb_GerarFinanceiro.Enabled = False
            cmb_GerarFinanceiro.SelectedIndex = 0
            Exit Sub
        End If

        cmb_GerarFinanceiro.Enabled = True
        cmb_GerarFinanceiro.SelectedIndex = 1
    End Sub

    Private Sub btnVendedor_Click(sender As Object, e As EventArgs) Handles btnVendedor.Click
        Try
            Variaveis.frm_Nome = Me.Name
            My.Forms.frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Procedures.Centra_Pesquisa(My.Forms.frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtVendedor_Validating(sender As Object, e As CancelEventArgs) Handles txtVendedor.Validating
        Try
            ' Clears any earlier error first, so an empty box is accepted with a blank label.
            Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtVendedor, String.Empty, ErrorIconAlignment.MiddleLeft)

            If String.IsNullOrWhiteSpace(txtVendedor.Text) Then
                lblVendedor.Text = String.Empty
                Exit Sub
            End If

            ' Matches the numeric text against an entity's Codigo that is also flagged as a
            ' salesperson.
            Dim vendedor As Tabelas.Entidade = _contexto.BuscarTodosRegistros(Of Tabelas.Entidade)(Function(x) x.Codigo = CDbl(txtVendedor.Text) AndAlso x.Vendedor = True).FirstOrDefault()

            ' e.Cancel is never set, so focus can leave the box after the error is shown, and
            ' lblVendedor keeps the name it showed before.
            If vendedor Is Nothing Then
                Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtVendedor, "Vendedor não encontrado", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            lblVendedor.Text = vendedor.Nome
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtVendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVendedor.KeyPress
        ' Replaces the typed character with the character whose code Funcoes.Numeros returns for
        ' it.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The key held in Variaveis.Cd_Campo_Pesq opens the same entity search as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' PesquisaEntidade also runs on TextChanged, so a query runs on each keystroke and again when
    ''' focus leaves.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        PesquisaEntidade()
    End Sub

    Private Sub PesquisaEntidade()
        Try
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Cleared first so that a failed or non-numeric lookup leaves no CPF/CNPJ or name from
            ' the previous entity.
            cnpjFiltro = ""
            lbl_Entidade.Text = ""

            If IsNumeric(txt_Entidade.Text) Then
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim rsEntidade As New ADODB.Recordset
                rsEntidade.ActiveConnection = ConexaoBd.CnBanco
                rsEntidade.CursorLocation = CursorLocationEnum.adUseClient

                Dim sql As String = "SELECT CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Entidade.Text)
                Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsEntidade, sql)
                sql = String.Empty

                If rsEntidade.RecordCount = 0 Then
                    Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    rsEntidade.Close()
                    rsEntidade = Nothing
                    Exit Sub
                End If

                Try
                    lbl_Entidade.Text = CStr(rsEntidade.Fields("DS_ENTIDADE").Value)
                    Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                    ' A null or DBNull document leaves cnpjFiltro empty; otherwise it is stored
                    ' with its formatting removed.
                    If rsEntidade.Fields("NR_CPFCNPJ").Value IsNot Nothing AndAlso Not IsDBNull(rsEntidade.Fields("NR_CPFCNPJ").Value) Then
                        cnpjFiltro = UtilitarioTexto.RemoverFormatacaoCnpjCpf(CStr(rsEntidade.Fields("NR_CPFCNPJ").Value))
                        Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    If rsEntidade.State <> ADODB.ObjectStateEnum.adStateClosed Then rsEntidade.Close()
                End Try
                rsEntidade = Nothing
            Else
                lbl_Entidade.Text = ""
                Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause; in this code it is reached only from the search key in
    ''' txt_Entidade_KeyDown. It sets frm_Chamou and then shows a new maximized search form modally.
    ''' </summary>
    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs)
        Try
            Variaveis.frm_Chamou = "frm_Importar_NFe_Entidade"
            Dim frmPesquisa As New frm_PesqEntidades With {.WindowState = FormWindowState.Maximized}
            frmPesquisa.ShowDialog()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_TextChanged(sender As Object, e As EventArgs) Handles txt_Entidade.TextChanged
        PesquisaEntidade()
    End Sub

    Private Sub txtNumeroDocumento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroDocumento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Each choice has an explicit integer value, so reordering the members does not change the
    ''' number stored or compared for any of them.
    ''' </summary>
    Private Enum OpcoesDataEntrada As Integer
        Data_Entrada_Do_XML = 0
        Data_Atual = 1
        Data_Entrada_Retroativa = 2
    End Enum
End Class
