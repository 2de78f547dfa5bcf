' Holds the branch settings, price-table lookup, delivered-quantity check, seed lot and
' observation handling for the item-entry form of an invoice. Carrega_Configuracoes_Filial reads
' the branch's settings into shared values and adjusts the quantity and unit-price grid formats
' and the delivered-quantity controls. The lot handlers query the lot and write a labelled
' description into txt_OBS. Before a new lot is written, the text built for the previous lot is
' removed, so both steps must produce identical strings. Validators compare each field with
' txt_DescCampo and skip work when the text has not changed.
#Region "Imports"

Imports System.Collections.Generic
Imports System.Data
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Enum
Imports Mivorio.Empresarial.IntegracaoContabil.ModuloIntegracaoContabil
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.AcessoBancoNegocio
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.ClasseNotas
Imports Mivorio.Empresarial.Entities.ClassesCadastro
Imports Mivorio.Empresarial.Entities.ClassesLancamentosMateriais
Imports Mivorio.Empresarial.Entities.ClassesLancamentosServicosPrestados
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios
#End Region

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

#Region "Declarações"

    ''' <summary>
    ''' Set from the branch's X_NOME_VENDA_MATERIAIS flag when the settings load, and False when the
    ''' branch has no settings row.
    ''' </summary>
    Dim X_Nome_Venda_Produto As Boolean

#End Region

