' This part of the NFC-e import form validates the lookup fields, colours the note grid and opens
' the similar-products window. Each lookup text box takes a typed code and checks it against the
' database. It shows the matching description in its paired label and sets or clears an error icon
' through Provider_Erro. The CME and tax-grade handlers skip the lookup when the text equals the
' shared txt_DescCampo field, and they clear that field after a lookup. The entry-date combo
' decides whether the date box can be edited, and the similar-products button passes the selected
' note key to another form and then reloads the item grid.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Contabilidade
Imports Mivorio.Empresarial.BD.Tabelas.Fiscal
Imports Mivorio.Empresarial.BD.Tabelas.Temporarias
Imports Mivorio.Empresarial.Entities.Importacoes
Imports Mivorio.Empresarial.Entities.Importacoes.NFCe
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Enums
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Manipuladores


Partial Public Class frm_Importar_NFCe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each value matches a SelectedIndex position in cmbDataEntrada, so the combo items must stay
    ''' in the order 0, 1, 2 for the comparisons in its SelectedIndexChanged handler to hold.
    ''' </summary>
    Private Enum OpcoesDataEntrada
        Data_Entrada_Do_XML = 0
        Data_Atual = 1
        Data_Entrada_Retroativa = 2
    End Enum

    ''' <summary>
    ''' Accepts only a CME whose transaction code is 2 and whose billing flag is True. The handler
    ''' never sets e.Cancel, so focus can leave the box even when no match is found; only the error
    ''' icon marks the problem.
    ''' </summary>
    Private Sub txt_CME_DUF_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME_DUF.Validating
        Try
            If txt_CME_DUF.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                lbl_CME_DUF.Text = ""
                Exit Sub
            Else
                ' When the text equals txt_DescCampo, the handler returns before any lookup and
                ' leaves the label, the icon and txt_DescCampo as they were.
                If txt_CME_DUF.Text = txt_DescCampo Then Exit Sub

                ' Text that is not numeric clears both the label and the error without querying,
                ' so a typed letter gives no warning.
                If IsNumeric(txt_CME_DUF.Text) Then
                    ' BuscarTodosRegistros is filtered in memory with FirstOrDefault, so if
                    ' several rows match, the first one returned supplies the description.
                    Dim tabelaCme = _contexto.BuscarTodosRegistros(Of Cme)().FirstOrDefault(Function(x) x.CodigoCme = txt_CME_DUF.Text AndAlso x.CodigoTransacao = 2 AndAlso x.BoolFaturamento = True)
                    If tabelaCme Is Nothing Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                        lbl_CME_DUF.Text = ""
                    Else
                        lbl_CME_DUF.Text = tabelaCme.DescricaoCme
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_CME_DUF.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Clearing txt_DescCampo makes the next validation of any field run its lookup again.
            txt_DescCampo = ""
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same pattern as the CME check, but any grade with a matching Codigo is accepted,
    ''' with no further filter.
    ''' </summary>
    Private Sub txt_Grade_Tributaria_Validating(sender As Object, e As CancelEventArgs) Handles txt_Grade_Tributaria.Validating
        Try
            If txt_Grade_Tributaria.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                lbl_Grade_Tributaria.Text = ""
                Exit Sub
            Else
                If txt_Grade_Tributaria.Text = txt_DescCampo Then Exit Sub

                If IsNumeric(txt_Grade_Tributaria.Text) Then
                    Dim gradeEncontrada = _contexto.BuscarTodosRegistros(Of GradeTributaria)().FirstOrDefault(Function(x) x.Codigo = txt_Grade_Tributaria.Text)
                    If gradeEncontrada Is Nothing Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        lbl_Grade_Tributaria.Text = ""
                    Else
                        lbl_Grade_Tributaria.Text = gradeEncontrada.DescricaoGrade
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Grade_Tributaria.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            txt_DescCampo = ""
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every painted cell. Only the xImportado value "SIM" changes anything: the whole row
    ''' turns light green and its X_IMPORTAR cell becomes read-only, so a note already imported
    ''' cannot be ticked again.
    ''' </summary>
    Private Sub dgvNfce_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvNfce.CellFormatting
        Try
            If dgvNfce.Columns(e.ColumnIndex).Name = "xImportado" AndAlso e.Value IsNot Nothing Then
                If e.Value.ToString() = "SIM" Then
                    dgvNfce.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightGreen
                    dgvNfce.Rows(e.RowIndex).Cells("X_IMPORTAR").ReadOnly = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other lookups, a numeric code with no matching message sets e.Cancel, which keeps
    ''' focus in the box until the code is corrected. Empty text is not numeric, so it simply clears
    ''' the label.
    ''' </summary>
    Private Sub txt_OBSSped_Validating(sender As Object, e As CancelEventArgs) Handles txt_OBSSped.Validating
        Try
            If txt_OBSSped.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_OBSSped.Text) Then
                Dim SQL As String
                Dim RsTabela As New ADODB.Recordset
                With RsTabela
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount, which the zero
                    ' test below depends on. A server-side forward-only cursor would report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT DS_MENSAGEM " &
                      "FROM DBO.TBL_MENSAGENS " &
                      "WHERE CD_MENSAGEM = " & txt_OBSSped.Text
                    Try
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, RsTabela, SQL)
                        SQL = String.Empty

                        If .RecordCount = 0 Then
                            lbl_OBSSped.Text = ""
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_OBSSped.Text = RsTabela.Fields("DS_MENSAGEM").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        ' The Finally closes the recordset whether the query succeeds or throws.
                        ' Any exception still reaches the outer Catch and Trata_Erros.
                        If .State <> ObjectStateEnum.adStateClosed Then .Close()
                    End Try
                    RsTabela = Nothing
                End With
            Else
                lbl_OBSSped.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The error icon is cleared first, so each run starts without a stale warning. When no entity
    ''' with the Vendedor flag matches, the icon is set but lblVendedor keeps whatever name it
    ''' showed before.
    ''' </summary>
    Private Sub txtVendedor_Validating(sender As Object, e As CancelEventArgs) Handles txtVendedor.Validating

        Try

            Provider_Erro(frm_Principal.ErrorProvider, txtVendedor, String.Empty, ErrorIconAlignment.MiddleLeft)

            If String.IsNullOrWhiteSpace(txtVendedor.Text) Then
                lblVendedor.Text = String.Empty
                Exit Sub
            End If

            ' The code must belong to an entity flagged as Vendedor. Other entities with the same
            ' code are treated as not found.
            Dim vendedorEncontrado = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)().FirstOrDefault(Function(x) x.Codigo = txtVendedor.Text AndAlso x.Vendedor = True)

            If vendedorEncontrado Is Nothing Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtVendedor, "Vendedor não encontrado", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            lblVendedor.Text = vendedorEncontrado.Nome

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' This handler has no Try block, so an exception from BuscaNomePesquisaSecundaria leaves it
    ''' unhandled here. Blank or whitespace-only text clears the label and error without a lookup.
    ''' </summary>
    Private Sub txtTabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txtTabelaContabil.Validating

        If txtTabelaContabil.Text.Trim = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            lblTabelaContabil.Text = ""
            Exit Sub
        Else
            ' Passes the accounting table name and its description and code columns. The helper
            ' fills lblTabelaContabil and flags txtTabelaContabil.
            Call BuscaNomePesquisaSecundaria(txtTabelaContabil.Text,
                                              "TBL_CONTABIL_TABELA_CONTABIL",
                                              lblTabelaContabil,
                                              txtTabelaContabil,
                                              "DS_TABELA_CONTABIL",
                                              "CD_TABELA_CONTABIL",
                                              "", True, False)
        End If
    End Sub

    ''' <summary>
    ''' Indexes 0 and 1 lock the date box and clear its error. Index 2 unlocks it and flags the
    ''' required error at once if it is empty. Any other index, such as -1, changes nothing.
    ''' </summary>
    Private Sub cmbDataEntrada_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDataEntrada.SelectedIndexChanged

        If (cmbDataEntrada.SelectedIndex = OpcoesDataEntrada.Data_Entrada_Do_XML) Or (cmbDataEntrada.SelectedIndex = OpcoesDataEntrada.Data_Atual) Then
            txt_Data_Entrada.Enabled = False
            Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Entrada, "", ErrorIconAlignment.MiddleLeft)
        ElseIf (cmbDataEntrada.SelectedIndex = OpcoesDataEntrada.Data_Entrada_Retroativa) Then
            txt_Data_Entrada.Enabled = True
            If txt_Data_Entrada.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Entrada, "A Data Entrada é Obrigatório.", ErrorIconAlignment.MiddleRight)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Empty text sets the required-date error even when the box is disabled, but it does not
    ''' cancel, so focus can still move on.
    ''' </summary>
    Private Sub txt_Data_Entrada_Validating(sender As Object, e As CancelEventArgs) Handles txt_Data_Entrada.Validating
        Try
            If txt_Data_Entrada.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Entrada, "A Data Entrada é Obrigatório.", ErrorIconAlignment.MiddleRight)
                Exit Sub
            End If

            If Trim(txt_Data_Entrada.Text) <> "" Then
                ' When Format_Data rejects the text, e.Cancel keeps focus in the date box. Only a
                ' successful format clears the error icon.
                If Format_Data(txt_Data_Entrada, txt_Data_Entrada.Text) = False Then
                    e.Cancel = True
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Entrada, "", ErrorIconAlignment.MiddleRight)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The target form's public fields must be set before Centra_Pesquisa shows it, because those
    ''' fields tell it to work on NFC-e rather than NF-e, with the service flag off.
    ''' </summary>
    Private Sub btnVincularProdutosSemelhantes_Click(sender As Object, e As EventArgs) Handles btnVincularProdutosSemelhantes.Click
        Try

            If dgvNfce.CurrentRow Is Nothing Then Exit Sub

            ' A null key cell makes ToString throw, and the Catch below reports that through
            ' Trata_Erros.
            Dim ChaveNFCeSelecionada As String = dgvNfce.CurrentRow.Cells("NR_CHAVE_NFCE").Value.ToString()
            frm_Importar_NFe_Produtos_Semelhantes.isNfce = True
            frm_Importar_NFe_Produtos_Semelhantes.ativaServico = False
            Dim listaChaves As New List(Of String)
            ' Only the current row's key is sent, even though the target form takes a list of
            ' keys.
            listaChaves.Add(ChaveNFCeSelecionada)
            frm_Importar_NFe_Produtos_Semelhantes.ChavesNFeSelecionadas = listaChaves

            ' frm_Nome is set to this form's name before the search form opens.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_Importar_NFe_Produtos_Semelhantes, "Importar Produtos Semelhantes", False, False)

            ' The item grid is reloaded after Centra_Pesquisa returns, so it shows any product
            ' links made in the other form.
            CarregarGridItens()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
End Class
