' Event handlers of the other-notes screen: closing it, the detail buttons, the links to other
' registers and the entry fields of the note. Most detail buttons first need a numeric note code
' in lbl_Cod, and several also need a confirmed or invoiced status in _statusLancamento, or an
' NF-e status in _statusNfe, before they open another screen or run a routine. Screens are called
' through shared variables: frm_Nome, frm_Chamou and Codigo_Pesquisado are set before another
' screen opens, and Codigo_Pesquisado or codigos_Pesquisados are read after it. The code fields
' share one pattern: GotFocus and LostFocus call ComFocus and SemFocus, KeyPress filters the typed
' character, the Cd_Campo_Pesq key calls the field's search button, and Validating looks up the
' description, through Valida_Codigo where one parameterised query is enough.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

#Region "FORMULÁRIO"

    ''' <summary>
    ''' Closing releases the note's lock and the three recordsets, then calls Libera_Form. The form
    ''' is already closed at this point, so an error here is only reported.
    ''' </summary>
    Private Sub frm_Outras_Notas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' O desbloqueio recebe TbNotaEmitida, por isso vem antes de fechá-lo.
            Set_Registro_Bloqueado(True, 0, TbNotaEmitida, Me)
            ' Each recordset is closed only when open, because closing an ADO recordset that is
            ' already closed raises an error.
            If TbNotaEmitida.State = ObjectStateEnum.adStateOpen Then TbNotaEmitida.Close()
            If TbNotaEmitida_Total.State = ObjectStateEnum.adStateOpen Then TbNotaEmitida_Total.Close()
            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()

            ' Libera_Form runs last, once the lock is released and the recordsets are closed.
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "BOTÕES DO DETALHAMENTO"

    Private Sub btnEnviarEDoc_Click(sender As Object, e As EventArgs) Handles btnEnviarEDoc.Click
        ' Unlike most buttons here, this one calls EnviarEDoc with no note-code check and no Try.
        EnviarEDoc()
    End Sub

    Private Sub ReimpressaoDanfeXMLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReimpressaoDanfeXMLToolStripMenuItem.Click
        ' O DANFE refeito a partir do XML gravado da nota.
        Relatorio_Danfe(False, True)
    End Sub

    Private Sub FormularioGuiaTrafegoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormularioGuiaTrafegoToolStripMenuItem.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' frm_Chamou holds this form's name while the guide runs. ShowDialog blocks until the
            ' guide is closed.
            frm_Chamou = Me.Name
            Dim guia As New frmGuiaTrafego
            guia.ShowDialog()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_InformacoesDeImportacao_Click(sender As Object, e As EventArgs) Handles btn_InformacoesDeImportacao.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' Os dados da declaração de importação da nota entram antes da tela que os mostra.
            ObterInformacoesImportacao()
            Centra_Detalhamento(frm_Outras_Notas_Informacao_Importacao, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ReferenciarNF_Produtor_Rural_Click(sender As Object, e As EventArgs) Handles btn_ReferenciarNF_Produtor_Rural.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' The producer-note detail opens first. Only then is Codigo_Pesquisado set to this
            ' note's code and Localizar run.
            Centra_Detalhamento(frm_Outras_Notas_NF_Produtor_Rerenciado, 1)
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImportarNFe_Click(sender As Object, e As EventArgs) Handles btn_ImportarNFe.Click
        ' No loaded note is needed: the import search opens, then Localizar runs, with no Try
        ' around either call.
        Centra_Pesquisa(frm_Importar_NFe_Outras_Notas)
        Localizar()
    End Sub

    Private Sub btn_Reprocessar_Faturamento_Click(sender As Object, e As EventArgs) Handles btn_Reprocessar_Faturamento.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' The only condition is a loaded note; no status is checked before
            ' Documento_NotaFiscal.
            Documento_NotaFiscal(False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Atualizar_Ficha_Tecnica_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Ficha_Tecnica.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Only a confirmed note can update the technical sheet. Any other status warns and
            ' stops.
            If _statusLancamento <> EStatusLancamento.Confirmada Then
                MsgBox("ATENÇÃO... NOTA FISCAL NÃO FINALIZADA.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The document type's setting decides. When it allows the update,
            ' Atualiza_Ficha_Tecnica runs for this note and its entity.
            If IsAtualizarFichaTecnica() Then
                Atualiza_Ficha_Tecnica(5, lbl_Cod.Text, lbl_Entidade.Text, "")
            Else
                MsgBox("TIPO DE DOCUMENTO NÃO CONFIGURADO PARA ATUALIZAÇÃO DE FICHA TÉCNICA!" & vbNewLine & "VERIFIQUE AS CONFIGURAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Reprecifica (markup) o produto de cada item da nota finalizada.</summary>
    Private Sub btn_Markup_Click(sender As Object, e As EventArgs) Handles btn_Markup.Click
        Try
            ' Without a loaded, confirmed note the click does nothing and shows no message, unlike
            ' the technical-sheet button.
            If Not IsNumeric(lbl_Cod.Text) OrElse _statusLancamento <> EStatusLancamento.Confirmada Then Exit Sub

            ' The "?" is bound to the note code, and items come in item order, so markup is
            ' generated one item after another.
            Dim TbItens As ADODB.Recordset = Executar_Consulta("SELECT CD_ITEM, CD_MATERIAL, CD_CME FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = ? ORDER BY CD_ITEM", CLng(lbl_Cod.Text))
            While Not TbItens.EOF
                ' An item without a numeric material or nature code is skipped, and the remaining
                ' items still run.
                If IsNumeric(TbItens.Fields("CD_MATERIAL").Value) AndAlso IsNumeric(TbItens.Fields("CD_CME").Value) Then
                    Gera_Markup(CLng(lbl_Cod.Text), CLng(TbItens.Fields("CD_ITEM").Value), CLng(TbItens.Fields("CD_MATERIAL").Value), CLng(TbItens.Fields("CD_CME").Value), ed_Documento.Text, lbl_Entidade.Text)
                End If
                TbItens.MoveNext()
            End While
            TbItens.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>A nota de venda do produto industrializado, oferecida de novo para a nota já faturada.</summary>
    Private Sub btnGerarNotaProdutoIndustrializado_Click(sender As Object, e As EventArgs) Handles btnGerarNotaProdutoIndustrializado.Click
        Try
            ' Both the note code and the document type must be numeric.
            If Not IsNumeric(lbl_Cod.Text) OrElse Not IsNumeric(txt_TipoDoc.Text) Then Exit Sub
            ' AndAlso evaluates the document type lookup first, so the repository is queried even
            ' when the note is not invoiced. The generation is offered only when the type
            ' generates the industrialised-product sale and the note is Faturado.
            If _outrasNotasRepositorio.BuscarTipoDocumento(CInt(txt_TipoDoc.Text)).GeraNotaVendaProdutoIndustrializado AndAlso _statusLancamento = EStatusLancamento.Faturado Then
                ExibirGeracaoNotaVenda()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Lancamentos_Importados_Click(sender As Object, e As EventArgs) Handles btn_Lancamentos_Importados.Click
        ' Os documentos importados para a nota carregada.
        If IsNumeric(lbl_Cod.Text) Then
            Centra_Pesquisa(frm_PesqOutras_Notas_Documentos_Importados, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Confere o estoque de cada material da nota (somado por CFOP, lote e almoxarifado); cada falta
    ''' é avisada pela própria conferência.
    ''' </summary>
    Private Sub btn_Verificar_Estoque_Click(sender As Object, e As EventArgs) Handles btn_Verificar_Estoque.Click
        Try
            ' A numeric branch is needed too, because stock is checked per branch.
            If Not IsNumeric(lbl_Cod.Text) OrElse Not IsNumeric(ed_Filial.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque."
            Application.DoEvents()

            Dim Estoque_Ok As Boolean = True
            ' Rows with the same nature, material, lot and warehouse are summed. Two lines of
            ' material 10, lot A, warehouse 1 with 3 and 2 units become one check of 5.
            Dim TbItens As ADODB.Recordset = Executar_Consulta("SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, CD_CME, CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO FROM DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                                                               "WHERE CD_NOTA = ? GROUP BY CD_CME, CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO", CLng(lbl_Cod.Text))
            While Not TbItens.EOF
                If IsNumeric(TbItens.Fields("CD_MATERIAL").Value) Then
                    ' A nature that is not numeric is sent as 0, and the quantity sent is the
                    ' group's sum.
                    If Not Verifica_Estoque_Material(If(IsNumeric(TbItens.Fields("CD_CME").Value), CLng(TbItens.Fields("CD_CME").Value), 0), CLng(TbItens.Fields("CD_MATERIAL").Value),
                                                     CLng(ed_Filial.Text), CStr(TbItens.Fields("NR_QUANTIDADE").Value), CStr(TbItens.Fields("CD_LOTE").Value),
                                                     CStr(TbItens.Fields("CD_ALMOXARIFADO").Value), True) Then
                        ' A single failure clears Estoque_Ok, yet the loop goes on, so every group
                        ' gets its own check.
                        Estoque_Ok = False
                    End If
                End If
                TbItens.MoveNext()
            End While
            TbItens.Close()

            ' The all-clear message appears only when no group failed. "Pronto." is set either
            ' way, but an exception leaves the waiting text in the status bar.
            If Estoque_Ok Then MsgBox("Estoque sem Restrições!", MsgBoxStyle.Information, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Regra_OBS_Click(sender As Object, e As EventArgs) Handles btn_Regra_OBS.Click
        Try
            Gerar_Mensagem_Regra()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carta_Correcao_Eletronica_Click(sender As Object, e As EventArgs) Handles btn_Carta_Correcao_Eletronica.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' A carta de correção só vale para a NF-e autorizada.
            If _statusNfe <> EStatusNfe.Autorizada Then
                MsgBox("Status da Documento Atual não Permite Lançamento de Carta de Correção Eletrônica!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Centra_Detalhamento(frm_Outras_Notas_Carta_Correcao, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_NFe_ReEnviar_XML_Cancelamento_Click(sender As Object, e As EventArgs) Handles btn_NFe_ReEnviar_XML_Cancelamento.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' The protocol can be sent again only while the NF-e status is Cancelamento.
            If _statusNfe <> EStatusNfe.Cancelamento Then
                MsgBox("Status da NF-e Diferente de Cancelamento!" & vbCrLf & "Impossível Re-Enviar XML de Cancelanento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' DefaultButton2 makes No the default answer, so pressing Enter does not send.
            If MsgBox("Confirma Re-Enviar Email com o Protocolo de Cancelamento para o Destinatário? " & ed_Documento.Text & "?", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' frm_Chamou gets this form's name plus "_Cancelamento" before the email screen
                ' opens.
                frm_Chamou = Me.Name & "_Cancelamento"
                Centra_Pesquisa_Sem_Maximizar(frm_Email)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_NFeConsultaDisponiblidadeDosServicosOnLine_Click(sender As Object, e As EventArgs) Handles btn_NFeConsultaDisponiblidadeDosServicosOnLine.Click
        Try
            ' Both service buttons open frm_Nfe_Consulta. The only difference is the suffix put on
            ' frm_Nome: "_Disponibilidade" here and "_WebService" in the next button.
            frm_Nome = Me.Name & "_Disponibilidade"
            Centra_Pesquisa(frm_Nfe_Consulta, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_NFeConsultaRelacaoDosWebServicesOnLine_Click(sender As Object, e As EventArgs) Handles btn_NFeConsultaRelacaoDosWebServicesOnLine.Click
        Try
            frm_Nome = Me.Name & "_WebService"
            Centra_Pesquisa(frm_Nfe_Consulta, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Registro_Bloqueado_Edicao_Click(sender As Object, e As EventArgs) Handles btn_Registro_Bloqueado_Edicao.Click
        Try
            ' A user without the unlock permission is stopped before any authorisation screen
            ' opens.
            If Not X_Permitir_Usuario_Desbloquear_Registro Then
                MsgBox("Usuário sem Permissão para Desbloquear Registro!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The authorisation screen runs with frm_Chamou set to "frm_Registro_Bloqueado", and
            ' X_Autorizou_Credito is read after it. Without authorisation nothing else happens.
            frm_Chamou = "frm_Registro_Bloqueado"
            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            If Not X_Autorizou_Credito Then Exit Sub

            ' The edit key is sent as if it were pressed. Busca_Descricao_Tecla gives its name,
            ' and the braces make SendKeys treat it as a special key, so "F3" becomes "{F3}".
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "LINKS"

    ''' <summary>A solicitação de transferência de que a nota veio, pelo código no fim do texto.</summary>
    Private Sub lbl_Solicitacao_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbl_Solicitacao.LinkClicked
        ' The code is whatever follows the last ":", trimmed, so "Solicitação: 1234" gives "1234".
        ' With no ":", InStrRev returns 0 and the whole text is taken, and the click does nothing
        ' unless that text is a number.
        Dim Codigo As String = Trim(Mid(lbl_Solicitacao.Text, InStrRev(lbl_Solicitacao.Text, ":") + 1))
        If Not IsNumeric(Codigo) Then Exit Sub
        ' frm_Nome "CHAMOU_CADASTRO" and the code are set before the transfer request opens as a
        ' child of frm_Principal.
        frm_Nome = "CHAMOU_CADASTRO"
        Codigo_Pesquisado = CLng(Codigo)
        CentraMDIFilho(frm_Principal, frm_Compras_Solicitacao_Transferencias, 0)
    End Sub

    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' A non-numeric wallet leaves Codigo_Pesquisado with whatever it already held, and the
        ' register opens anyway. The vehicle and carrier links below follow the same pattern.
        If IsNumeric(txt_Carteira.Text) Then Codigo_Pesquisado = CLng(txt_Carteira.Text)
        CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub lkb_Veiculo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Veiculo.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Veiculo.Text) Then Codigo_Pesquisado = CLng(txt_Veiculo.Text)
        CentraMDIFilho(frm_Principal, frm_Transportador_Veiculos, 0)
    End Sub

    Private Sub lkb_Transportador_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Transportador.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Transportador.Text) Then Codigo_Pesquisado = CLng(txt_Transportador.Text)
        CentraMDIFilho(frm_Principal, frm_Transportador, 0)
    End Sub

#End Region

#Region "CAMPOS"

    Private Sub txt_NrOrdemCompra_GotFocus(sender As Object, e As EventArgs) Handles txt_NrOrdemCompra.GotFocus
        ' ComFocus receives the field's description on entry, and SemFocus is called on leaving.
        ' Each code field below repeats this pair.
        ComFocus(Me, txt_NrOrdemCompra, "Número da Ordem de Compra.", 1)
    End Sub

    Private Sub txt_NrOrdemCompra_LostFocus(sender As Object, e As EventArgs) Handles txt_NrOrdemCompra.LostFocus
        SemFocus(Me, txt_NrOrdemCompra, 1)
    End Sub

    Private Sub txt_NrOrdemCompra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrOrdemCompra.KeyPress
        ' Letras filters each key with False; the operation-type field below passes True instead.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrOrdemCompra_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrOrdemCompra.Validating
        ' A text equal to txt_DescCampo, or a blank one, skips the purchase-order check.
        If txt_NrOrdemCompra.Text = txt_DescCampo Then Exit Sub
        If Trim(txt_NrOrdemCompra.Text) = "" Then Exit Sub

        Verifica_Ordem_Compra()
    End Sub

    Private Sub txt_NrOrdemCarregamento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrOrdemCarregamento.GotFocus
        ComFocus(Me, txt_NrOrdemCarregamento, "Númeração da Ordem de Carregamento.", 1)
    End Sub

    Private Sub txt_NrOrdemCarregamento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrOrdemCarregamento.LostFocus
        SemFocus(Me, txt_NrOrdemCarregamento, 1)
    End Sub

    Private Sub txt_NrOrdemCarregamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrOrdemCarregamento.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrVolumes_GotFocus(sender As Object, e As EventArgs) Handles txt_NrVolumes.GotFocus
        ComFocus(Me, txt_NrVolumes, "Númeração dos Volumes.", 1)
    End Sub

    Private Sub txt_NrVolumes_LostFocus(sender As Object, e As EventArgs) Handles txt_NrVolumes.LostFocus
        SemFocus(Me, txt_NrVolumes, 1)
    End Sub

    Private Sub txt_NrVolumes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrVolumes.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txtTipoOperacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoOperacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Descrição do código pela consulta Sql (um "?" para o código); código não numérico limpa a
    ''' descrição, código sem registro prende o foco no campo.
    ''' </summary>
    Private Sub Valida_Codigo(ByVal Campo As TextBox, ByVal Rotulo As Label, ByVal Ds_Campo As String, ByVal Sql As String, ByVal e As CancelEventArgs)
        Try
            ' A field that still holds txt_DescCampo is not looked up.
            If Campo.Text = txt_DescCampo Then Exit Sub

            ' A non-numeric code clears the label and any error mark without holding the focus, so
            ' a blank field can be left.
            If Not IsNumeric(Campo.Text) Then
                Rotulo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando " & Ds_Campo & "."
            Application.DoEvents()

            ' The single "?" in Sql is bound to the code as Long, and Nothing coming back means no
            ' row.
            Dim Descricao As Object = Busca_Valor_Parametros(Sql, CLng(Campo.Text))
            If Descricao Is Nothing Then
                Rotulo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Campo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                ' The value found becomes the label text through CStr.
                Rotulo.Text = CStr(Descricao)
                Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBSSped_GotFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.GotFocus
        ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)
    End Sub

    Private Sub txt_OBSSped_LostFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.LostFocus
        SemFocus(Me, txt_OBSSped, 1)
    End Sub

    Private Sub txt_OBSSped_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        ' Numeros takes and returns a character code, which is converted back to a Char for
        ' e.KeyChar. The numeric fields below use the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_OBSSped_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBSSped.KeyDown
        ' The search key Cd_Campo_Pesq calls the button's handler directly, passing the
        ' KeyEventArgs as its EventArgs.
        If e.KeyCode = Cd_Campo_Pesq Then btn_OBSSped_Click(sender, e)
    End Sub

    Private Sub txt_OBSSped_Validating(sender As Object, e As CancelEventArgs) Handles txt_OBSSped.Validating
        Valida_Codigo(txt_OBSSped, lbl_OBSSped, "Observação SPED", "SELECT DS_MENSAGEM FROM DBO.TBL_MENSAGENS WHERE CD_MENSAGEM = ?", e)
    End Sub

    Private Sub btn_OBSSped_Click(sender As Object, e As EventArgs) Handles btn_OBSSped.Click
        Try
            ' Each search button sets frm_Nome to this form's name plus its own suffix before
            ' opening its search.
            frm_Nome = Me.Name & "_Mensagem_SPED"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_GotFocus(sender As Object, e As EventArgs) Handles txt_TabelaContabil.GotFocus
        ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)
    End Sub

    Private Sub txt_TabelaContabil_LostFocus(sender As Object, e As EventArgs) Handles txt_TabelaContabil.LostFocus
        SemFocus(Me, txt_TabelaContabil, 1)
    End Sub

    Private Sub txt_TabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_TabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TabelaContabil.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_TabelaContabil_Click(sender, e)
    End Sub

    Private Sub txt_TabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txt_TabelaContabil.Validating
        ' Só as tabelas de uso 0 ou 1 valem para a nota.
        Valida_Codigo(txt_TabelaContabil, lbl_TabelaContabil, "Tabela Contábil",
                      "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = ? AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 1)", e)
    End Sub

    Private Sub btn_TabelaContabil_Click(sender As Object, e As EventArgs) Handles btn_TabelaContabil.Click
        Try
            frm_Nome = Me.Name & "_Tabela_Contabil"
            Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Outras_Notas", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_tomador_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_tomador_Frete.GotFocus
        ComFocus(Me, txt_tomador_Frete, "Código do Tomador do Frete.", 1)
    End Sub

    Private Sub txt_tomador_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_tomador_Frete.LostFocus
        SemFocus(Me, txt_tomador_Frete, 1)
    End Sub

    Private Sub txt_tomador_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_tomador_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_tomador_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_tomador_Frete.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_tomador_Frete_Click(sender, e)
    End Sub

    Private Sub txt_tomador_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_tomador_Frete.Validating
        Valida_Codigo(txt_tomador_Frete, lbl_tomador_Frete, "Tomador do Frete", "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", e)
    End Sub

    Private Sub btn_tomador_Frete_Click(sender As Object, e As EventArgs) Handles btn_tomador_Frete.Click
        Try
            frm_Nome = Me.Name & "_Tomador_Frete"
            ' The entity search opens with "frm_Transportador" as its second argument, not this
            ' form's name.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtSintegra_GotFocus(sender As Object, e As EventArgs) Handles txtSintegra.GotFocus
        ComFocus(Me, txtSintegra, "Código do Documento Sintegra.", 1)
    End Sub

    Private Sub txtSintegra_LostFocus(sender As Object, e As EventArgs) Handles txtSintegra.LostFocus
        SemFocus(Me, txtSintegra, 1)
    End Sub

    Private Sub txtSintegra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSintegra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtSintegra_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSintegra.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnSintegra_Click(sender, e)
    End Sub

    Private Sub txtSintegra_Validating(sender As Object, e As CancelEventArgs) Handles txtSintegra.Validating
        Valida_Codigo(txtSintegra, lblSintegra, "Documento Sintegra", "SELECT DS_SINTEGRA FROM DBO.TBL_SINTEGRA_DOCUMENTOS WHERE CD_SINTEGRA = ?", e)
    End Sub

    Private Sub btnSintegra_Click(sender As Object, e As EventArgs) Handles btnSintegra.Click
        Try
            ' Here frm_Nome is the bare form name, with no suffix.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqSintegra, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtObra_GotFocus(sender As Object, e As EventArgs) Handles txtObra.GotFocus
        ComFocus(Me, txtObra, "Código da Obra.", 1)
    End Sub

    Private Sub txtObra_LostFocus(sender As Object, e As EventArgs) Handles txtObra.LostFocus
        SemFocus(Me, txtObra, 1)
    End Sub

    Private Sub txtObra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtObra_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObra.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnObra_Click(sender, e)
    End Sub

    Private Sub txtObra_Validating(sender As Object, e As CancelEventArgs) Handles txtObra.Validating
        ' This field uses BuscarNome instead of Valida_Codigo, and because e is not passed, its
        ' Validating is never cancelled.
        BuscarNome(txtObra, lblObra, "TBL_OBRAS", "DS_OBRA", "CD_OBRA", "")
    End Sub

    Private Sub btnObra_Click(sender As Object, e As EventArgs) Handles btnObra.Click
        Try
            frm_Nome = Me.Name
            ' Codigo_Pesquisado is cleared before the obra search, which builds its own grid
            ' parameters; the choice comes back in codigos_Pesquisados.
            Codigo_Pesquisado = Nothing
            Dim Parametros As New ParametrosPesquisa
            Parametros.tituloFormulario = "Pesquisa de Obras"
            ' The grid has two columns over TBL_OBRAS: the code, 300 wide, and the description,
            ' 1100 wide.
            Parametros.AdicionarColunaGrid("Codigo", "CD_OBRA", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            Parametros.AdicionarColunaGrid("Descrição", "DS_OBRA", False, 1100, True, True, DataGridViewContentAlignment.NotSet)
            Parametros.tabelaPesquisa = "TBL_OBRAS"
            Parametros.sqlPesquisa = "SELECT CD_OBRA, DS_OBRA FROM TBL_OBRAS"

            Dim TelaPesquisa As New frmPesquisaPadraoPraticagem(Parametros, 0)
            TelaPesquisa.ShowDialog()

            ' For a String, "= Nothing" is also true for "", so closing the search without a
            ' choice exits without touching the field.
            If codigos_Pesquisados = Nothing Then Exit Sub
            ' The chosen code fills the field and its name is looked up at once, because setting
            ' Text does not raise Validating.
            txtObra.Text = codigos_Pesquisados
            BuscarNome(txtObra, lblObra, "TBL_OBRAS", "DS_OBRA", "CD_OBRA", "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnEnderecoEntrega_Click(sender As Object, e As EventArgs) Handles btnEnderecoEntrega.Click
        Try
            If Not IsNumeric(txt_Entidade.Text) Then Exit Sub
            ' The description comes from the entity's delivery address, and the code is read from
            ' Codigo_Pesquisado afterwards. A code of 0 or less leaves the field blank.
            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.BuscarDescricaoEnderecoEntrega(CInt(txt_Entidade.Text))
            txtEnderecoEntrega.Text = If(Codigo_Pesquisado <= 0, "", Codigo_Pesquisado)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtEnderecoEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txtEnderecoEntrega.Validating
        ' Sem entidade não há endereço a conferir.
        If IsNumeric(txt_Entidade.Text) Then
            _funcoesGenericasEnderecoEntrega.ValidarEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, CInt(txt_Entidade.Text))
        End If
    End Sub

    Private Sub btnEntidadeIntermediador_Click(sender As Object, e As EventArgs) Handles btnEntidadeIntermediador.Click
        Try
            ChamarTelaPesquisaEntidades(False)
            ' The same rule as in the obra search applies: an empty codigos_Pesquisados means no
            ' choice was made.
            If codigos_Pesquisados = Nothing Then Exit Sub
            txtEntidadeIntermediador.Text = codigos_Pesquisados
            BuscarNome(txtEntidadeIntermediador, lblEntidadeIntermediador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtEntidadeIntermediador_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEntidadeIntermediador.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnEntidadeIntermediador_Click(sender, e)
    End Sub

    Private Sub txtEntidadeIntermediador_Validating(sender As Object, e As CancelEventArgs) Handles txtEntidadeIntermediador.Validating
        BuscarNome(txtEntidadeIntermediador, lblEntidadeIntermediador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
    End Sub

    ''' <summary>Só com intermediador (índice 1) a entidade intermediadora vale; sem ele ela é limpa.</summary>
    Private Sub cmbIntermediadorMarketplace_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbIntermediadorMarketplace.SelectedIndexChanged
        If cmbIntermediadorMarketplace.SelectedIndex <> 1 Then
            txtEntidadeIntermediador.Text = ""
            lblEntidadeIntermediador.Text = ""
            ' The error mark is cleared along with the text, so no old message stays on the
            ' emptied field.
            Provider_Erro(frm_Principal.ErrorProvider, txtEntidadeIntermediador, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_Unidade_Produtiva_GotFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Produtiva.GotFocus
        ComFocus(Me, txt_Unidade_Produtiva, "Código da Unidade Produtiva.", 1)
    End Sub

    Private Sub txt_Unidade_Produtiva_LostFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Produtiva.LostFocus
        SemFocus(Me, txt_Unidade_Produtiva, 1)
    End Sub

    Private Sub txt_Unidade_Produtiva_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Unidade_Produtiva.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Unidade_Produtiva_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Unidade_Produtiva.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then tag_UProdutiva_Click(sender, e)
    End Sub

    Private Sub txt_Unidade_Produtiva_Validating(sender As Object, e As CancelEventArgs) Handles txt_Unidade_Produtiva.Validating
        Try
            ' Unlike the other fields, a blank text is still processed even when it equals
            ' txt_DescCampo; only a non-blank match skips the lookup.
            If txt_Unidade_Produtiva.Text = txt_DescCampo AndAlso txt_Unidade_Produtiva.Text <> "" Then Exit Sub
            lbl_Unidade_Produtiva.Text = CarregarDescricaoUnidadeProdutiva(txt_Unidade_Produtiva.Text, txt_Entidade.Text)
            ' A numeric code with nothing found comes back as the code followed by " - ", such as
            ' "15 - ". That case is refused and the label is cleared.
            If IsNumeric(txt_Unidade_Produtiva.Text) AndAlso lbl_Unidade_Produtiva.Text = txt_Unidade_Produtiva.Text & " - " Then
                lbl_Unidade_Produtiva.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Produtiva, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                ' Any other result, including one for a non-numeric text, clears the error mark
                ' and keeps the returned description.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Produtiva, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Pesquisa da unidade produtiva (uma entidade) para o campo ao lado.</summary>
    Private Sub tag_UProdutiva_Click(sender As Object, e As EventArgs) Handles tag_UProdutiva.Click
        Try
            ChamarTelaPesquisaEntidades(False)
            If codigos_Pesquisados = Nothing Then Exit Sub
            txt_Unidade_Produtiva.Text = codigos_Pesquisados
            ' The description is filled straight from the chosen code and the note's entity,
            ' without the not-found check that Validating makes.
            lbl_Unidade_Produtiva.Text = CarregarDescricaoUnidadeProdutiva(txt_Unidade_Produtiva.Text, txt_Entidade.Text)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtNotaComplementada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNotaComplementada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtNotaComplementada_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNotaComplementada.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnNotaComplementada_Click(sender, e)
    End Sub

    ''' <summary>A nota complementada (outra nota emitida), mostrada pelo seu número, como Localizar a mostra.</summary>
    Private Sub txtNotaComplementada_Validating(sender As Object, e As CancelEventArgs) Handles txtNotaComplementada.Validating
        Try
            If Not IsNumeric(txtNotaComplementada.Text) Then
                lblNotaComplementada.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtNotaComplementada, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' The typed code is matched on CD_NOTA, and the label shows the document number found,
            ' such as "Número do Documento: 4512".
            Dim Numero As Object = Busca_Valor_Parametros("SELECT NR_DOCUMENTO FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_NOTA = ?", CLng(txtNotaComplementada.Text))
            If Numero Is Nothing Then
                lblNotaComplementada.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtNotaComplementada, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lblNotaComplementada.Text = $"Número do Documento: {Numero}"
                Provider_Erro(frm_Principal.ErrorProvider, txtNotaComplementada, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnNotaComplementada_Click(sender As Object, e As EventArgs) Handles btnNotaComplementada.Click
        Try
            frm_Nome = Me.Name & "_Nota_Complementada"
            Centra_Pesquisa(frm_PesqOutras_Notas, "frm_Outras_Notas")
            ' The field is filled only when the search left a code above 0.
            If Codigo_Pesquisado > 0 Then
                txtNotaComplementada.Text = Codigo_Pesquisado
                ' Validating is called directly with a new CancelEventArgs. Its Cancel therefore
                ' only sets that new object and cannot hold the focus.
                txtNotaComplementada_Validating(sender, New CancelEventArgs)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
