' Handles the events of the NF-e entry import form: loading its settings, picking or downloading
' the XML file, and checking the supplier, stock nature, SPED note, accounting table and
' product-grid codes typed by the user. Load fills Nr_CNPJ_Filial, Ds_Caminho_NFE and the flags
' from the user and system settings, and the download and file-dialog handlers later use these
' values. Most code boxes follow one pattern: KeyPress filters keys, KeyDown on Cd_Campo_Pesq
' opens the search, and Validating looks the code up, showing its description in a label or
' flagging the box through frm_Principal.ErrorProvider. Searches and registration forms learn who
' called them through the shared frm_Nome, frm_Chamou and Codigo_Pesquisado, which are set before
' each form opens and read back after it closes.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection

Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    Private Sub frm_Importar_NFe_NotaFiscal_Entrada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Filial."
            Application.DoEvents()
            ' The filial's CNPJ is read once here and then sent with every NF-e download from this
            ' form.
            Nr_CNPJ_Filial = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS_PESQUISA", "CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "")

            Dim Configuracao_Usuario As DataSet = Get_Configuracoes_Usuario()
            ' Only the first settings row is read; with no rows the fields keep the values they
            ' already had.
            If Configuracao_Usuario.Tables.Count > 0 AndAlso Configuracao_Usuario.Tables(0).Rows.Count > 0 Then
                X_Permitir_Usuario_Almoxarifado = Configuracao_Usuario.Tables(0).Rows(0).Item("X_PERMITIR_INFORMAR_ALMOXARIFADO").ToString
            End If

            Dim Configuracao_Padrao_Sistema As DataSet = Get_Configuracoes_Padrao_Sistema()
            If Configuracao_Padrao_Sistema.Tables.Count > 0 AndAlso Configuracao_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                Ds_Caminho_NFE = Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("DS_CAMINHO_IMPORTAR_NFE").ToString
                ' CBool throws on a null column, which ends Load in the Catch and skips the
                ' formatting and setup calls below.
                utilizarCodigoInternoImportacaoXML = CBool(Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("X_UTILIZAR_CODIGO_INTERNO_IMPORTACAO_XML"))
                validarFiliaisCarteiraPagamento = CBool(Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("X_VALIDAR_CLIENTES_FILIAL"))
            End If

            Formata_Campos()
            Carrega_Configuracoes_Filial()
            Cria_TxtFoco(Me)
            Alinha_Header()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Arquivo XML"

    ''' <summary>The search key of the form reads the XML (KeyDown calls Importar_XML).</summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try
            ' SendKeys takes a name in braces as a named key, so the description returned for
            ' Cd_Pesquisar must be a key name SendKeys knows.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Arquivo_XML_Click(sender As Object, e As EventArgs) Handles btn_Arquivo_XML.Click
        Try
            Dim Dialog As New OpenFileDialog
            Dialog.Title = "Selecione o Arquivo NF-e"
            If Trim(Ds_Caminho_NFE) <> "" Then
                ' The configured folder is created when missing, so the dialog opens in it instead
                ' of failing on a path that does not exist.
                If Not Directory.Exists(Ds_Caminho_NFE) Then Directory.CreateDirectory(Ds_Caminho_NFE)
                Dialog.InitialDirectory = Ds_Caminho_NFE
            Else
                Dialog.InitialDirectory = My.Application.Info.DirectoryPath
            End If
            Dialog.Filter = "Documento (*.xml) |*.xml"
            ' Only the path is filled; the file is read when the search key is pressed, and a
            ' cancelled dialog leaves the box as it was.
            If Dialog.ShowDialog = DialogResult.OK Then ed_ArquivoXML.Text = Dialog.FileName
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_ArquivoXML_GotFocus(sender As Object, e As EventArgs) Handles ed_ArquivoXML.GotFocus
        ComFocus(Me, ed_ArquivoXML, "Arquivo XML da NF-e.", 0)
    End Sub

    Private Sub ed_ArquivoXML_LostFocus(sender As Object, e As EventArgs) Handles ed_ArquivoXML.LostFocus
        SemFocus(Me, ed_ArquivoXML, 1)
    End Sub

#End Region

#Region "Chave NF-e"

    Private Sub txt_Chave_NFE_GotFocus(sender As Object, e As EventArgs) Handles txt_Chave_NFE.GotFocus
        ComFocus(Me, txt_Chave_NFE, "Número da Chave da NF-e.", 0)
    End Sub

    Private Sub txt_Chave_NFE_LostFocus(sender As Object, e As EventArgs) Handles txt_Chave_NFE.LostFocus
        SemFocus(Me, txt_Chave_NFE, 1)
    End Sub

    Private Sub txt_Chave_NFE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Chave_NFE.KeyPress
        ' Each keystroke is passed to Numeros by its character code, and the code it returns is
        ' the character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>Only a key of the wrong length is flagged; the focus may still leave.</summary>
    Private Sub txt_Chave_NFE_Validating(sender As Object, e As CancelEventArgs) Handles txt_Chave_NFE.Validating
        Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFE, "", ErrorIconAlignment.MiddleLeft)
        ' Text equal to txt_DescCampo or blank is not flagged, and e.Cancel is never set; e.g. 43
        ' digits show the message, 44 clear it.
        If txt_Chave_NFE.Text <> txt_DescCampo AndAlso Trim(txt_Chave_NFE.Text) <> "" AndAlso Len(txt_Chave_NFE.Text) <> 44 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFE, "Número da Chave da NF-e deve conter 44 números.", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub btn_Manifestar_NFE_Click(sender As Object, e As EventArgs) Handles btn_Manifestar_NFE.Click
        Try
            ' A key of any other length ends silently; only a 44-character key that is not all
            ' digits gets the message below.
            If Len(txt_Chave_NFE.Text) <> 44 Then Exit Sub
            If IsNumeric(txt_Chave_NFE.Text) Then
                frm_Nome = Me.Name
                ' An instance still open is disposed, so the manifest form is not reused with the
                ' state it had for an earlier key.
                If frm_NFE_Manifesto_Destinatario.IsDisposed = False Then frm_NFE_Manifesto_Destinatario.Dispose()
                Centra_Detalhamento(frm_NFE_Manifesto_Destinatario, 1)
            Else
                MsgBox("Chave da NF-e deve ser Informada para Lançamento de Manifesto Eletrônico!", vbExclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Downloads the NF-e of the key from SEFAZ and, when its XML arrives, reads it as Executar does.</summary>
    Private Sub btn_Download_NFE_Click(sender As Object, e As EventArgs) Handles btn_Download_NFE.Click
        Try
            ' As with manifestation, only a 44-character key is downloaded; any other length ends
            ' without a message.
            If Len(txt_Chave_NFE.Text) <> 44 Then Exit Sub

            Dim NFe As New nfe
            ' The certificate name is only needed when the certificate service is not in use; when
            ' it is still empty after Busca_Nome_X509, nothing is downloaded.
            If Not Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = True Then
                If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                    Variaveis.Ds_Nome_Certificado = NFe.Busca_Nome_X509
                    If Trim(Variaveis.Ds_Nome_Certificado) = "" Then Exit Sub
                End If
            End If

            ' The request is built with the filial CNPJ read in Load and the typed key, then sent
            ' to the NFeDistribuicaoDFE address with the chosen certificate.
            NFe.XML_Download_NFE(0, Nr_CNPJ_Filial, txt_Chave_NFE.Text, 1, 0)
            NFe.WS_Download_NFE(Variaveis.Ds_Nome_Certificado, NFe.WS_Endereco("NFeDistribuicaoDFE", Nothing, 0), txt_Chave_NFE.Text, 8)

            ' The downloaded XML is expected under the program folder as NFe\Download\Recepcao\
            ' followed by the key and .xml; when no such file exists, nothing is read and no
            ' message is shown.
            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Download\Recepcao\" & txt_Chave_NFE.Text & ".xml") Then
                ed_ArquivoXML.Text = My.Application.Info.DirectoryPath & "\NFe\Download\Recepcao\" & txt_Chave_NFE.Text & ".xml"
                Importar_XML()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Fornecedor"

    Private Sub btn_Fornecedor_Click(sender As Object, e As EventArgs) Handles btn_Fornecedor.Click
        Try
            ' The _Fornecedor suffix tells the entity search which box it serves, unlike the other
            ' searches, which get the plain form name.
            frm_Nome = Me.Name & "_Fornecedor"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Fornecedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor.GotFocus
        ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor.LostFocus
        SemFocus(Me, txt_Fornecedor, 1)
    End Sub

    Private Sub txt_Fornecedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Fornecedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Fornecedor.KeyDown
        ' The key stored in Cd_Campo_Pesq works like the search button.
        If e.KeyCode = Cd_Campo_Pesq Then btn_Fornecedor_Click(sender, e)
    End Sub

    Private Sub txt_Fornecedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Fornecedor.Validating
        Try
            ' Text equal to txt_DescCampo is left alone, with no lookup and no change to the label
            ' or the error.
            If txt_Fornecedor.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Fornecedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()
                ' Only entities marked X_FORNECEDOR = 1 are accepted; a digit string too long for
                ' a Long throws in CLng and is reported by the Catch, so focus is not kept.
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_FORNECEDOR = 1", CLng(txt_Fornecedor.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancel keeps the focus in the box until a known supplier code is typed or
                    ' the box is cleared.
                    e.Cancel = True
                Else
                    lbl_Fornecedor.Text = Convert.ToString(Rst.Fields("DS_ENTIDADE").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                ' Empty or non-numeric text clears the name and the error, so the field may stay
                ' blank.
                lbl_Fornecedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Natureza / ICMS / Observação"

    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus
        ComFocus(Me, txt_CME, "Código da Natureza do Estoque.", 1)
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus
        SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress
        ' The same digit filter as the supplier box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_CME_Click(sender, e)
    End Sub

    ''' <summary>An entry nature (CD_TRANSACAO = 1) of the company.</summary>
    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating
        Try
            If txt_CME.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_CME.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                Application.DoEvents()
                ' CD_TRANSACAO = 1 together with the company filter rejects natures of other
                ' transactions or other companies.
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = ? AND CD_TRANSACAO = 1 AND CD_EMPRESA = ?", CLng(txt_CME.Text), CLng(Codigo_Empresa))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_CME.Text = Convert.ToString(Rst.Fields("DS_CME").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrICMS_DUF_GotFocus(sender As Object, e As EventArgs) Handles txt_PrICMS_DUF.GotFocus
        ComFocus(Me, txt_PrICMS_DUF, "Percentual de ICMS Dentro da UF.", 0)
    End Sub

    Private Sub txt_PrICMS_DUF_LostFocus(sender As Object, e As EventArgs) Handles txt_PrICMS_DUF.LostFocus
        SemFocus(Me, txt_PrICMS_DUF, 1)
    End Sub

    Private Sub txt_PrICMS_DUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrICMS_DUF.KeyPress
        ' NumerosD also receives the text already typed, so the keystroke can be judged against
        ' the current contents.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txt_PrICMS_DUF.Text))
    End Sub

    ''' <summary>
    ''' Skipped for text equal to txt_DescCampo, so the hint text is never formatted as a number.
    ''' </summary>
    Private Sub txt_PrICMS_DUF_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrICMS_DUF.Validating
        ' Formata_Campos makes the rate a number with two decimals.
        If txt_PrICMS_DUF.Text <> txt_DescCampo Then Formata_Campos()
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the supplier box, against TBL_MENSAGENS, with no company filter.
    ''' </summary>
    Private Sub txt_ObsSped_Validating(sender As Object, e As CancelEventArgs) Handles txt_OBSSped.Validating
        Try
            If txt_OBSSped.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_OBSSped.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                Application.DoEvents()
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_MENSAGEM FROM DBO.TBL_MENSAGENS WHERE CD_MENSAGEM = ?", CLng(txt_OBSSped.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_OBSSped.Text = Convert.ToString(Rst.Fields("DS_MENSAGEM").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                lbl_OBSSped.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tabela Contábil"

    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        Try
            frm_Nome = Me.Name
            ' Reset before the search so that a dialog closed without a choice leaves 0 and the
            ' box is not changed.
            Codigo_Pesquisado = 0

            Dim parametros As New ParametrosPesquisa
            parametros.tituloFormulario = "Pesquisa Tabela Contábil"
            parametros.AdicionarColunaGrid("Código Tabela Contábil", "CD_TABELA_CONTABIL", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Descrição Tabela Contábil", "DS_TABELA_CONTABIL", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            parametros.tabelaPesquisa = "TBL_CONTABIL_TABELA_CONTABIL"
            ' The list holds the company's own tables and those with no company.
            parametros.sqlPesquisa = String.Format("SELECT CD_TABELA_CONTABIL,DS_TABELA_CONTABIL FROM TBL_CONTABIL_TABELA_CONTABIL WHERE CD_EMPRESA = {0} OR CD_EMPRESA IS  NULL", Variaveis.Codigo_Empresa)

            Dim pesquisa = New frmPesquisaPadraoPraticagem(parametros, 0)
            pesquisa.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                txtTabelaContabil.Text = CStr(Codigo_Pesquisado)
                ' The chosen code is put in the box and its description is looked up in the same
                ' way the box's Validating does.
                BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtTabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtTabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTabelaContabil.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnTabelaContabil_Click(sender, e)
    End Sub

    Private Sub txtTabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txtTabelaContabil.Validating
        ' An empty box is allowed: the error and the description are cleared and no lookup is
        ' made.
        If txtTabelaContabil.Text.Trim() = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            lblTabelaContabil.Text = ""
            Return
        End If
        BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
    End Sub

#End Region

#Region "Cadastros"

    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_SubGrupo.LinkClicked
        ' CHAMOU_CADASTRO and frm_Chamou mark the registration form as opened from this form; a
        ' numeric code in the box is passed along through Codigo_Pesquisado.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_SubGrupo.Text) Then Codigo_Pesquisado = txt_SubGrupo.Text
        CentraMDIFilho_Modal(frm_Materiais_SubGrupo)
    End Sub

    Private Sub lkb_Lote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Lote.Text) Then Codigo_Pesquisado = txt_Lote.Text
        ' The box's current error text is kept, because the registration form may change the
        ' shared ErrorProvider while it is open.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))

        CentraMDIFilho_Modal(frm_Lotes)

        ' After the modal form closes, a box holding txt_DescCampo gets its earlier error back,
        ' and a numeric code is checked again as if the user had left the box.
        If txt_Lote.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_Lote.Text) Then
            ' The handler is called with a new CancelEventArgs whose Cancel is not read here, so
            ' focus is set back explicitly.
            txt_Lote_Validating(Me, New CancelEventArgs())
            txt_Lote.Focus()
        End If
    End Sub

    Private Sub lbk_Almoxarifado_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbk_Almoxarifado.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Almoxarifado.Text) Then Codigo_Pesquisado = txt_Almoxarifado.Text
        ' Same save and restore of the error text as for the lot box.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Almoxarifado))

        CentraMDIFilho_Modal(frm_Materiais_Almoxarifado)

        If txt_Almoxarifado.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_Almoxarifado.Text) Then
            txt_Almoxarifado_Validating(Me, New CancelEventArgs())
            txt_Almoxarifado.Focus()
        End If
    End Sub

    ''' <summary>Writes the NCM of each XML item onto the product it is linked to.</summary>
    Private Sub btn_Atualizar_NCM_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_NCM.Click
        Try
            Dim Tem_Ncm_Atualizado As Boolean = False

            ' The default button is No, so pressing Enter does not run the update.
            If MsgBox("CONFIRMA ATUALIZAR CÓDIGOS NCM's?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            For i As Integer = 0 To dgv_Produtos.RowCount - 1
                ' Rows without a numeric NCM or a linked product are skipped, e.g. an item with an
                ' empty NCM cell.
                If IsNumeric(dgv_Produtos.Rows(i).Cells("CD_NCM_ITEM").Value) AndAlso IsNumeric(dgv_Produtos.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value) Then
                    Dim Cod_Material As Long = CLng(dgv_Produtos.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value)
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto - " & Cod_Material
                    Application.DoEvents()

                    Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", Cod_Material)
                    Dim Existe As Boolean = Not Rst.EOF
                    Rst.Close()

                    ' A linked code with no product row is skipped without a message.
                    If Existe Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando NCM do Produto"
                        Application.DoEvents()
                        Executar_Consulta("UPDATE DBO.TBL_MATERIAIS SET CD_NCM = ? WHERE CD_MATERIAL = ?", CStr(dgv_Produtos.Rows(i).Cells("CD_NCM_ITEM").Value), Cod_Material)
                        ' GravarMD5 is called for each updated product with a filter on its code,
                        ' right after its NCM changes.
                        GravarMD5(String.Format("CD_MATERIAL = {0}", Cod_Material), "TBL_MATERIAIS", "")
                        Tem_Ncm_Atualizado = True
                    End If
                End If
            Next

            ' The flag is set by any single update, so the success message shows even when only
            ' some rows were updated.
            If Tem_Ncm_Atualizado Then
                MsgBox("NCM's ATUALIZADOS COM SUCESSO!", vbInformation, My.Application.Info.Title)
            Else
                MsgBox("NENHUM NCM's FOI ATUALIZADO!" & vbNewLine & vbNewLine &
                       "VERIFIQUE OS CÓDIGOS DO PRODUTO NO SISTEMA OU SE O NCM FOI INFORMADO NO ARQUIVO NF-e.", vbExclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Grade dos Produtos"

    ''' <summary>The "..." cell searches the row's lot.</summary>
    Private Sub dgv_Produtos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Produtos.CellContentClick
        Try
            ' Header clicks (row -1) and clicks on other columns are ignored.
            If e.RowIndex < 0 OrElse dgv_Produtos.Columns(e.ColumnIndex).Name <> "BTN_PESQ_LOTE" Then Exit Sub
            ' Cleared before the search so that a selection left over from an earlier search is
            ' not applied to this row.
            SelecionouRegistroPesquisa = False
            frm_Nome = Me.Name & "_Grid"
            Centra_Pesquisa_Sem_Maximizar(frm_PesqLotes)
            ' A chosen lot is written into the row's CD_LOTE cell, which is in the same grid as
            ' this button column.
            If SelecionouRegistroPesquisa AndAlso Codigo_Pesquisado > 0 Then dgv_Produtos.Rows(e.RowIndex).Cells("CD_LOTE").Value = Codigo_Pesquisado
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A product, storeroom or lot code typed in a row must exist: the product's name goes to Material
    ''' Sistema; an unknown code is reported and cleared.
    ''' </summary>
    Private Sub dgv_Produtos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Produtos.CellEndEdit
        Try
            If e.RowIndex < 0 Then Exit Sub
            Dim Celula As DataGridViewCell = dgv_Produtos.Rows(e.RowIndex).Cells(e.ColumnIndex)
            ' Empty cells are not checked, so a code can be removed by clearing the cell.
            If Not IsNumeric(Celula.Value) Then Exit Sub

            Dim Rst As ADODB.Recordset
            Select Case dgv_Produtos.Columns(e.ColumnIndex).Name
                Case "CD_MATERIAL_VINCULADO"
                    Rst = Executar_Consulta("SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(Celula.Value))
                    ' Only the product case copies a description into the row; the storeroom and
                    ' lot cases just check that the code exists.
                    If Not Rst.EOF Then dgv_Produtos.Rows(e.RowIndex).Cells("DS_MATERIAL_SISTEMA").Value = Rst.Fields("DS_MATERIAL").Value
                Case "CD_ALMOXARIFADO"
                    ' A storeroom must belong to the current company and filial.
                    Rst = Executar_Consulta("SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = ? AND CD_EMPRESA = ? AND CD_FILIAL = ?", CLng(Celula.Value), CLng(Codigo_Empresa), CLng(Codigo_Filial))
                Case "CD_LOTE"
                    Rst = Executar_Consulta("SELECT DS_LOTE FROM DBO.TBL_LOTES WHERE CD_LOTE = ?", CLng(Celula.Value))
                Case Else
                    ' Columns other than these three leave before Rst is used, so every path that
                    ' reaches the check below has a recordset.
                    Exit Sub
            End Select

            If Rst.EOF Then
                MsgBox("Nenhum Registro Encontrado com este Código.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' The unknown code is replaced by a database null, which the non-numeric check
                ' above then ignores.
                Celula.Value = DBNull.Value
            End If
            Rst.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Produtos_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgv_Produtos.DataError
        ' Values the grid cannot take are left to CellEndEdit; no dialog of the grid is shown.
    End Sub

    ''' <summary>The code cells take digits only.</summary>
    Private Sub dgv_Produtos_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Produtos.EditingControlShowing
        ' The editing control is reused across columns, so the digit filter is removed each time
        ' and added again only for the code columns; removing a handler that is not attached does
        ' nothing.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        Select Case dgv_Produtos.CurrentCell.OwningColumn.Name
            Case "CD_MATERIAL_VINCULADO", "CD_ALMOXARIFADO", "CD_LOTE"
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End Select
    End Sub

#End Region

End Class
