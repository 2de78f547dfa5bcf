' Handles the events of a counter quotation form: commission and cost fields, quotation type
' lookup, product link, stock check and item cost total. In the commission and cost fields, Return
' formats the fields and, for a saved quotation, stops when a fiscal coupon is linked in TBL_PDV
' or when either ECF-printed check returns True. Otherwise it saves the items through
' Gravar_Itens(0, False). Other forms are opened only after the shared globals frm_Nome,
' frm_Chamou and Codigo_Pesquisado are set, so those values must be assigned before each Centra*
' call. The stock check rebuilds this user's rows in TMP_ORCAMENTOS_ESTOQUE before it opens the
' stock form.
Imports Menus
Imports ADODB
Imports Funcoes
Imports Procedures
Imports Variaveis
Imports EntitiesTests.NFCe.nfce
Imports Mivorio.Empresarial.IntegracaoBigData.Models.Autocomplete.Enderecos
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.IntegracaoNPS
Imports Mivorio.MercosMobile
Imports Mivorio.Empresarial.Utilitarios
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.IntegracaoDeliverys

Partial Public Class frm_Orcamentos_Balcao
    Inherits Form

#Region "*** FORMULÁRIOS ***"

    '************************************************************************************************************************
    '*** EVENTOS DE CAMPO RESPECTIVO AO CADASTRO: TXT_PRCOMISSAO ***
    '************************************************************************************************************************
    Private Sub txt_PrComissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissao.GotFocus

        ' Shows the hint "% de Comissão." on focus; this field passes 0 as the last argument,
        ' while the quotation type field passes 1.
        ComFocus(Me, Me.txt_PrComissao, "% de Comissão.", 0)

    End Sub
    Private Sub txt_PrComissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissao.LostFocus

        SemFocus(Me, Me.txt_PrComissao, 1)

    End Sub
    Private Sub txt_PrComissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress

        ' NumerosD receives the typed character code and the current text of ActiveControl, not of
        ' sender, and the code it returns replaces the key, so the filter depends on this field
        ' holding focus.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), ActiveControl.Text))

    End Sub
    ''' <summary>
    ''' Only Return acts here. A quotation with no numeric lbl_Cod (not yet saved) skips the coupon
    ''' and ECF checks and goes straight to Gravar_Itens.
    ''' </summary>
    Private Sub txt_PrComissao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrComissao.KeyDown

        If e.KeyCode = Keys.Return Then

            Formata_Campos()

            If IsNumeric(lbl_Cod.Text) = True Then

                Dim X_Numero As String = ""

                ' Reads NR_CUPOM_FISCAL from TBL_PDV for CD_DAV equal to the quotation code. A
                ' numeric result means a coupon exists and editing is refused; any non-numeric
                ' result lets the save continue.
                X_Numero = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")

                If IsNumeric(X_Numero) = True Then

                    MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & X_Numero, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    If IsNumeric(lbl_Cod.Text) = True Then

                        ' Codigo_Pesquisado is set to this quotation's code before Localizar is
                        ' called, so the form returns to this quotation after the message.
                        Codigo_Pesquisado = lbl_Cod.Text
                        Localizar()

                    End If

                    Exit Sub

                End If

                ' Comparison binds tighter than And, so this reads X_PDV And
                ' (X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True), and both operands are
                ' always evaluated.
                If X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then

                    ' Each check is given True as its last argument, and a True result from either
                    ' one ends the handler without saving.
                    If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True Then Exit Sub
                    If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then Exit Sub

                End If

            End If

            Gravar_Itens(0, False)

        End If

    End Sub
    ''' <summary>
    ''' Reformats the fields when focus leaves, except when the text still equals txt_DescCampo.
    ''' Exceptions are reported through Trata_Erros, so validation never cancels here.
    ''' </summary>
    Private Sub txt_PrComissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating

        Try

            If Me.txt_PrComissao.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    '************************************************************************************************************************
    '*** EVENTOS DE CAMPO RESPECTIVO AO CADASTRO: TXT_VLCUSTO ***
    '************************************************************************************************************************
    Private Sub txt_VlCusto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto.LostFocus

        SemFocus(Me, Me.txt_VlCusto, 1)

    End Sub
    Private Sub txt_VlCusto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCusto.KeyPress

        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), ActiveControl.Text))

    End Sub
    ''' <summary>
    ''' Return saves from this field only when the commission field is not both visible and enabled.
    ''' For example, a visible but disabled commission field lets this field save, while a visible
    ''' and enabled one leaves the save to txt_PrComissao_KeyDown.
    ''' </summary>
    Private Sub txt_VlCusto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlCusto.KeyDown

        If Not (txt_PrComissao.Visible = True And txt_PrComissao.Enabled = True) AndAlso e.KeyCode = Keys.Return Then

            Formata_Campos()

            If IsNumeric(lbl_Cod.Text) = True Then

                Dim X_Numero As String = ""

                X_Numero = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")

                If IsNumeric(X_Numero) = True Then

                    MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & X_Numero, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    If IsNumeric(lbl_Cod.Text) = True Then

                        Codigo_Pesquisado = lbl_Cod.Text
                        Localizar()

                    End If

                    Exit Sub

                End If

                If X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then

                    ' Writes the status text and pumps messages so the status bar repaints before
                    ' the checks, which may take a while.
                    frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                    Application.DoEvents()

                    If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True Then Exit Sub
                    If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then Exit Sub

                End If

            End If

            Gravar_Itens(0, False)

        End If

    End Sub
    Private Sub txt_VlCusto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCusto.Validating

        Try

            If Me.txt_VlCusto.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    '*** EVENTOS DE BOTÕES DO DETALHAMENTO DO ORÇAMENTO ***
    Private Sub btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado.Click

        Try

            ' Needs a selected item, shown by a numeric lbl_ID; the ECF checks below still use the
            ' quotation code in lbl_Cod.
            If IsNumeric(lbl_ID.Text) = False Then Exit Sub

            If X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then

                If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True Then Exit Sub
                If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then Exit Sub

            End If

            ' Merged quotations are rejected before the cost update form opens.
            If IsLancamentoMesclado() Then

                MsgBox("Orçamento Mesclado. Impossível Alterar.", MsgBoxStyle.Information, My.Application.Info.Title)

                Exit Sub

            End If

            ' frm_Nome carries this form's name with the suffix "_Item" into
            ' frm_Atualiza_Custo_Orcamento, which is shown centred without maximizing.
            frm_Nome = Me.Name & "_Item"
            Centra_Pesquisa_Sem_Maximizar(frm_Atualiza_Custo_Orcamento)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the materials registration modally with frm_Nome "CHAMOU_CADASTRO" and frm_Chamou set
    ''' to this form. A numeric product code is passed through Codigo_Pesquisado, and afterwards the
    ''' product field is restored or revalidated.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Produto.Text) = True Then Codigo_Pesquisado = txt_Produto.Text
        ' The current error text of txt_Produto is saved before the modal call so it can be put
        ' back when the field still holds txt_DescCampo afterwards.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(Me.txt_Produto))
        CentraMDIFilho_Modal(frm_Materiais)

        If txt_Produto.Text = txt_DescCampo Then

            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)

        ElseIf IsNumeric(txt_Produto.Text) = True Then

            Dim X_Cancel As New System.ComponentModel.CancelEventArgs
            ' Runs the product validation by hand with a new CancelEventArgs; its Cancel result is
            ' not read, and focus is then returned to the product field.
            txt_Produto_Validating(Me, X_Cancel)

            txt_Produto.Focus()

        End If

    End Sub

    '*** EVENTOS DE CAMPO RESPECTIVO AO CADASTRO: TXT_TIPO_ORCAMENTO ***
    Private Sub txt_Tipo_Orcamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Orcamento.GotFocus

        ComFocus(Me, Me.txt_Tipo_Orcamento, "Código do Tipo de Orçamento.", 1)

    End Sub
    Private Sub txt_Tipo_Orcamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Orcamento.LostFocus

        SemFocus(Me, Me.txt_Tipo_Orcamento, 1)

    End Sub
    Private Sub txt_Tipo_Orcamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Orcamento.KeyPress

        ' Numeros takes only the character code, with no current text as NumerosD has, which fits
        ' a whole-number code field.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))

    End Sub
    Private Sub txt_Tipo_Orcamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Orcamento.KeyDown

        Try
            ' The Cd_Campo_Pesq key opens the same lookup as the button, passing the KeyEventArgs
            ' on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tipo_Orcamento_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Validates the quotation type code. The text is parsed as Long and looked up in
    ''' TBL_TIPO_ORCAMENTO. When no row matches, an error icon is set and e.Cancel keeps focus here.
    ''' When a row matches, the description is copied and the freight is copied only when it is
    ''' above zero. Non-numeric text clears the description and the error.
    ''' </summary>
    Private Sub txt_Tipo_Orcamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Orcamento.Validating

        Try

            If txt_Tipo_Orcamento.Text = txt_DescCampo Then Exit Sub

            Dim X_Cd_Tipo_Orcamento As Long

            If Long.TryParse(Me.txt_Tipo_Orcamento.Text, X_Cd_Tipo_Orcamento) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Orçamento."
                Application.DoEvents()

                Dim X_Comando As String
                Dim tblSELECT As ADODB.Recordset

                tblSELECT = New ADODB.Recordset

                tblSELECT.ActiveConnection = CnBanco
                tblSELECT.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The code goes into the SQL from the parsed Long formatted with InvariantCulture,
                ' so only the digits of a number reach the command text.
                X_Comando = "SELECT DS_TIPO_ORCAMENTO, VL_FRETE FROM DBO.TBL_TIPO_ORCAMENTO WHERE CD_TIPO_ORCAMENTO = " & X_Cd_Tipo_Orcamento.ToString(System.Globalization.CultureInfo.InvariantCulture)

                ' Retries the Open until it succeeds. After each exception Get_DeadLock decides
                ' the outcome: True loops to try again, and False leaves the loop.
                While True
                    Try
                        tblSELECT.Open(X_Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Exit While
                    Catch ex As Exception
                        If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & X_Comando) Then Exit While
                    End Try
                End While

                X_Comando = String.Empty

                If tblSELECT.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Orcamento, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the Validating event keeps focus in txt_Tipo_Orcamento until a
                    ' valid code or a non-numeric value is entered.
                    e.Cancel = True

                Else

                    Me.lbl_Tipo_Orcamento.Text = tblSELECT.Fields("DS_TIPO_ORCAMENTO").Value()

                    ' A VL_FRETE of 0 leaves whatever is already in txt_VlFrete; for example, a
                    ' type with freight 15 overwrites it with 15.
                    If CDbl(tblSELECT.Fields("VL_FRETE").Value) > 0 Then
                        Me.txt_VlFrete.Text = tblSELECT.Fields("VL_FRETE").Value()
                    End If

                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Orcamento, "", ErrorIconAlignment.MiddleLeft)

                End If

                tblSELECT.Close()
                tblSELECT = Nothing

            Else

                ' Empty or non-numeric text is accepted, with the description and the error icon
                ' both cleared.
                lbl_Tipo_Orcamento.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Orcamento, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    '*** EVENTOS DE BOTÕES DE CADASTRO ***
    Private Sub btn_Tipo_Orcamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Orcamento.Click

        Try
            ' frm_Nome gets the suffix "_Tipo_Orcamento" before the generic search frm_PesqPadrao
            ' opens over "frm_Tipo_Orcamento", both options passed as False.
            frm_Nome = Me.Name & "_Tipo_Orcamento"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Orcamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    '*** EVENTOS DE BOTÕES CONSULTA DE ESTOQUE DOS PRODUTOS ***
    Private Sub btn_Consulta_Estoque_Produtos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Consulta_Estoque_Produtos.Click

        Try

            ' Needs a numeric txt_Codigo and at least one grid row, but the temporary table is
            ' filled from the items of the code in lbl_Cod.
            If IsNumeric(Me.txt_Codigo.Text) = False Then Exit Sub

            If dgv_Detalhamento.RowCount > 0 Then

                Carregar_Estoque_Orcamento_TMP()

                frm_Chamou = Me.Name
                CentraMDIFilho(frm_Principal, frm_Consulta_Estoque_Produtos_Orcamento_Simplificado, 3)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    '*** ROTINAS SECUNDÁRIAS DO CADASTRO DE ORÇAMENTOS ***
    Private Sub Carregar_Estoque_Orcamento_TMP()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' EXCLUI TODOS OS LANÇAMENTOS DA TABELA TMP_ORCAMENTOS_ESTOQUE ' 
            CnBanco.Execute("DELETE FROM DBO.TMP_ORCAMENTOS_ESTOQUE WHERE CD_USUARIO = " & Codigo_Usuario)

            Dim tblITENS_ORCAMENTO As ADODB.Recordset = New ADODB.Recordset
            Dim tblTMP_ORCAMENTOS_ESTOQUE As ADODB.Recordset = New ADODB.Recordset
            Dim X_Comando As String

            tblTMP_ORCAMENTOS_ESTOQUE.ActiveConnection = CnBanco
            tblTMP_ORCAMENTOS_ESTOQUE.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim X_Quantidade_Estoque As Integer = 0
            Dim X_Estoque_FilialMatriz As Integer = 0
            Dim X_CD_FILIAL_MATRIZ As Integer = 0
            Dim X_CD_ALMOX_FILIAL As Integer = 0
            Dim X_CD_ALMOX_MATRIZ As Integer = 0
            Dim X_ESTOQUE_ALMOX_FILIAL As Integer = 0
            Dim X_ESTOQUE_ALMOX_MATRIZ As Integer = 0

            ' ABRE A TABELA DE ITENS DO ORCAMENTO E VERIFICA O ESTOQUE DE CADA ITEM ' 
            With tblITENS_ORCAMENTO
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_Comando = "SELECT CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, CD_USUARIO, NR_QUANTIDADE FROM DBO.TBL_ORCAMENTOS_ITENS WHERE " &
                            "(CD_ORCAMENTO = " & lbl_Cod.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, tblITENS_ORCAMENTO, X_Comando)
                X_Comando = String.Empty

                ' VERIFICA O ESTOQUE DOS ITENS DA FILIAL MATRIZ NA TABELA ITENS DO ORCAMENTO ' 
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF

                        ' VERIFICA A QUANTIDADE DE ESTOQUE DO PRODUTOS ORCAMENTISTA, TANTO FILIAL COMO NA MATRIZ/MIVORIO ' 
                        X_Quantidade_Estoque = retornarValorConsulta(Of Integer)($"SELECT NR_ESTOQUE_DISPONIVEL FROM SEL_MATERIAIS_ESTOQUE WHERE CD_MATERIAL = {tblITENS_ORCAMENTO.Fields("CD_MATERIAL").Value} AND CD_FILIAL = {Codigo_Filial}", 0, False)
                        ' The head branch is the company branch whose NR_CPFCNPJ contains "0001-".
                        ' This lookup and the two warehouse lookups below do not depend on the
                        ' item, so they give the same values on every pass.
                        X_CD_FILIAL_MATRIZ = retornarValorConsulta(Of Integer)($"SELECT CD_FILIAL FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = {Codigo_Empresa} AND NR_CPFCNPJ LIKE '%0001-%'", 0, False)
                        X_Estoque_FilialMatriz = retornarValorConsulta(Of Integer)($"SELECT NR_ESTOQUE_DISPONIVEL FROM SEL_MATERIAIS_ESTOQUE WHERE CD_MATERIAL = {tblITENS_ORCAMENTO.Fields("CD_MATERIAL").Value} AND CD_FILIAL = {X_CD_FILIAL_MATRIZ}", 0, False)
                        X_CD_ALMOX_FILIAL = retornarValorConsulta(Of Integer)($"SELECT CD_ALMOXARIFADO_PADRAO FROM SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", 0, False)
                        X_CD_ALMOX_MATRIZ = retornarValorConsulta(Of Integer)($"SELECT CD_ALMOXARIFADO_PADRAO FROM SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {X_CD_FILIAL_MATRIZ}", 0, False)
                        ' The warehouse stock is queried only for a warehouse code above 0. The
                        ' variables are not reset per item, but the codes are the same for every
                        ' item, so within one run they are either queried each time or stay at
                        ' their initial 0.
                        If X_CD_ALMOX_FILIAL > 0 Then
                            X_ESTOQUE_ALMOX_FILIAL = retornarValorConsulta(Of Integer)($"SELECT NR_ESTOQUE FROM SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {X_CD_ALMOX_FILIAL} AND CD_MATERIAL = {tblITENS_ORCAMENTO.Fields("CD_MATERIAL").Value}", 0, False)
                        End If
                        If X_CD_ALMOX_MATRIZ > 0 Then
                            X_ESTOQUE_ALMOX_MATRIZ = retornarValorConsulta(Of Integer)($"SELECT NR_ESTOQUE FROM SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {X_CD_ALMOX_MATRIZ} AND CD_MATERIAL = {tblITENS_ORCAMENTO.Fields("CD_MATERIAL").Value}", 0, False)
                        End If

                        ' ABRE A TABELA DE ESTOQUE TEMPORÁRIO DO MODULO DE ORCAMENTO ' 
                        With tblTMP_ORCAMENTOS_ESTOQUE
                            ' The recordset is closed and reopened on each item with the filter
                            ' CD_ORCAMENTO = 0 and a pessimistic lock. It is only used as an
                            ' updatable target for AddNew and Update, with one row inserted per
                            ' item.
                            If .State = 1 Then .Close()

                            X_Comando = "SELECT * FROM DBO.TMP_ORCAMENTOS_ESTOQUE WHERE (CD_ORCAMENTO = 0)"
                            .Open(X_Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            X_Comando = String.Empty

                            .AddNew()
                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                            .Fields("CD_FILIAL").Value = Codigo_Filial
                            .Fields("CD_FILIAL_MATRIZ").Value = X_CD_FILIAL_MATRIZ
                            .Fields("CD_ORCAMENTO").Value = tblITENS_ORCAMENTO.Fields("CD_ORCAMENTO").Value
                            .Fields("CD_MATERIAL").Value = tblITENS_ORCAMENTO.Fields("CD_MATERIAL").Value
                            .Fields("CD_ITEM").Value = tblITENS_ORCAMENTO.Fields("CD_ITEM").Value
                            .Fields("NR_QUANTIDADE").Value = tblITENS_ORCAMENTO.Fields("NR_QUANTIDADE").Value
                            .Fields("NR_QUANTIDADE_FILIAL").Value = X_Quantidade_Estoque
                            .Fields("NR_QUANTIDADE_MATRIZ").Value = X_Estoque_FilialMatriz
                            .Fields("NR_ESTOQUE_ALMOXARIFADO_FILIAL").Value = X_ESTOQUE_ALMOX_FILIAL
                            .Fields("NR_ESTOQUE_ALMOXARIFADO_MATRIZ").Value = X_ESTOQUE_ALMOX_MATRIZ
                            .Update()
                        End With
                        ' Pumps messages after each insert so the form stays responsive while long
                        ' quotations are processed.
                        Application.DoEvents()

                        .MoveNext()

                    Loop
                End If

                ' Both recordsets are closed only on the normal path; an exception goes straight
                ' to Trata_Erros.
                tblTMP_ORCAMENTOS_ESTOQUE.Close()
                tblTMP_ORCAMENTOS_ESTOQUE = Nothing
                tblITENS_ORCAMENTO.Close()
                tblITENS_ORCAMENTO = Nothing
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the total cost of the quotation in txt_Codigo as a String: the sum of VL_CUSTO_FINAL
    ''' × NR_QUANTIDADE over its items in CD_ITEM order. The initial 0 becomes "0", which is
    ''' returned for a non-numeric code or a quotation with no items.
    ''' </summary>
    Private Function Calcula_Custo_Item() As String

        Calcula_Custo_Item = 0

        Try

            Dim X_Comando As String = String.Empty
            Dim X_Cd_Orcamento As Long

            ' A code that does not parse as Long leaves the function with the "0" set above, and
            ' no query is run.
            If Not Long.TryParse(txt_Codigo.Text, X_Cd_Orcamento) Then Exit Function

            Dim tblITENS_ORCAMENTOS_LCTO As New ADODB.Recordset

            With tblITENS_ORCAMENTOS_LCTO
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                X_Comando = " SELECT VL_CUSTO_FINAL, NR_QUANTIDADE FROM DBO.SEL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & X_Cd_Orcamento.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, tblITENS_ORCAMENTOS_LCTO, X_Comando)

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        ' Dots are turned into commas and the strings are multiplied by implicit
                        ' conversion, which relies on the current culture reading a comma as the
                        ' decimal separator. The running total is a String, so + adds numerically
                        ' and stores the result back as text. For example, "0" + 2,5×4 gives "10",
                        ' then "10" + 1,5×2 gives "13".
                        Calcula_Custo_Item = Calcula_Custo_Item + (Replace(.Fields("VL_CUSTO_FINAL").Value, ".", ",") * Replace(.Fields("NR_QUANTIDADE").Value, ".", ","))

                        .MoveNext()

                    Loop

                End If
            End With

            ' The recordset is closed only when the loop finishes without an exception; on an
            ' error the partial total set so far is returned.
            tblITENS_ORCAMENTOS_LCTO.Close()
            tblITENS_ORCAMENTOS_LCTO = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

#End Region '*** FORMULÁRIOS ***

End Class
