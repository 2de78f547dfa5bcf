' Handles the form for settling received cheques: it fills in an entity's default seller, opens
' the lookup forms, checks the entered fields, and asks whether to save before the form closes.
' Before each lookup form opens, the shared frm_Nome is set so the lookup knows which caller and
' field it serves. ValidarDadosInformados marks each bad control on the shared error provider, and
' only when none is marked does it call ValidarChequeDuplicado, so the duplicate question never
' appears for incomplete input. ValidarFecharFormulario may call Gravar and then reads the same
' error provider to decide whether closing goes ahead.
Imports System.Text

Partial Public Class frmAcertoFinanceiroChequesRecebidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when the entity code is numeric and otherwise leaves every field unchanged. The
    ''' seller is itself a row of TBL_ENTIDADES, so its code is read first and then used in a second
    ''' query for its name. A blank or non-numeric result clears the label.
    ''' </summary>
    Private Sub ObterVendedorPadraoEntidade()
        If IsNumeric(txt_Entidade.Text) Then
            txt_Vendedor.Text = retornarValorConsulta(Of String)(String.Format("SELECT CD_VENDEDOR FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", txt_Entidade.Text), "", False)
            If IsNumeric(txt_Vendedor.Text) Then
                lbl_Vendedor.Text = retornarValorConsulta(Of String)(String.Format("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", txt_Vendedor.Text), "", False)
            Else
                lbl_Vendedor.Text = ""
            End If
            ' An empty message is passed for the seller box, so an error mark it had from an
            ' earlier check is not left behind once a value is filled in.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            txt_DescCampo = ""
        End If
    End Sub

    Private Sub PesquisarBacen()
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente_Bacen, "", False, False)
    End Sub

    Private Sub PesquisarContaCorrenteBaixa()
        ' The flag is reset first so that a true value left over from an earlier search cannot
        ' fill the account when this search is closed without a choice.
        SelecionouRegistroPesquisa = False
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)
        ' Codigo_Pesquisado is only read when the lookup set the flag during this call, and it is
        ' written to both the account code box and its label.
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_CONTA_CORRENTE", lblContaCorrenteBaixa, txtContaCorrenteBaixa, "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", True, False)
    End Sub

    Private Sub PesquisarContaCorrenteTransferencia()
        ' Unlike PesquisarBacen and PesquisarPraca, which pass the plain form name, this adds a
        ' suffix to the caller name.
        frm_Nome = String.Format("{0}ContaCorrenteTransferencia", Me.Name)
        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    End Sub

    Private Sub PesquisarPraca()
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
    End Sub

    Private Sub PesquisarVendedor()
        frm_Nome = String.Format("{0}Vendedor", Me.Name)
        Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
    End Sub

    ''' <summary>
    ''' Returns True when saving may go ahead, which means either no matching cheque was found or
    ''' the user chose Yes to save anyway.
    ''' </summary>
    Private Function ValidarChequeDuplicado() As Boolean
        Dim strb As New StringBuilder

        ' TOP(1) 1 returns a single 1 when any matching row exists. When nothing matches,
        ' retornarValorConsulta falls back to the False default.
        strb.Append("SELECT TOP(1) 1 ")
        strb.Append("  FROM ( ")
        strb.Append("           SELECT CD_LANCAMENTO ")
        strb.Append("             FROM TBL_FINANCEIRO_CHEQUES_RECEBIDOS ")
        strb.Append(String.Format("           WHERE NR_DOCUMENTO = {0} ", txt_Documento.Text))
        strb.Append(String.Format("             AND VL_CHEQUE = {0} ", FormatDecimalValue(txt_VlCheque.Text)))
        strb.Append("            UNION ")
        strb.Append("           SELECT CD_ID AS CD_LANCAMENTO ")
        strb.Append("             FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS ")
        strb.Append(String.Format("           WHERE NR_DOCUMENTO = {0} ", txt_Documento.Text))
        strb.Append(String.Format("             AND VL_CHEQUE = {0} ", FormatDecimalValue(txt_VlCheque.Text)))
        ' The current settlement row is left out by its CD_ID so it cannot match itself. For
        ' example, when editing record 15 with document 123 and value 100, only other rows count.
        ' lbl_Cod becomes 0 when it is blank.
        strb.Append(String.Format("             AND CD_ID <> {0} ", ToLong(lbl_Cod.Text, 0L)))
        strb.Append("       ) AS CHEQUES_RECEBIDOS ")

        If retornarValorConsulta(Of Boolean)(strb.ToString(), False, False) Then
            ' The prompt shows the customer code and name, the document number and the value as
            ' typed, so the user can judge the possible duplicate.
            If MsgBox(String.Format("ATENÇÃO!{0}{1}PARA O CLIENTE: {2}-{3}{4}{5}JÁ EXISTE CADASTRO PARA O CHEQUE NÚMERO: {6} VALOR: {7}{8}{9}DESEJA MESMO ASSIM SALVAR O REGISTRO?",
                       vbNewLine, vbNewLine, txt_Entidade.Text, lbl_Entidade.Text, vbNewLine, vbNewLine, txt_Documento.Text, txt_VlCheque.Text, vbNewLine, vbNewLine), CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Funcao que valida a inserção dos dados
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function ValidarDadosInformados() As Boolean
        If Not IsNumeric(txt_Entidade.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, _
                          "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Filial.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, _
                          "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtContaCorrenteBaixa.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteBaixa, _
                          "Código da Conta Corrente da Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Bacen.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, _
                          "Código do Bacen é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Carteira.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, _
                          "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            ' Of all these checks, only the wallet field has its mark cleared here when it is
            ' valid.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, _
                          "", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsDate(txt_DtLancamento.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, _
                          "A Data de Transferência é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsDate(txt_DtBomPara.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtBomPara, _
                          "A Data Contábil é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        End If

        ' ToDecimal falls back to 0, so blank or non-numeric text is flagged the same as a zero
        ' value.
        If ToDecimal(txt_VlCheque.Text, 0) = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlCheque, _
                          "O Valor do Cheque tem que ser maior que zero.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Documento.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, _
                          "O Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtOperacao.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtOperacao, "Campo Obrigatório", ErrorIconAlignment.MiddleLeft)
        End If

        'APRESENTA MSG DE ERRO CASO ENCONTRE ALGUM PROBLEMA
        frm_Principal.st_Status.Text = "Pronto."
        ' A marked control anywhere on the form blocks the save. In that case focus moves to the
        ' first marked field and the duplicate query is skipped.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return ValidarChequeDuplicado()
        End If
    End Function

    ''' <summary>
    ''' True means the form must stay open and False means closing may continue. The question is
    ''' asked only when the edit button is disabled.
    ''' </summary>
    Private Function ValidarFecharFormulario() As Boolean
        'INICIO DO CÓDIGO PARA VERIFICAR SE O USUÁRIO DESEJA SALVAR ANTES DE FECHAR O FORMULARIO
        'Esta Função é notável para resolver o problema, pois é colocada na função fechar_formulario() que é chamada
        'quando se clica no botão X do Windows ou quando se clica no Menu Sair. Também é chamada quando se clica
        'no botão Cancelar.
        If btn_Editar.Enabled = False Then
            ' DefaultButton3 makes Cancel the default choice, so pressing Enter neither saves nor
            ' discards the record.
            Dim y As MsgBoxResult = MsgBox(Text & " não salvo." & Chr(13) _
              & "Salvar Registro?", CType(MsgBoxStyle.YesNoCancel + _
              MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, MsgBoxStyle), My.Application.Info.Title)
            If y = MsgBoxResult.Cancel Then
                Return True
            ElseIf y = MsgBoxResult.Yes Then
                Gravar()
                ' After Gravar, any control still marked on the error provider makes this return
                ' True, so a failed save keeps the form open.
                Return Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            Else
                'Coloquei esta condição para resolver o problema da datagrid após fechar formulário
                Return False
            End If
        Else
            Return False
        End If
    End Function

End Class