#Region "Carregar Configurações da Filial"
    ''' <summary>
    ''' Reads one settings row for the branch typed on frm_Notas_Faturamento and the current
    ''' company, then copies it into the shared decimal, ST-method, seed-registry and
    ''' default-warehouse values used by the rest of the form.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Rst_Empresas_Filiais_Pesquisa As ADODB.Recordset = New ADODB.Recordset
            Dim Comando As String = ""

            With Rst_Empresas_Filiais_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch

                ' The branch code and company code are concatenated straight into the SQL text, so
                ' a non-numeric branch field yields an invalid query and lands in the Catch below.
                Comando = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, " &
                    "NR_CASAS_DECIMAIS_VALOR_UNITARIO, " &
                    "X_USA_CONTROLE_ENTREGA, " &
                    "X_NOME_VENDA_MATERIAIS, " &
                    "NR_METODO_CALCULO_ST, " &
                    "NR_METODO_CALCULO_ST_BASE, " &
                    "NR_RENASEM, " &
                    "CD_ALMOXARIFADO_PADRAO, " &
                    "DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " &
                    "WHERE CD_FILIAL = " & frm_Notas_Faturamento.ed_Filial.Text & " " &
                    "AND CD_EMPRESA = " & Codigo_Empresa


                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Empresas_Filiais_Pesquisa, Comando)
                Comando = String.Empty


                ' With no settings row, the fallbacks are two decimals, ST methods 0, no sale-name
                ' flag, hidden delivered-quantity controls and an empty registry. The default
                ' warehouse is left as it was.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If

                    If .Fields("X_NOME_VENDA_MATERIAIS").Value = True Then
                        X_Nome_Venda_Produto = True
                    Else
                        X_Nome_Venda_Produto = False
                    End If

                    If Not IsDBNull(.Fields("NR_RENASEM").Value) Then
                        Ds_Renasem = .Fields("NR_RENASEM").Value
                    Else
                        Ds_Renasem = ""
                    End If

                    ' These two fields are read without a DBNull check, unlike the surrounding
                    ' ones.
                    Nr_Metodo_Calculo_ST = .Fields("NR_METODO_CALCULO_ST").Value
                    Nr_Metodo_Calculo_ST_Base = .Fields("NR_METODO_CALCULO_ST_BASE").Value

                    ' Delivered-quantity entry is shown only for branches that track delivery.
                    If .Fields("X_USA_CONTROLE_ENTREGA").Value = True Then
                        txt_NrQuantidade_Entregue.Visible = True
                        lab_Quantidade_Entregue.Visible = True
                    Else
                        txt_NrQuantidade_Entregue.Visible = False
                        lab_Quantidade_Entregue.Visible = False
                    End If

                    ' The warehouse code and description are taken together, and only when the
                    ' code is numeric. Otherwise the previous default stays in place.
                    If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                        Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                        Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                    End If
                Else
                    Nr_Metodo_Calculo_ST = 0
                    Nr_Metodo_Calculo_ST_Base = 0

                    X_Nome_Venda_Produto = False

                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2

                    txt_NrQuantidade_Entregue.Visible = False
                    lab_Quantidade_Entregue.Visible = False

                    Ds_Renasem = ""
                End If

                ' Builds a .NET numeric format from the decimal count, e.g. 3 gives "n3", which
                ' shows 1234.5 as 1,234.500. A count of 0 leaves the column's existing format
                ' untouched.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Detalhamento.Columns.Item("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If

                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns.Item("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                .Close()
            End With

            Rst_Empresas_Filiais_Pesquisa = Nothing
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Abrir Pesquisa Tabela Preços"
    ''' <summary>
    ''' Opens the price-table item search and, if it put a new price in txt_VlUnitario, runs the
    ''' unit-price validation as though the user had typed it.
    ''' </summary>
    Private Sub btn_TabelaPreco_Click(sender As Object, e As EventArgs) Handles btn_TabelaPreco.Click
        Try
            ' Keeps the price from before the search, so the comparison after the search call can
            ' tell whether a price was picked.
            Dim Retorno As String = txt_VlUnitario.Text

            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTabela_Precos_Itens,
                                 "frm_Tabela_Precos_Itens",
                                 False,
                                 False)

            If Retorno <> txt_VlUnitario.Text Then
                Dim Retorno_Tabela_Preco As String = ""

                ' The price table shown on the label is saved before validation runs and written
                ' back afterwards, together with Cod_Tabela_Preco_Validar. This keeps the table
                ' picked in the search as the recorded one whatever the validation does with the
                ' label.
                If IsNumeric(lbl_Tabela_Preco.Text) Then
                    Retorno_Tabela_Preco = lbl_Tabela_Preco.Text
                End If

                ' Setting the earlier value as txt_DescCampo makes the validator see a change
                ' instead of exiting early on an unchanged field.
                txt_DescCampo = Retorno

                txt_VlUnitario_Validating(Me, New System.ComponentModel.CancelEventArgs)

                If IsNumeric(Retorno_Tabela_Preco) Then
                    lbl_Tabela_Preco.Text = Retorno_Tabela_Preco

                    Cod_Tabela_Preco_Validar = Retorno_Tabela_Preco
                End If
            End If

            Call Formata_Campos()
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Quantidade Entregue"
    Private Sub txt_NrQuantidade_Entregue_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Entregue.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Entregue, "Informa a Quantidade que foi Entregue.", 0)
    End Sub

    Private Sub txt_NrQuantidade_Entregue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Entregue.KeyPress
        ' Each keystroke is passed through NumerosD together with the field's current text, and
        ' the key is replaced by whatever character NumerosD returns.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Entregue_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Entregue.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Entregue, 1)
    End Sub

    ''' <summary>
    ''' Flags a delivered quantity that exceeds the line quantity, e.g. quantity 10 and delivered 12
    ''' shows the warning, while delivered 8 clears it.
    ''' </summary>
    Private Sub txt_NrQuantidade_Entregue_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade_Entregue.Validating
        Try

            ' Unchanged text, as compared with the saved earlier value, skips the checks and
            ' formatting.
            If txt_NrQuantidade_Entregue.Text = txt_DescCampo Then
                Exit Sub
            End If

            If txt_NrQuantidade_Entregue.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_NrQuantidade_Entregue, "",
                                   Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Both fields are converted with CDbl, so non-numeric text in either one raises an
            ' exception that Trata_Erros reports.
            If CDbl(txt_NrQuantidade_Entregue.Text) > CDbl(txt_NrQuantidade.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_NrQuantidade_Entregue,
                                   "Atenção a Quantidade Entregue não pode ser maior que a Quantidade.",
                                   Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_NrQuantidade_Entregue, "",
                                   Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Lote"
    Private Sub txt_Lote_GotFocus(sender As Object, e As EventArgs) Handles txt_Lote.GotFocus
        Call ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Lote_Click(sender, e)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As EventArgs) Handles txt_Lote.LostFocus
        Call SemFocus(Me, txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' A numeric lot is looked up and checked. A non-numeric or blank lot clears the lot label and
    ''' error but leaves any lot text already in txt_OBS.
    ''' </summary>
    Private Sub txt_Lote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Try
            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                Dim Rst_Retorno As New ADODB.Recordset

                Dim Cmd As String

                With Rst_Retorno
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    Cmd = "SELECT CD_LOTE, " &
                                  "DS_LOTE, " &
                                  "CD_SAFRA, " &
                                  "DS_SAFRA, " &
                                  "DS_ESPECIE, " &
                                  "DS_NOME_TECNICO_EMBARQUE, " &
                                  "DS_PENEIRA, " &
                                  "DS_CERTIFICADO " &
                          "FROM DBO.SEL_LOTES " &
                          "WHERE CD_LOTE = " & txt_Lote.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Retorno, Cmd)
                    Cmd = String.Empty

                    Try

                    ' An unknown lot sets Cancel, which keeps focus in the field until a valid lot
                    ' or a non-numeric value is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        ' txt_DescCampo holds the earlier lot code here. Its description is
                        ' removed from the observation first, so switching lots replaces the text
                        ' instead of stacking both.
                        If Not String.IsNullOrWhiteSpace(txt_DescCampo) Then
                            PesquisaLoteAnterior(CInt(txt_DescCampo))
                        End If

                        ' DBNull columns become empty strings, so MontarDescricaoLote drops those
                        ' parts.
                        lbl_Lote.Text = If(IsDBNull(Rst_Retorno.Fields("DS_LOTE").Value), "", Rst_Retorno.Fields("DS_LOTE").Value)

                        Dim descricaoLote As String = If(IsDBNull(Rst_Retorno.Fields("DS_LOTE").Value), "", Rst_Retorno.Fields("DS_LOTE").Value)
                        Dim codigoSafra As String = If(IsDBNull(Rst_Retorno.Fields("CD_SAFRA").Value), "", Rst_Retorno.Fields("CD_SAFRA").Value)
                        Dim descricaoSafra As String = If(IsDBNull(Rst_Retorno.Fields("DS_SAFRA").Value), "", Rst_Retorno.Fields("DS_SAFRA").Value)
                        Dim descricaoEspecie As String = If(IsDBNull(Rst_Retorno.Fields("DS_ESPECIE").Value), "", Rst_Retorno.Fields("DS_ESPECIE").Value)
                        Dim descricaoPeneira As String = If(IsDBNull(Rst_Retorno.Fields("DS_PENEIRA").Value), "", Rst_Retorno.Fields("DS_PENEIRA").Value)
                        Dim descricaoCertificado As String = If(IsDBNull(Rst_Retorno.Fields("DS_CERTIFICADO").Value), "", Rst_Retorno.Fields("DS_CERTIFICADO").Value)

                        PreencherObservacaoLote(descricaoLote,
                                                codigoSafra,
                                                descricaoSafra,
                                                descricaoEspecie,
                                                descricaoPeneira,
                                                descricaoCertificado)

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' A blank product or CME is passed to the check as 0. ed_Lancamento must
                        ' be numeric, otherwise Integer.Parse throws and the Catch reports it.
                        Dim codigoProduto As Integer = Integer.Parse(If(String.IsNullOrWhiteSpace(txt_Produto.Text), 0, txt_Produto.Text))
                        Dim codigoCME As Integer = Integer.Parse(If(String.IsNullOrEmpty(txt_CME.Text), 0, txt_CME.Text))
                        Dim codigoLote As Integer = Integer.Parse(txt_Lote.Text)
                        Dim codigoLancamento As Integer = Integer.Parse(ed_Lancamento.Text)
                        Dim mensagemRetornoVerificar As String = String.Empty

                        ' The lot service decides whether this lot may be used for the launch,
                        ' product and CME. A refusal shows the service's message and cancels
                        ' validation.
                        If Not _loteServico.VerificarLote(codigoLancamento, codigoProduto, codigoLote, mensagemRetornoVerificar, codigoCME, False) Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, mensagemRetornoVerificar, Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        End If

                    End If

                    Finally
                        ' Runs whether or not the block above throws, so the recordset is not left
                        ' open after a failed lookup or check.
                        If .State = ObjectStateEnum.adStateOpen Then
                            .Close()
                        End If
                    End Try
                End With

                Rst_Retorno = Nothing

            Else
                lbl_Lote.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Removes the observation text built for the given lot. It loads the same six columns through
    ''' the repository and feeds them through MontarDescricaoLote, so the strings match what
    ''' PreencherObservacaoLote appended earlier. A lot that is not found leaves txt_OBS untouched.
    ''' </summary>
    Public Function PesquisaLoteAnterior(codigoLote As Integer)
        Dim loteSelect = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery($"SELECT DS_LOTE, CD_SAFRA, DS_SAFRA, DS_ESPECIE, DS_PENEIRA, DS_CERTIFICADO FROM SEL_LOTES WHERE CD_LOTE = {codigoLote}")

        ' Both DBNull and Nothing are treated as lot not found.
        If Not IsDBNull(loteSelect) AndAlso Not IsNothing(loteSelect) Then

            Dim descricaoLote = If(Not String.IsNullOrWhiteSpace(loteSelect.DS_LOTE), $"{loteSelect.DS_LOTE}", String.Empty)
            Dim codigoSafra = If(Not String.IsNullOrWhiteSpace(loteSelect.CD_SAFRA), $"{loteSelect.CD_SAFRA}", String.Empty)
            Dim descricaoSafra = If(Not String.IsNullOrWhiteSpace(loteSelect.DS_SAFRA), $"{loteSelect.DS_SAFRA}", String.Empty)
            Dim descricaoEspecie = If(Not String.IsNullOrWhiteSpace(loteSelect.DS_ESPECIE), $"{loteSelect.DS_ESPECIE}", String.Empty)
            Dim descricaoPeneira = If(Not String.IsNullOrWhiteSpace(loteSelect.DS_PENEIRA), $"{loteSelect.DS_PENEIRA}", String.Empty)
            Dim descricaoCertificado = If(Not String.IsNullOrWhiteSpace(loteSelect.DS_CERTIFICADO), $"{loteSelect.DS_CERTIFICADO}", String.Empty)

            LimparObservacaoLote(MontarDescricaoLote(
                                      descricaoLote,
                                      codigoSafra,
                                      descricaoSafra,
                                      descricaoEspecie,
                                      descricaoPeneira,
                                      descricaoCertificado))
        End If

    End Function

    ''' <summary>
    ''' Builds labelled parts in a fixed order (lot, harvest code, harvest, species, sieve,
    ''' certificate) and drops blank ones. E.g. lot "L10" and species "Soja", with the rest blank,
    ''' gives ["Lote: L10", "Espécie: Soja"].
    ''' </summary>
    Private Function MontarDescricaoLote(descricaoLote As String,
                                         codigoSafra As String,
                                         descricaoSafra As String,
                                         descricaoEspecie As String,
                                         descricaoPeneira As String,
                                         descricaoCertificado As String) As List(Of String)
        Dim listDescricao As New List(Of String)

        listDescricao.Add(If(Not String.IsNullOrWhiteSpace(descricaoLote),
                                   $"Lote: {descricaoLote}",
                                   ""))

        listDescricao.Add(If(Not String.IsNullOrWhiteSpace(codigoSafra),
                                 $"Código Safra: {codigoSafra}",
                                 ""))

        listDescricao.Add(If(Not String.IsNullOrWhiteSpace(descricaoSafra),
                                   $"Safra: {descricaoSafra}",
                                   ""))

        listDescricao.Add(If(Not String.IsNullOrWhiteSpace(descricaoEspecie),
                                   $"Espécie: {descricaoEspecie}",
                                   ""))

        listDescricao.Add(If(Not String.IsNullOrWhiteSpace(descricaoPeneira),
                                   $"Peneira: {descricaoPeneira}",
                                   ""))

        listDescricao.Add(If(Not String.IsNullOrWhiteSpace(descricaoCertificado),
                                   $"Certificado: {descricaoCertificado}",
                                   ""))

        ' Filtering out the blanks keeps missing values from leaving empty entries that would put
        ' extra spaces into the joined text or produce Replace calls with an empty string.
        Return listDescricao.Where(Function(x) Not String.IsNullOrWhiteSpace(x)).ToList()
    End Function

    ''' <summary>
    ''' Writes the lot description into the observation. Its own parts are removed first, so
    ''' revalidating the same lot does not duplicate them.
    ''' </summary>
    Public Sub PreencherObservacaoLote(descricaoLote As String,
                                       codigoSafra As String,
                                       descricaoSafra As String,
                                       descricaoEspecie As String,
                                       descricaoPeneira As String,
                                       descricaoCertificado As String)
        Dim listDescricao As List(Of String)

        listDescricao = MontarDescricaoLote(descricaoLote,
                                  codigoSafra,
                                  descricaoSafra,
                                  descricaoEspecie,
                                  descricaoPeneira,
                                  descricaoCertificado)

        LimparObservacaoLote(listDescricao)

        ' Appends the parts joined by single spaces, with a separating space only when text
        ' already exists. E.g. "Frágil" becomes "Frágil Lote: L10 Espécie: Soja", and an empty
        ' observation becomes "Lote: L10 Espécie: Soja".
        txt_OBS.Text &= $"{If(String.IsNullOrWhiteSpace(txt_OBS.Text), "", " ")}{String.Join(" ", listDescricao)}"
    End Sub

    ''' <summary>
    ''' Removes every occurrence of each part, including any the user typed by hand. Only the ends
    ''' are trimmed, so a part removed from the middle leaves its surrounding spaces in place.
    ''' </summary>
    Private Sub LimparObservacaoLote(listDescricao As List(Of String))
        For Each descricao In listDescricao
            txt_OBS.Text() = txt_OBS.Text().Replace(descricao, "")
        Next
        txt_OBS.Text() = txt_OBS.Text().Trim()

    End Sub


    ''' <summary>
    ''' Opens the stock-lot search for the current product, then validates whatever lot is in
    ''' txt_Lote afterwards. Nothing happens without a numeric product.
    ''' </summary>
    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Try
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            ' Both names are set to this form before the search opens, so the search can identify
            ' its caller.
            frm_Chamou = Me.Name
            frm_Nome = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
            ' A fresh CancelEventArgs is passed, so an invalid lot shows its error here but does
            ' not block focus the way a real Validating event does.
            txt_Lote_Validating(sender, New System.ComponentModel.CancelEventArgs)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "OBS"
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Any Ctrl combination is ignored, so Ctrl+Enter does not trigger saving.
        If e.Modifiers = Keys.Control Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            ' Enter in the observation saves the item after confirmation, with No as the default
            ' button.
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                Call Gravar(0, False)
            End If
        ElseIf e.KeyCode = Cd_Campo_Pesq Then
            If IsNumeric(txt_Produto.Text) Then
                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqMateriais_Codigos_Identificacao,
                                     "frm_Materiais_Codigos_Identificacao",
                                     False,
                                     False)
            End If
        End If
    End Sub
#End Region

#Region "Percentual de Comissão"
    Private Sub txt_PrComissao_GotFocus(sender As Object, e As EventArgs) Handles txt_PrComissao.GotFocus
        Call ComFocus(Me, txt_PrComissao, "Percentual de Comissão.", 0)
    End Sub

    Private Sub txt_PrComissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrComissao_LostFocus(sender As Object, e As EventArgs) Handles txt_PrComissao.LostFocus
        Call SemFocus(Me, txt_PrComissao, 1)
    End Sub

    ''' <summary>
    ''' Reformats the fields only when the commission changed from its earlier value.
    ''' </summary>
    Private Sub txt_PrComissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        Try
            If txt_PrComissao.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Motivo Valor Unitário Abaixo Valor Mínimo Permitido"
    ''' <summary>
    ''' Only shows the focus hint. The reason text is not validated here.
    ''' </summary>
    Private Sub txt_Motivo_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        Call ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        Call SemFocus(Me, txt_Motivo_VlUnitario, 1)
    End Sub
#End Region

End Class
